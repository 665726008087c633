Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports PageClient

' The tests share one database and the failing-query test takes a table away for a moment.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' xUnit builds a new instance for each test, so every test gets its own id prefix and Dispose runs
''' after each one.
''' </summary>
Public Class ProcedureRateTests
    Implements IDisposable

    ''' <summary>Starts the codes of every row the test inserts; Dispose deletes those rows again.</summary>
    Private ReadOnly id As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8).ToUpper()

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Rate tables are cleared by the column the tests prefix: PROIPRATE by procedure code, the
        ' scheme rate tables by scheme code.
        For Each tableColumn In {"PROCATEGORY.PC_CODE", "PRODESCRIPTION.PD_CODE", "ROOMCATEGORY.RC_CODE", "PROIPRATE.PD_CODE", "SCHEME.SC_CODE", "SCHEMEIPRATE.SC_CODE", "SCHEMEOPRATE.SC_CODE"}
            Dim parts = tableColumn.Split("."c)
            ' With id "TAB12CD34", the LIKE matches "TAB12CD34", "TAB12CD340" and "TAB12CD34A",
            ' the three code shapes the tests insert.
            Exec("DELETE FROM " & parts(0) & " WHERE " & parts(1) & " LIKE CONCAT(@p0, '%')", id)
        Next
    End Sub

    ''' <summary>Inserts procedures named "{id} {name}" with codes id & "0", id & "1" ..., all in category C.</summary>
    Private Sub AddProcedures(ParamArray nameTypeRates() As Object)
        ' Arguments come in name, type, rate triples, and i \ 3 numbers them: i = 0 gives code id
        ' & "0", i = 3 gives id & "1".
        For i = 0 To nameTypeRates.Length - 1 Step 3
            Exec("INSERT INTO PRODESCRIPTION VALUES (@p0, @p1, 'C', @p2, @p3)", id & (i \ 3), id & " " & nameTypeRates(i), nameTypeRates(i + 1), nameTypeRates(i + 2))
        Next
    End Sub

    ''' <summary>Procedures "{id} 01" to "{id} 12", rated 1 to 12.</summary>
    Private Sub AddTwelveProcedures()
        ' Yields "01", "O", 1 through "12", "O", 12. Two-digit names keep description order equal
        ' to numeric order, which the paging test relies on.
        AddProcedures(Enumerable.Range(1, 12).SelectMany(Function(n) New Object() {n.ToString("00"), "O", n}).ToArray())
    End Sub

    ''' <summary>
    ''' Posts chkScheme as the event target with the box ticked, so the response lists the schemes
    ''' and its hidden fields carry that state onward.
    ''' </summary>
    Private Shared Function TickScheme() As PageClient
        Return New PageClient().Post("__EVENTTARGET", "chkScheme", "chkScheme", "on")
    End Function

    <Fact>
    Public Sub OpeningThePageListsCategoriesAndSetsTheDecimalCount()
        Exec("INSERT INTO PROCATEGORY VALUES (@p0, @p1)", id, id & " Cardiology")
        Dim page As New PageClient
        Assert.Equal("=--Select--", page.Options("cmbCategory")(0))
        Assert.Contains(id & "=" & id & " Cardiology", page.Options("cmbCategory"))
        Assert.Equal("2", page.Value("hiddecimalcount"))
        ' Equal counts of opening and closing div tags and a single hdnColCount check that the
        ' markup is neither left open nor repeated.
        Assert.Equal(Regex.Matches(page.Html, "<div").Count, Regex.Matches(page.Html, "</div>").Count)
        Assert.Single(Regex.Matches(page.Html, "id=""hdnColCount"""))
    End Sub

    <Fact>
    Public Sub OpSearchShowsHospitalRateAndARateOrZeroPerScheme()
        AddProcedures("ECG", "D", 150, "XRAY", "R", 80.5)
        Exec("INSERT INTO SCHEME VALUES (@p0, @p1), (@p2, @p3)", id & "A", id & " Alpha", id & "B", id & " Beta")
        ' Bound as p0 = Alpha, p1 = Beta, p2 = ECG, p3 = XRAY. Alpha rates only ECG, so XRAY shows
        ' 0.00 under Alpha.
        Exec("INSERT INTO SCHEMEOPRATE VALUES (@p0, @p2, 120), (@p1, @p2, 110), (@p1, @p3, 95)", id & "A", id & "B", id & "0", id & "1")
        Dim page = New PageClient().Search("txtPocedure", id)
        Assert.Equal({"Sl#", "Procedure", "Hospital Rate", id & " Alpha", id & " Beta"}, page.Header())
        ' Rates print with two decimals, so 80.5 becomes 80.50.
        Assert.Equal({"1|" & id & " ECG|150.00|120.00|110.00", "2|" & id & " XRAY|80.50|0.00|95.00"}, page.Rows())
        Assert.Contains("$('#divdemmy').show();", page.Html)
    End Sub

    <Fact>
    Public Sub IpSearchShowsAColumnPerRoomCategory()
        AddProcedures("ECG", "D", 1, "XRAY", "R", 1)
        Exec("INSERT INTO ROOMCATEGORY VALUES (@p0, @p1), (@p2, @p3)", id & "1", id & " Ward", id & "2", id & " Private")
        ' Bound as p0 = ECG, p1 = XRAY, p2 = Ward, p3 = Private. XRAY has no Private rate, hence
        ' its 0.00.
        Exec("INSERT INTO PROIPRATE VALUES (@p0, @p2, 300), (@p0, @p3, 500), (@p1, @p2, 250)", id & "0", id & "1", id & "1", id & "2")
        Dim page = New PageClient().Search("txtPocedure", id, "chkIPOP", "I")
        Assert.Equal({"Sl#", "Procedure", id & " Ward", id & " Private"}, page.Header())
        Assert.Equal({"1|" & id & " ECG|300.00|500.00", "2|" & id & " XRAY|250.00|0.00"}, page.Rows())
    End Sub

    <Fact>
    Public Sub SchemeSearchShowsEachSchemesRatesAndAChosenSchemeNarrowsThem()
        AddProcedures("ECG", "D", 1)
        Exec("INSERT INTO SCHEME VALUES (@p0, @p1), (@p2, @p3)", id & "A", id & " Alpha", id & "B", id & " Beta")
        Exec("INSERT INTO ROOMCATEGORY VALUES (@p0, @p1)", id, id & " Ward")
        ' Bound as p0 = Alpha, p1 = Beta, p2 = ECG, p3 = Ward: each scheme rates ECG in the one
        ' room category.
        Exec("INSERT INTO SCHEMEIPRATE VALUES (@p0, @p2, @p3, 400), (@p1, @p2, @p3, 350)", id & "A", id & "B", id & "0", id)
        Exec("INSERT INTO SCHEMEOPRATE VALUES (@p0, @p2, 120), (@p1, @p2, 110)", id & "A", id & "B", id & "0")

        ' Post resets every non-hidden field to its defaults, so each search must resend chkScheme
        ' and chkIPOP or fall back to unticked and OP.
        Dim page = TickScheme().Search("txtPocedure", id, "chkScheme", "on", "chkIPOP", "I")
        Assert.Equal({"Sl#", "Procedure", "Scheme", id & " Ward"}, page.Header())
        Assert.Equal({"1|" & id & " ECG|" & id & " Alpha|400.00", "2|" & id & " ECG|" & id & " Beta|350.00"}, page.Rows())
        page.Search("txtPocedure", id, "chkScheme", "on", "chkIPOP", "I", "cmbScheme", id & "B")
        Assert.Equal({"1|" & id & " ECG|" & id & " Beta|350.00"}, page.Rows())

        ' Leaving chkIPOP at its default O gives scheme OP rates, with one Rate column instead of
        ' one per room category.
        page.Search("txtPocedure", id, "chkScheme", "on")
        Assert.Equal({"Sl#", "Procedure", "Scheme", "Rate"}, page.Header())
        Assert.Equal({"1|" & id & " ECG|" & id & " Alpha|120.00", "2|" & id & " ECG|" & id & " Beta|110.00"}, page.Rows())
        page.Search("txtPocedure", id, "chkScheme", "on", "cmbScheme", id & "B")
        Assert.Equal({"1|" & id & " ECG|" & id & " Beta|110.00"}, page.Rows())
    End Sub

    <Fact>
    Public Sub NameCategoryAndTypeFiltersNarrowTheRows()
        AddProcedures("ECG LEAD", "D", 1, "BLOOD", "L", 2, "DRESSING", "P", 3, "SCAN", "R", 4)
        Exec("INSERT INTO PROCATEGORY VALUES (@p0, @p1)", id, id & " Own")
        ' Moves SCAN, code id & "3", out of category C into the test's own category.
        Exec("UPDATE PRODESCRIPTION SET PC_CODE = @p0 WHERE PD_CODE = @p1", id, id & "3")
        Dim page As New PageClient
        ' Keeps each row's procedure cell without its "{id} " prefix.
        Dim names = Function() page.Rows().Select(Function(r) r.Split("|"c)(1).Substring(id.Length + 1)).ToArray()

        ' A lower-case search text still finds ECG LEAD.
        page.Search("txtPocedure", (id & " ecg").ToLower())
        Assert.Equal({"ECG LEAD"}, names())
        page.Search("txtPocedure", id, "cmbCategory", id)
        Assert.Equal({"SCAN"}, names())
        page.Search("txtPocedure", id, "chkLab", "on")
        Assert.Equal({"BLOOD"}, names())
        ' Two type boxes combine, listing P and D procedures in description order.
        page.Search("txtPocedure", id, "chkOthers", "on", "chkDocProcedure", "on")
        Assert.Equal({"DRESSING", "ECG LEAD"}, names())
    End Sub

    <Fact>
    Public Sub TickingSchemeListsTheSchemes()
        Exec("INSERT INTO SCHEME VALUES (@p0, @p1)", id, id & " Star")
        Dim page = TickScheme()
        Assert.Equal("=--Select--", page.Options("cmbScheme")(0))
        Assert.Contains(id & "=" & id & " Star", page.Options("cmbScheme"))
        Assert.Contains("id=""divScheme"" class=""input_div"" style=""display:block;""", page.Html)
        ' An unticked checkbox is absent from the form, so this post unticks the scheme box.
        page.Post("__EVENTTARGET", "chkScheme")
        Assert.Contains("id=""divScheme"" class=""input_div"" style=""display:none;""", page.Html)
        Assert.Empty(page.Options("cmbScheme"))
    End Sub

    <Fact>
    Public Sub PageTwoShowsTheRowsAfterTheFirstTen()
        AddTwelveProcedures()
        Dim page = New PageClient().Search("txtPocedure", id)
        Assert.Equal(10, page.Rows().Count)
        ' The pager sends Page$2 as its argument, and the search text is resent. Serial numbers
        ' continue at 11.
        page.Post("__EVENTTARGET", "grdProcedure", "__EVENTARGUMENT", "Page$2", "txtPocedure", id)
        Assert.Equal({"11|" & id & " 11|11.00", "12|" & id & " 12|12.00"}, page.Rows())
    End Sub

    <Fact>
    Public Sub ExportToExcelSendsEveryMatchingRow()
        AddTwelveProcedures()
        ' The export answers with an .xls attachment holding all twelve rows, not only the ten on
        ' screen.
        Dim page = New PageClient().Search("txtPocedure", id).Post("__EVENTTARGET", "btnExportExcel", "txtPocedure", id)
        Assert.Equal("attachment;filename=ProcedureSearchResult.xls", page.Headers("Content-Disposition"))
        Assert.Equal(12, page.Rows().Count)
    End Sub

    <Fact>
    Public Sub ClearAndCloseEmptyTheGridAndResetTheFields()
        AddProcedures("BLOOD", "L", 2)
        Exec("INSERT INTO SCHEME VALUES (@p0, @p1)", id, id & " Own")
        Exec("INSERT INTO SCHEMEOPRATE VALUES (@p0, @p1, 5)", id, id & "0")
        For Each button In {"btnClear", "btnExit"}
            Dim fields = {"txtPocedure", id, "chkScheme", "on", "chkLab", "on", "cmbCategory", "C"}
            Dim page = TickScheme().Search(fields)
            Assert.Single(page.Rows())
            page.Post({"__EVENTTARGET", button, "chkIPOP", "I"}.Concat(fields).ToArray())
            Assert.Empty(page.Rows())
            Assert.Equal("", page.Value("txtPocedure"))
            Assert.Equal({True, False, False, False}, {"chkOP", "chkIP", "chkScheme", "chkLab"}.Select(AddressOf page.IsChecked))
            Assert.Empty(page.Options("cmbScheme"))
            Assert.Contains("id=""divScheme"" class=""input_div"" style=""display:none;""", page.Html)
            Assert.Contains("<option selected=""selected"" value="""">--Select--</option>", page.Html)
        Next
    End Sub

    <Fact>
    Public Sub WarnsWhenNothingMatchesAndWhenSchemeIsTickedWithNothingEntered()
        ' No procedure is inserted here, so OP, IP and scheme searches on the id prefix all match
        ' nothing.
        For Each fields In {({"chkIPOP", "O"}), ({"chkIPOP", "I"}), ({"chkScheme", "on"})}
            Dim page = New PageClient().Search({"txtPocedure", id}.Concat(fields).ToArray())
            Assert.Equal({"No procedures found in a given criteria"}, page.Warnings())
        Next
        Dim scheme = TickScheme()
        ' Searches as a partial postback of UpdatePanel1 with no text, category or scheme given,
        ' so the warning comes back in the asynchronous response.
        scheme.PartialFor = "btnProcedureSearch"
        scheme.Search("chkScheme", "on")
        Assert.Equal({"Please enter either procedure/category/scheme"}, scheme.Warnings())
    End Sub

    <Fact>
    Public Sub AFailingQueryIsLoggedAndWarned()
        Dim log = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "src", "App_Data", "error.log")
        ' Only text appended after this length is checked, so older log entries cannot satisfy the
        ' asserts.
        Dim before = If(File.Exists(log), File.ReadAllText(log).Length, 0)
        Dim page As New PageClient
        ' Renaming the table makes the OP query fail. Finally restores it even if Search throws.
        Exec("RENAME TABLE SCHEMEOPRATE TO SCHEMEOPRATE_AWAY")
        Try
            page.Search("txtPocedure", id)
        Finally
            Exec("RENAME TABLE SCHEMEOPRATE_AWAY TO SCHEMEOPRATE")
        End Try
        Assert.Equal({"Failed to search op procedure rates"}, page.Warnings())
        Dim added = File.ReadAllText(log).Substring(before)
        Assert.Contains("Method : OPProcedureRate", added)
        Assert.Contains("SCHEMEOPRATE", added)
    End Sub

    <Fact>
    Public Sub TheRadioLabelledIpPostsIAndThePageScriptsAreServed()
        Dim page As New PageClient
        Assert.Matches("IP &nbsp<input value=""I"" id=""chkIP""", page.Html)
        Assert.Matches("OP &nbsp<input value=""O"" id=""chkOP""", page.Html)
        Using client As New WebClient
            ' Each static file must be served and contain a known line.
            Assert.Contains("jQuery v3.2.1", client.DownloadString(SiteUrl & "/Include/JS/jquery-min-3.2.1.js"))
            Assert.Contains("function ShowError(title, message)", client.DownloadString(SiteUrl & "/Include/JS/common.js"))
            Assert.Contains(".ftr_btn li { display: inline; }", client.DownloadString(SiteUrl & "/BlueTheme/css/main.css"))
        End Using
    End Sub

End Class
