Imports System.Collections.Specialized
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports MySqlConnector

''' <summary>
''' Drives the running site as a browser does: opens the page, then posts its form back with the
''' hidden fields of the last response and the fields a user set. Inserts rows for the tests.
''' </summary>
Public Class PageClient

    Public Shared ReadOnly SiteUrl As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080")
    Public Const ConnectionString As String = "Server=127.0.0.1;Port=3306;User ID=app;Password=apppw;Database=app"

    Public Property Html As String
    Public Property Headers As WebHeaderCollection

    ''' <summary>When set, the next posts are partial postbacks of UpdatePanel1 by this control.</summary>
    Public Property PartialFor As String

    Public Sub New()
        Using client As New WebClient
            Html = client.DownloadString(SiteUrl & "/FrontDesk/ProcedureRateTabular.aspx")
        End Using
    End Sub

    ''' <summary>
    ''' Posts the form: every hidden input, the OP radio button and empty text and selects, then
    ''' the given name/value pairs over them. A pair with the value Nothing is left out.
    ''' </summary>
    Public Function Post(ParamArray fields() As String) As PageClient
        Dim form As New NameValueCollection From {{"chkIPOP", "O"}, {"txtPocedure", ""}, {"cmbCategory", ""}, {"cmbScheme", ""}}
        For Each tag As Match In Regex.Matches(Html, "<input[^>]*type=""hidden""[^>]*>")
            form(Attribute(tag.Value, "name")) = Attribute(tag.Value, "value")
        Next
        For i = 0 To fields.Length - 1 Step 2
            form.Remove(fields(i))
            If fields(i + 1) IsNot Nothing Then form(fields(i)) = fields(i + 1)
        Next
        Using client As New WebClient
            If PartialFor IsNot Nothing Then
                form("ScriptManger1") = "UpdatePanel1|" & PartialFor
                form("__ASYNCPOST") = "true"
                client.Headers.Add("X-MicrosoftAjax", "Delta=true")
            End If
            Html = Encoding.UTF8.GetString(client.UploadValues(SiteUrl & "/FrontDesk/ProcedureRateTabular.aspx", form))
            Headers = client.ResponseHeaders
        End Using
        Return Me
    End Function

    Public Function Search(ParamArray fields() As String) As PageClient
        Return Post({"btnProcedureSearch", "Search[Alt+R]"}.Concat(fields).ToArray())
    End Function

    Private Shared Function Attribute(ByVal tag As String, ByVal name As String) As String
        Dim m = Regex.Match(tag, "\s" & name & "=""([^""]*)""")
        Return If(m.Success, WebUtility.HtmlDecode(m.Groups(1).Value), "")
    End Function

    Public Function Value(ByVal id As String) As String
        Return Attribute(Regex.Match(Html, "<input[^>]*id=""" & id & """[^>]*>").Value, "value")
    End Function

    Public Function IsChecked(ByVal id As String) As Boolean
        Return Regex.IsMatch(Html, "<input[^>]*id=""" & id & """[^>]*checked=""checked""")
    End Function

    ''' <summary>The option texts of a select, as "value=text".</summary>
    Public Function Options(ByVal id As String) As List(Of String)
        Dim sel = Regex.Match(Html, "<select[^>]*id=""" & id & """.*?</select>", RegexOptions.Singleline).Value
        Return Regex.Matches(sel, "<option[^>]*value=""([^""]*)""[^>]*>([^<]*)").Cast(Of Match).Select(Function(m) m.Groups(1).Value & "=" & m.Groups(2).Value).ToList()
    End Function

    Public Function Header() As List(Of String)
        Return Regex.Matches(Html, "<th[^>]*>([^<]*)</th>").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>The grid's data rows, each as its cells joined by "|".</summary>
    Public Function Rows() As List(Of String)
        Return Regex.Matches(Html, "<tr style=""height:25px;"">(.*?)</tr>", RegexOptions.Singleline).Cast(Of Match).Select(
            Function(r) String.Join("|", Regex.Matches(r.Groups(1).Value, "<td[^>]*>([^<]*)</td>").Cast(Of Match).Select(Function(c) c.Groups(1).Value))).ToList()
    End Function

    ''' <summary>The messages of the ShowError calls the response sends.</summary>
    Public Function Warnings() As List(Of String)
        Return Regex.Matches(Html, "ShowError\('Warning','([^']*)'\)").Cast(Of Match).Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    ''' <summary>Runs SQL with the values bound to @p0, @p1 and so on.</summary>
    Public Shared Sub Exec(ByVal sql As String, ParamArray values() As Object)
        Using con As New MySqlConnection(ConnectionString)
            con.Open()
            Using cmd As New MySqlCommand(sql, con)
                For i = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Class
