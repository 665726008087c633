Imports System.Data
Imports Cylaza.Mediware.CAS.Core

Namespace Cylaza.Mediware.CAS.Domain

    Public Class HospitalBLL

        ''' <summary>
        ''' Ignores criteria and returns one DTO per HOSPITAL row in HP_CODE order. An empty table
        ''' gives an empty list, and a NULL HPN_DECIMAL makes CInt throw.
        ''' </summary>
        Public Function Retrieve(ByVal criteria As Criteria) As List(Of HospitalDto)
            Dim lst As New List(Of HospitalDto)
            For Each row As DataRow In GetDataTable("SELECT HPN_DECIMAL FROM HOSPITAL ORDER BY HP_CODE").Rows
                lst.Add(New HospitalDto With {.HospitalDecimal = CInt(row("HPN_DECIMAL"))})
            Next
            Return lst
        End Function

    End Class

End Namespace
