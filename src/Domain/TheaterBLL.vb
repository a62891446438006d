Namespace Cylaza.Mediware.CAS.Domain

    Public Class TheaterBLL
        ' TH_CODE, THC_DESC of the theatre with that code; "" gives all theatres.
        Public Function GetTheatreDetails(ByVal code As String) As DataTable
            Return GetTable("SELECT TH_CODE, THC_DESC FROM THEATRE_MASTER WHERE IFNULL(@p0, '') = '' OR TH_CODE = @p0 ORDER BY TH_CODE", code)
        End Function
    End Class

End Namespace
