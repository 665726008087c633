Namespace Cylaza.Mediware.CAS.Core

    Public Class HospitalDto
        ''' <summary>The number of decimals rates are shown with.</summary>
        Public Property HospitalDecimal As Integer
    End Class

End Namespace
