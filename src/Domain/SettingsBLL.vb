Imports System.Data
Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.Domain

    Public Class SettingsBLL

        Public Function GetProcedureCategory() As DataTable
            Return GetDataTable("SELECT PC_CODE, PCC_DESC FROM PROCATEGORY ORDER BY PCC_DESC")
        End Function

        ''' <summary>The schemes whose name starts with sSchemeName; all of them for "".</summary>
        Public Function GetSchemeforpatedit(ByVal sSchemeName As String) As DataTable
            Return GetDataTable("SELECT SC_CODE AS SCHEMECODE, SCC_DESC AS SCHEMENAME FROM SCHEME WHERE SCC_DESC LIKE CONCAT(@name, '%') ORDER BY SCC_DESC",
                                New MySqlParameter("@name", sSchemeName))
        End Function

        ''' <summary>
        ''' Each procedure's hospital OP rate, with one row per scheme OP rate it has (PT_CODE,
        ''' PTC_DESC and SCHEMERATE are NULL where it has none).
        ''' </summary>
        Public Function GetPRrocedureRateOPForFD(ByVal sFilter As String, ByVal sIncon As String) As DataTable
            Return GetRates("SELECT PRODESCRIPTION.PD_CODE, PRODESCRIPTION.PDC_DESC, PRODESCRIPTION.PDN_OPRATE AS PDN_RATE, " &
                            "SchemeOP.SC_CODE AS PT_CODE, SCHEME.SCC_DESC AS PTC_DESC, SchemeOP.SON_RATE AS SCHEMERATE " &
                            "FROM PRODESCRIPTION LEFT JOIN SCHEMEOPRATE SchemeOP ON SchemeOP.PD_CODE = PRODESCRIPTION.PD_CODE " &
                            "LEFT JOIN SCHEME ON SCHEME.SC_CODE = SchemeOP.SC_CODE " &
                            "WHERE 1 = 1 {0} ORDER BY PRODESCRIPTION.PDC_DESC, PRODESCRIPTION.PD_CODE, SCHEME.SCC_DESC", sFilter, sIncon)
        End Function

        ''' <summary>
        ''' IP rates per room category (sScheme "N"), scheme IP rates per room category (IP, "Y"),
        ''' or scheme OP rates (OP, "Y").
        ''' </summary>
        Public Function GetPRrocedureRateFD(ByVal sFilter As String, ByVal sIncon As String, ByVal sIPOP As String, ByVal sScheme As String) As DataTable
            If sIPOP = "IP" And sScheme = "N" Then
                Return GetRates("SELECT PRODESCRIPTION.PD_CODE, PRODESCRIPTION.PDC_DESC, ROOMCATEGORY.RCC_DESC, PROIPRATE.PDN_RATE " &
                                "FROM PRODESCRIPTION JOIN PROIPRATE ON PROIPRATE.PD_CODE = PRODESCRIPTION.PD_CODE " &
                                "JOIN ROOMCATEGORY ON ROOMCATEGORY.RC_CODE = PROIPRATE.RC_CODE " &
                                "WHERE 1 = 1 {0} ORDER BY PRODESCRIPTION.PDC_DESC, PRODESCRIPTION.PD_CODE, ROOMCATEGORY.RC_CODE", sFilter, sIncon)
            ElseIf sIPOP = "IP" Then
                Return GetRates("SELECT PRODESCRIPTION.PD_CODE, PRODESCRIPTION.PDC_DESC, ROOMCATEGORY.RCC_DESC, SchemeIP.SIN_RATE AS PDN_RATE, SCHEME.SCC_DESC " &
                                "FROM PRODESCRIPTION JOIN SCHEMEIPRATE SchemeIP ON SchemeIP.PD_CODE = PRODESCRIPTION.PD_CODE " &
                                "JOIN ROOMCATEGORY ON ROOMCATEGORY.RC_CODE = SchemeIP.RC_CODE JOIN SCHEME ON SCHEME.SC_CODE = SchemeIP.SC_CODE " &
                                "WHERE 1 = 1 {0} ORDER BY PRODESCRIPTION.PDC_DESC, PRODESCRIPTION.PD_CODE, SCHEME.SCC_DESC, ROOMCATEGORY.RC_CODE", sFilter, sIncon)
            End If
            Return GetRates("SELECT PRODESCRIPTION.PD_CODE, PRODESCRIPTION.PDC_DESC, SCHEME.SCC_DESC, SchemeOP.SON_RATE AS PDN_RATE " &
                            "FROM PRODESCRIPTION JOIN SCHEMEOPRATE SchemeOP ON SchemeOP.PD_CODE = PRODESCRIPTION.PD_CODE " &
                            "JOIN SCHEME ON SCHEME.SC_CODE = SchemeOP.SC_CODE " &
                            "WHERE 1 = 1 {0} ORDER BY PRODESCRIPTION.PDC_DESC, PRODESCRIPTION.PD_CODE, SCHEME.SCC_DESC", sFilter, sIncon)
        End Function

        ''' <summary>
        ''' Puts the page's filter ("AND ..." conditions) and, when sIncon lists procedure types
        ''' ("'D',  'L',  "), a condition on them in place of {0}.
        ''' </summary>
        Private Function GetRates(ByVal sSql As String, ByVal sFilter As String, ByVal sIncon As String) As DataTable
            Dim sWhere As String = sFilter
            If sIncon.Trim().Length > 0 Then sWhere &= " AND PRODESCRIPTION.PDC_TYPE IN (" & sIncon.Trim().TrimEnd(","c) & ")"
            Return GetDataTable(String.Format(sSql, sWhere))
        End Function

    End Class

End Namespace
