Namespace Cylaza.Mediware.CAS.Domain

    ' In-patient consultations; the record page creates it and calls nothing on it.
    Public Class IPConsultBLL
    End Class

End Namespace
