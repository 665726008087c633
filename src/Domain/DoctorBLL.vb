Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>The procedure rate page creates it and calls nothing on it.</summary>
    Public Class DoctorBLL
    End Class

End Namespace
