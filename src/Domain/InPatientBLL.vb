Namespace Cylaza.Mediware.CAS.Domain

    ' In-patients; the record page creates it and calls nothing on it.
    Public Class InPatientBLL
    End Class

End Namespace
