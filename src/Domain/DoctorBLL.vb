Namespace Cylaza.Mediware.CAS.Domain

    Public Class DoctorBLL
        ' The doctor's department code, "" for an unknown doctor. The record page looks doctors up by code only (byCode True).
        Public Function GetDoctorDepartment(ByVal doCode As String, ByVal byCode As Boolean) As String
            Dim dt As DataTable = GetTable("SELECT DP_CODE FROM DOCTOR_MASTER WHERE DO_CODE = @p0", doCode)
            Return If(dt.Rows.Count > 0, dt.Rows(0)("DP_CODE").ToString(), "")
        End Function
    End Class

End Namespace
