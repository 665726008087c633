Imports System.Data
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class FrontDesk_ProcedureRateTabular
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Shared helper for the whole page: RunScript sends client script back with the response, and
    ''' AddToLogFile records the exceptions caught by each Catch block below.
    ''' </summary>
    Dim _grenscript As New GenFunction
    ''' <summary>
    ''' Starts every new search on the first grid page and empties the grid first, so a failed
    ''' validation or search does not leave the previous results showing.
    ''' </summary>
    Protected Sub btnProcedureSearch_ServerClick(sender As Object, e As EventArgs) Handles btnProcedureSearch.Click
        grdProcedure.PageIndex = 0
        grdProcedure.DataSource = Nothing
        grdProcedure.DataBind()
        ' The empty-input check runs only in scheme mode. Without the scheme box ticked, a search
        ' with no procedure text and no category is allowed and passes an empty filter on.
        If chkScheme.Checked Then
            If (txtPocedure.Value.Trim.Length() = 0 And cmbCategory.Value.Trim.Length() = 0 And cmbScheme.Value.Trim.Length() = 0) Then
                _grenscript.RunScript(Me, "ShowError('Warning','Please enter either procedure/category/scheme');", False)
                txtPocedure.Focus()
                Exit Sub
            End If
        End If

        ProcedureSearch()
    End Sub

    ''' <summary>
    ''' Puts the search form back to its defaults: no text, the first category entry, every type box
    ''' unticked, OP mode, and the scheme panel hidden with an empty list. It then hides the results
    ''' and shows the search panel.
    ''' </summary>
    Protected Sub btnexit_ServerClick(sender As Object, e As EventArgs) Handles btnExit.ServerClick
        _grenscript.RunScript(Me, "$('#SearchListDiv').hide();", True)
        grdProcedure.DataSource = Nothing
        grdProcedure.DataBind()
        divProRate.InnerHtml = ""
        txtPocedure.Value = ""
        cmbCategory.SelectedIndex = 0
        chkDocProcedure.Checked = False
        chkLab.Checked = False
        chkOthers.Checked = False
        chkRadiology.Checked = False
        chkRegANDCon.Checked = False
        chkScheme.Checked = False
        ' Mono keeps the markup's parsed style over the one LoadViewState restores: remove it so Add writes (also below)
        divScheme.Style.Remove("display")
        divScheme.Style.Add("display", "none")
        cmbScheme.DataSource = Nothing
        cmbScheme.DataBind()
        chkIP.Checked = False
        chkOP.Checked = True
        divProRate.InnerHtml = Nothing
        txtPocedure.Focus()
        _grenscript.RunScript(Me, "$('#PatientSearch').show();$('#divdemmy').hide();", True)
    End Sub
    ''' <summary>
    ''' Builds jQuery that fills and shows the message div, or clears and hides it when sMessage is
    ''' empty. With bAutoHide it fades the div out after 6000 ms.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim sMsgScript As String = ""
        If sMessage = "" Then
            sMsgScript = "$('#divMessage').html('').hide();"
        Else
            sMsgScript = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            If bAutoHide Then sMsgScript &= "$('#divMessage').delay(6000).fadeOut('slow');"
        End If

        ' The key mixes the current second with a random number. A repeated key with the same type
        ' registers only once, so this lets several messages in one request each get through.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType, Date.Now.ToString("yyyyMMddHHmmss") & Rnd(500), sMsgScript, True)
    End Sub
    ''' <summary>
    ''' IPOP and Scheme are set by ProcedureSearch on every call and also copied into hidden fields.
    ''' A page instance serves only one request, so these fields do not carry over between
    ''' postbacks.
    ''' </summary>
    Private IPOP As String = ""
    Private Scheme As String = ""

    ''' <summary>
    ''' Turns the form state into a filter string, a list of type codes and the IP/OP and scheme
    ''' flags, then hands them to one of three rate builders. The search button, paging and Excel
    ''' export all rebuild results through this method.
    ''' </summary>
    Private Sub ProcedureSearch(Optional ByVal AddCols As Boolean = True)
        Dim sfilter As String = ""
        Dim _incon As String = ""

        Try
            ' A contains-match on the upper-cased text, with quotes doubled for the SQL literal.
            ' For example, o'neil becomes LIKE '%O''NEIL%'.
            If txtPocedure.Value.Trim.Length() > 0 Then sfilter += "AND  PRODESCRIPTION.PDC_DESC LIKE '%" + txtPocedure.Value.Trim.ToUpper.Replace("'", "''") + "%'  "
            If cmbCategory.Value.Trim.Length() > 0 Then sfilter += "AND  UPPER(PRODESCRIPTION.PC_CODE)= '" + cmbCategory.Value.Trim.ToUpper.Replace("'", "''") + "'  "


            ' Each ticked box adds its quoted codes followed by a comma and two spaces. Ticking
            ' the first box and the lab box gives "'D',  'L',  ". The list is passed on untrimmed
            ' and is empty when no box is ticked.
            If chkDocProcedure.Checked Then _incon += "'D',  "
            If chkOthers.Checked Then _incon += "'O','P','A',  "
            If chkLab.Checked Then _incon += "'L',  "
            If chkRadiology.Checked Then _incon += "'R',  "
            If chkRegANDCon.Checked Then _incon += "'V',  "
            ' IPOP is OP whenever IP is not ticked, so it only ever holds IP or OP.
            If chkIP.Checked Then
                IPOP = "IP"
            Else
                IPOP = "OP"
            End If
            If chkScheme.Checked Then
                Scheme = "Y"
                ' The scheme code is matched against the SchemeIP or SchemeOP alias, depending on
                ' the mode. An empty selection adds no clause, so every scheme is included.
                If cmbScheme.Value.Trim.Length() > 0 Then
                    If chkIP.Checked Then
                        sfilter += "AND  UPPER(SchemeIP.SC_CODE)= '" + cmbScheme.Value.Trim.ToUpper.Replace("'", "''") + "'  "
                    Else
                        sfilter += "AND  UPPER(SchemeOP.SC_CODE)= '" + cmbScheme.Value.Trim.ToUpper.Replace("'", "''") + "'  "
                    End If
                End If
            Else
                Scheme = "N"
            End If
            hdnIpOp.Value = IPOP
            hdnScheme.Value = Scheme
            ' Each clause begins with "AND". After trimming, the text still starts with AND. A
            ' category of ab alone gives "AND  UPPER(PRODESCRIPTION.PC_CODE)= 'AB'".
            sfilter = sfilter.Trim()

            ' Only a trailing AND or OR is cut off; the leading AND of the first clause is kept.
            If Right(sfilter.ToUpper(), 4) = " AND" Then
                sfilter = sfilter.Substring(0, sfilter.Length - 4)
            ElseIf Right(sfilter.ToUpper(), 3) = " OR" Then
                sfilter = sfilter.Substring(0, sfilter.Length - 3)
            End If

            ' Without a scheme, IP goes to the room-rate pivot and OP goes to the plan-rate pivot.
            ' Because IPOP is always IP or OP, the Else branch is the scheme case for either mode.
            If IPOP = "IP" And Scheme = "N" Then
                IPProcedureRate(sfilter, _incon, IPOP, Scheme)
            ElseIf IPOP = "OP" And Scheme = "N" Then
                OPProcedureRate(sfilter, _incon)
            Else
                ProcedureSchemeRate(sfilter, _incon, IPOP, Scheme)
            End If

        Catch ex As Exception
            ' Exceptions thrown here end in a logged entry and a client warning instead of an
            ' error page.
            _grenscript.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _grenscript.RunScript(Me, "ShowError('Warning','Failed to search procedure rates');", False)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one grid row per procedure and scheme from the table that GetPRrocedureRateFD
    ''' returns. In IP mode each distinct RCC_DESC becomes a rate column; in OP mode a single Rate
    ''' column is used. Sl# numbers the rows from 1 in group order.
    ''' </summary>
    Public Sub ProcedureSchemeRate(Optional ByVal sFilter As String = "", Optional ByVal _incon As String = "", Optional ByVal IPOP As String = "", Optional ByVal Scheme As String = "")
        Dim _settingsBLL As New Cylaza.Mediware.CAS.Domain.SettingsBLL
        Dim j = 1
        'in case of no rows
        Dim dtnew As New DataTable
        Try
            Dim dtProcedureRate = _settingsBLL.GetPRrocedureRateFD(sFilter, _incon, IPOP, Scheme)
            ' A table with rows builds the grid. Any other result clears the grid and shows a "no
            ' procedures" warning.
            If Not IsNothing(dtProcedureRate) And dtProcedureRate.Rows.Count > 0 Then
                Dim dtView As New DataView(dtProcedureRate)
                Dim NewCol As Integer
                Dim dtdynamic As New DataTable
                dtdynamic.Columns.Add("Sl#", GetType(Integer))
                dtdynamic.Columns.Add("Procedure", GetType(String))
                dtdynamic.Columns.Add("Scheme", GetType(String))

                If IPOP = "IP" Then
                    ' The distinct RCC_DESC values, in the order they first appear, decide which
                    ' rate columns exist and their order.
                    dtnew = dtView.ToTable(True, "RCC_DESC")

                    ' Groups rows by procedure code, description and scheme name, so the same
                    ' procedure under two schemes produces two grid rows.
                    Dim groups = From row In dtProcedureRate
                                 Group row By code = New With {
                                        Key .PD_CODE = row.Field(Of String)("PD_CODE"),
                                        Key .PDC_DESC = row.Field(Of String)("PDC_DESC"),
                                        Key .SCC_DESC = row.Field(Of String)("SCC_DESC")
                                    } Into group
                                 Select group


                    ' Column names come from the data. An RCC_DESC equal to an existing column
                    ' name such as Procedure makes Columns.Add throw, and the Catch reports a
                    ' failed search.
                    For NewCol = 0 To dtnew.Rows.Count - 1
                        dtdynamic.Columns.Add(dtnew.Rows(NewCol)("RCC_DESC"), GetType(String))
                    Next

                    ' Pivot example: the rows (P1, S1, Ward A, 100), (P1, S1, Ward B, 150) and
                    ' (P1, S2, Ward A, 90) give a P1/S1 row with Ward A 100 and Ward B 150, and a
                    ' P1/S2 row with Ward A 90 and Ward B 0. With hiddecimalcount 2, these show as
                    ' 100.00 and so on.
                    For Each obj In groups
                        Dim procedureDetailsnew As DataRow = dtdynamic.NewRow()
                        procedureDetailsnew("Sl#") = j
                        procedureDetailsnew("Scheme") = obj(0)("SCC_DESC")
                        procedureDetailsnew("Procedure") = obj(0)("PDC_DESC")
                        For column = 0 To dtnew.Rows.Count - 1
                            ' Quotes in the values are doubled for the DataTable filter syntax. If
                            ' several rows match, only the first rate is used.
                            Dim drarray() As DataRow = dtProcedureRate.Select("RCC_DESC=" & "'" & dtnew.Rows(column)("RCC_DESC").ToString.Replace("'", "''") & "' and SCC_DESC=" & "'" & obj(0)("SCC_DESC").ToString.Replace("'", "''") & "' and PD_CODE=" & "'" & obj(0)("PD_CODE").ToString.Replace("'", "''") & "'")
                            If drarray.Count > 0 Then
                                procedureDetailsnew(dtnew.Rows(column)("RCC_DESC")) = FormatNumber(drarray(0)("PDN_RATE"), hiddecimalcount.Value)
                            Else
                                ' A room with no rate for this procedure and scheme shows a
                                ' formatted zero rather than a blank cell.
                                procedureDetailsnew(dtnew.Rows(column)("RCC_DESC")) = FormatNumber(0, hiddecimalcount.Value)
                            End If
                        Next
                        dtdynamic.Rows.Add(procedureDetailsnew)
                        j = j + 1
                    Next

                ElseIf IPOP = "OP" Then
                    ' In OP mode the rate is part of the grouping key, so one procedure and scheme
                    ' with two different rates produces two rows, each showing its own rate.
                    Dim groups = From row In dtProcedureRate
                                 Group row By code = New With {
                                        Key .PD_CODE = row.Field(Of String)("PD_CODE"),
                                        Key .PDC_DESC = row.Field(Of String)("PDC_DESC"),
                                        Key .SCC_DESC = row.Field(Of String)("SCC_DESC"),
                                        Key .PDN_RATE = row.Field(Of Decimal)("PDN_RATE")
                                    } Into group
                                 Select group
                    dtdynamic.Columns.Add("Rate", GetType(String))

                    For Each obj In groups
                        Dim procedureDetailsnew As DataRow = dtdynamic.NewRow()
                        procedureDetailsnew("Sl#") = j
                        procedureDetailsnew("Scheme") = obj(0)("SCC_DESC")
                        procedureDetailsnew("Procedure") = obj(0)("PDC_DESC")
                        procedureDetailsnew("Rate") = FormatNumber(obj(0)("PDN_RATE"), hiddecimalcount.Value)
                        dtdynamic.Rows.Add(procedureDetailsnew)
                        j = j + 1
                    Next
                End If

                ' hidHeight sets the page size only when its numeric value is above 1. An empty
                ' value gives Val 0 and keeps the grid's existing PageSize; "15" gives 15 rows per
                ' page.
                If Val(hidHeight.Value) > 1 Then grdProcedure.PageSize = Val(hidHeight.Value)

                grdProcedure.DataSource = dtdynamic

                grdProcedure.DataBind()

                _grenscript.RunScript(Me, "$('#SearchListDiv').show();$('#PatientSearch').show();$('#divdemmy').show();", True)

            Else
                grdProcedure.DataSource = Nothing
                grdProcedure.DataBind()
                _grenscript.RunScript(Me, "$('#SearchListDiv').show();$('#PatientSearch').show();$('#divdemmy').show();", True)
                _grenscript.RunScript(Me, "ShowError('Warning','No procedures found in a given criteria');", False)
                txtPocedure.Focus()
            End If

        Catch ex As Exception
            _grenscript.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _grenscript.RunScript(Me, "ShowError('Warning','Failed to search procedure scheme rates');", False)
        End Try
    End Sub
    ''' <summary>
    ''' Pivots the non-scheme IP rates into one row per procedure, keyed by code and description,
    ''' with a column for each distinct RCC_DESC. This is the same layout as the IP branch of
    ''' ProcedureSchemeRate, without the Scheme column.
    ''' </summary>
    Public Sub IPProcedureRate(Optional ByVal sFilter As String = "", Optional ByVal _incon As String = "", Optional ByVal IPOP As String = "", Optional ByVal Scheme As String = "")

        Dim _settingsBLL As New Cylaza.Mediware.CAS.Domain.SettingsBLL
        Dim serialNo As Integer = 0
        Try
            Dim dtProcedureRate = _settingsBLL.GetPRrocedureRateFD(sFilter, _incon, IPOP, Scheme)
            If Not IsNothing(dtProcedureRate) And dtProcedureRate.Rows.Count > 0 Then
                Dim dtView As New DataView(dtProcedureRate)
                Dim dtnew = dtView.ToTable(True, "RCC_DESC")

                Dim groups = From row In dtProcedureRate
                             Group row By code = New With {
                                        Key .PD_CODE = row.Field(Of String)("PD_CODE"),
                                        Key .PDC_DESC = row.Field(Of String)("PDC_DESC")
                                    } Into group
                             Select group

                Dim dtdynamic As New DataTable
                dtdynamic.Columns.Add("Sl#", GetType(Integer))
                dtdynamic.Columns.Add("Procedure", GetType(String))
                Dim NewCol As Integer
                For NewCol = 0 To dtnew.Rows.Count - 1
                    dtdynamic.Columns.Add(dtnew.Rows(NewCol)("RCC_DESC"), GetType(String))
                Next

                serialNo = 1
                For Each obj In groups
                    Dim procedureDetailsnew As DataRow = dtdynamic.NewRow()
                    procedureDetailsnew("Sl#") = serialNo
                    procedureDetailsnew("Procedure") = obj(0)("PDC_DESC")
                    For column = 0 To dtnew.Rows.Count - 1
                        ' A procedure and room pair with no source row gets a formatted zero in
                        ' the cell further down.
                        Dim drarray() As DataRow = dtProcedureRate.Select("RCC_DESC=" & "'" & dtnew.Rows(column)("RCC_DESC").ToString.Replace("'", "''") & "' and PD_CODE=" & "'" & obj(0)("PD_CODE").ToString.Replace("'", "''") & "'")
                        If drarray.Count > 0 Then
                            procedureDetailsnew(dtnew.Rows(column)("RCC_DESC")) = FormatNumber(drarray(0)("PDN_RATE"), hiddecimalcount.Value)
                        Else
                            procedureDetailsnew(dtnew.Rows(column)("RCC_DESC")) = FormatNumber(0, hiddecimalcount.Value)
                        End If
                    Next
                    dtdynamic.Rows.Add(procedureDetailsnew)
                    serialNo = serialNo + 1
                Next

                If Val(hidHeight.Value) > 1 Then grdProcedure.PageSize = Val(hidHeight.Value)


                grdProcedure.DataSource = dtdynamic
                grdProcedure.DataBind()

                _grenscript.RunScript(Me, "$('#SearchListDiv').show();$('#PatientSearch').show();$('#divdemmy').show();", True)

            Else
                grdProcedure.DataSource = Nothing
                grdProcedure.DataBind()
                _grenscript.RunScript(Me, "$('#SearchListDiv').show();$('#PatientSearch').show();$('#divdemmy').show();", True)
                _grenscript.RunScript(Me, "ShowError('Warning','No procedures found in a given criteria');", False)
                txtPocedure.Focus()
            End If

        Catch ex As Exception
            _grenscript.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _grenscript.RunScript(Me, "ShowError('Warning','Failed to search ip procedure rates');", False)
        End Try
    End Sub
    ''' <summary>
    ''' Lists OP procedures with their hospital rate and a column for each plan found in the rows
    ''' with a non-null PT_CODE. The rates come from GetPRrocedureRateOPForFD, which takes no IP/OP
    ''' or scheme flags.
    ''' </summary>
    Public Sub OPProcedureRate(Optional ByVal sFilter As String = "", Optional ByVal _incon As String = "")
        Dim _settingsBLL As New Cylaza.Mediware.CAS.Domain.SettingsBLL
        Dim serialNo As Integer = 0
        ' This starts as an empty table, so when there are no plan rows the loops below add no
        ' plan columns and the grid keeps only three columns.
        Dim dtschemecolumn As DataTable = New DataTable
        Dim dvProcedureRate As DataView = New DataView

        Try
            Dim dtProcedureRate = _settingsBLL.GetPRrocedureRateOPForFD(sFilter, _incon)
            If Not IsNothing(dtProcedureRate) And dtProcedureRate.Rows.Count > 0 Then
                Dim PlanRow() As DataRow = dtProcedureRate.Select("PT_CODE is not null")
                If Not IsNothing(PlanRow) Then
                    If PlanRow.Length > 0 Then
                        Dim rtSchemeCode As DataTable = PlanRow.CopyToDataTable()
                        dvProcedureRate = New DataView(rtSchemeCode)
                        ' Plan columns are distinct pairs of PT_CODE and PTC_DESC. Two codes that
                        ' share one description would try to add the same column twice, which
                        ' Columns.Add rejects and the Catch reports.
                        dtschemecolumn = dvProcedureRate.ToTable(True, "PT_CODE", "PTC_DESC")
                    End If
                End If

                ' Each group's first row supplies the description and hospital rate. Having
                ' PDN_RATE in the key keeps differing hospital rates as separate rows.
                Dim groups = From row In dtProcedureRate
                             Group row By code = New With {
                                        Key .PD_CODE = row.Field(Of String)("PD_CODE"),
                                        Key .PDC_DESC = row.Field(Of String)("PDC_DESC"),
                                        Key .PDN_RATE = row.Field(Of Decimal)("PDN_RATE")
                                    } Into group
                             Select group

                Dim dtdynamic As New DataTable
                dtdynamic.Columns.Add("Sl#", GetType(Integer))
                dtdynamic.Columns.Add("Procedure", GetType(String))
                dtdynamic.Columns.Add("Hospital Rate", GetType(String))
                Dim NewCol As Integer
                If Not IsNothing(dtschemecolumn) Then
                    If dtschemecolumn.Rows.Count > 0 Then
                        For NewCol = 0 To dtschemecolumn.Rows.Count - 1
                            dtdynamic.Columns.Add(dtschemecolumn.Rows(NewCol)("PTC_DESC"), GetType(String))
                        Next
                    End If
                End If


                serialNo = 1
                For Each obj In groups
                    Dim procedureDetailsnew As DataRow = dtdynamic.NewRow()
                    procedureDetailsnew("Sl#") = serialNo
                    procedureDetailsnew("Procedure") = obj(0)("PDC_DESC")
                    procedureDetailsnew("Hospital Rate") = FormatNumber(obj(0)("PDN_RATE"), hiddecimalcount.Value)
                    If Not IsNothing(dtschemecolumn) Then
                        If dtschemecolumn.Rows.Count > 0 Then
                            For column = 0 To dtschemecolumn.Rows.Count - 1
                                ' Cells are looked up by plan code and procedure code and filled
                                ' from SCHEMERATE, not PDN_RATE. A plan with no rate for the
                                ' procedure shows a formatted zero.
                                Dim arr() As DataRow = dtProcedureRate.Select("PT_CODE=" & "'" & dtschemecolumn.Rows(column)("PT_CODE").ToString.Replace("'", "''") & "' and PD_CODE=" & "'" & obj(0)("PD_CODE").ToString.Replace("'", "''") & "'")
                                If arr.Count > 0 Then
                                    procedureDetailsnew(dtschemecolumn.Rows(column)("PTC_DESC")) = FormatNumber(arr(0)("SCHEMERATE"), hiddecimalcount.Value)
                                Else
                                    procedureDetailsnew(dtschemecolumn.Rows(column)("PTC_DESC")) = FormatNumber(0, hiddecimalcount.Value)
                                End If

                            Next
                        End If
                    End If
                    dtdynamic.Rows.Add(procedureDetailsnew)
                    serialNo = serialNo + 1
                Next

                If Val(hidHeight.Value) > 1 Then grdProcedure.PageSize = Val(hidHeight.Value)

                grdProcedure.DataSource = dtdynamic
                grdProcedure.DataBind()

                _grenscript.RunScript(Me, "$('#SearchListDiv').show();$('#PatientSearch').show();$('#divdemmy').show();", True)

            Else
                grdProcedure.DataSource = Nothing
                grdProcedure.DataBind()

                _grenscript.RunScript(Me, "$('#SearchListDiv').show();$('#PatientSearch').show();$('#divdemmy').show();", True)
                _grenscript.RunScript(Me, "ShowError('Warning','No procedures found in a given criteria');", False)
                txtPocedure.Focus()
            End If

        Catch ex As Exception
            _grenscript.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _grenscript.RunScript(Me, "ShowError('Warning','Failed to search op procedure rates');", False)
        End Try

    End Sub

    ''' <summary>
    ''' Right-aligns the data cells from the third column on, which hold rates. In scheme mode the
    ''' Scheme column stays left-aligned and its header gets no headerText class. This relies on
    ''' cell positions following the DataTable's column order.
    ''' </summary>
    Protected Sub grdProcedure_RowDataBound(sender As Object, e As GridViewRowEventArgs) Handles grdProcedure.RowDataBound
        If e.Row.RowType = DataControlRowType.DataRow Then
            ' Data rows are only bound after a DataTable has been assigned, so the cast has a
            ' table to read here.
            Dim dt As DataTable = CType(CType(sender, GridView).DataSource, DataTable)
            Dim index As Integer = dt.Columns.IndexOf("Scheme")
            For colCount = 2 To e.Row.Cells.Count - 1
                If chkScheme.Checked Then
                    If colCount = index Then
                        e.Row.Cells(colCount).HorizontalAlign = HorizontalAlign.Left
                    Else
                        e.Row.Cells(colCount).HorizontalAlign = HorizontalAlign.Right
                    End If
                Else
                    e.Row.Cells(colCount).HorizontalAlign = HorizontalAlign.Right
                End If
            Next
        End If
        If e.Row.RowType = DataControlRowType.Header Then
            For colCount = 2 To e.Row.Cells.Count - 1
                If chkScheme.Checked Then
                    ' In scheme mode column index 2 is Scheme, so only the columns after it get
                    ' the header style.
                    If colCount > 2 Then e.Row.Cells(colCount).ControlStyle.CssClass = "headerText"
                Else
                    e.Row.Cells(colCount).ControlStyle.CssClass = "headerText"
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Runs setup only on the first request. Postbacks keep the dropdowns and hidden values through
    ''' their saved state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not IsPostBack Then
            txtPocedure.Focus()
            Dim _settingsBLL As New Cylaza.Mediware.CAS.Domain.SettingsBLL
            Dim dtbl As DataTable
            Dim HosDto As New Cylaza.Mediware.CAS.Core.HospitalDto
            Dim hbBll As New Cylaza.Mediware.CAS.Domain.HospitalBLL
            Dim criteria As New Cylaza.Mediware.CAS.Core.Criteria
            ' The first hospital record supplies the decimal places that every FormatNumber call
            ' reads from hiddecimalcount. For example, HospitalDecimal 2 shows 150 as 150.00.
            HosDto = hbBll.Retrieve(criteria).ElementAtOrDefault(0)
            hiddecimalcount.Value = Convert.ToDecimal(HosDto.HospitalDecimal)

            ' The "--Select--" entry has an empty value, which ProcedureSearch reads as "no
            ' category filter".
            Dim lst As New ListItem("--Select--", "")
            dtbl = _settingsBLL.GetProcedureCategory()
            cmbCategory.DataSource = dtbl
            cmbCategory.DataTextField = "PCC_DESC"
            cmbCategory.DataValueField = "PC_CODE"
            cmbCategory.DataBind()
            cmbCategory.Items.Insert(0, lst)
            ' Sets the scheme panel and list from the checkbox's initial state.
            SetSchemeView()
        End If
    End Sub

    ''' <summary>
    ''' The grid does not keep its rows between requests, so each page change reruns the full search
    ''' with the new index.
    ''' </summary>
    Protected Sub grdProcedure_PageIndexChanging(ByVal sender As Object, ByVal e As GridViewPageEventArgs) Handles grdProcedure.PageIndexChanging
        grdProcedure.PageIndex = e.NewPageIndex
        ProcedureSearch()
    End Sub

    ''' <summary>
    ''' Rebuilds the full result with paging turned off, renders the grid's HTML into a string and
    ''' sends it as an .xls attachment, so the export holds every row rather than one page.
    ''' </summary>
    Protected Sub btnExportExcel_ServerClick(sender As Object, e As EventArgs) Handles btnExportExcel.ServerClick
        Try
            Response.Clear()
            Response.Buffer = True
            Response.AddHeader("content-disposition", "attachment;filename=ProcedureSearchResult.xls")
            Response.Charset = ""
            Response.ContentType = "application/vnd.ms-excel"
            Dim sw As New System.IO.StringWriter()
            Dim hw As New System.Web.UI.HtmlTextWriter(sw)
            grdProcedure.AllowPaging = False
            ProcedureSearch()
            grdProcedure.RenderControl(hw)

            Response.Output.Write(sw.ToString())
            Response.Flush()
            ' Response.End raises ThreadAbortException to stop the request. The handler below
            ' rethrows it so a successful export is not logged as a failure.
            Response.End()
        Catch ex As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            _grenscript.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            Response.ClearHeaders()
            _grenscript.RunScript(Me, "ShowError('Warning','Failed to export procedure rates');", False)
        End Try
    End Sub
    ''' <summary>
    ''' Left empty so RenderControl can render the grid outside the page's form during export
    ''' without the page raising an exception.
    ''' </summary>
    Public Overloads Overrides Sub VerifyRenderingInServerForm(control As Control)

    End Sub

    ''' <summary>
    ''' Resets the form the same way as the exit button, also clears the ProRate view-state entry,
    ''' and hides both the result panel and the patient-info panel.
    ''' </summary>
    Protected Sub btnClear_ServerClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.ServerClick
        _grenscript.RunScript(Me, "$('#SearchListDiv').hide();$('#divdemmy').hide();", True)
        Me.ViewState("ProRate") = Nothing
        grdProcedure.DataSource = Nothing
        grdProcedure.DataBind()
        txtPocedure.Value = ""
        cmbCategory.SelectedIndex = 0
        chkDocProcedure.Checked = False
        chkLab.Checked = False
        chkOthers.Checked = False
        chkRadiology.Checked = False
        chkRegANDCon.Checked = False
        chkScheme.Checked = False
        divScheme.Style.Remove("display")
        divScheme.Style.Add("display", "none")
        cmbScheme.DataSource = Nothing
        cmbScheme.DataBind()
        chkIP.Checked = False
        chkOP.Checked = True
        divProRate.InnerHtml = Nothing
        txtPocedure.Focus()

        _grenscript.RunScript(Me, " $('#DivPatInfo').fadeOut(1000);", False)
    End Sub
    ''' <summary>
    ''' The checkbox triggers its own postback handling here; the panel is shown or hidden and the
    ''' scheme list reloaded each time it changes.
    ''' </summary>
    Protected Sub chkScheme_change(sender As Object, e As EventArgs) Handles chkScheme.CheckedChanged
        SetSchemeView()
    End Sub
    ''' <summary>
    ''' When ticked, this loads every scheme into the list behind an empty "--Select--" entry and
    ''' shows the panel. When unticked, it hides the panel and empties the list, so no stale scheme
    ''' code can reach ProcedureSearch.
    ''' </summary>
    Public Sub SetSchemeView()

        Dim lst As New ListItem("--Select--", "")
        Dim schemeTbl As New DataTable
        Dim _settingsBLL As New Cylaza.Mediware.CAS.Domain.SettingsBLL
        If chkScheme.Checked Then
            schemeTbl = _settingsBLL.GetSchemeforpatedit("")
            cmbScheme.DataSource = schemeTbl
            cmbScheme.DataTextField = "SCHEMENAME"
            cmbScheme.DataValueField = "SCHEMECODE"
            cmbScheme.DataBind()
            cmbScheme.Items.Insert(0, lst)
            divScheme.Style.Add("display", "block")

        Else
            divScheme.Style.Remove("display")
            divScheme.Style.Add("display", "none")
            cmbScheme.DataSource = Nothing
            cmbScheme.DataBind()
        End If
    End Sub

End Class
