Namespace Cylaza.Mediware.CAS.Core
    Public Class OpConsultBLL
        ''' <summary>The patient's clinical problems, latest first.</summary>
        Public Function GetClinicalProblemDetails(ByVal sPtNo As String) As DataTable
            ' slno DESC breaks ties between problems entered at the same moment, so their order
            ' stays fixed.
            Return Db.Query("SELECT cpc_clproblem, enteredon FROM clinical_problem WHERE pt_no = @p0 ORDER BY enteredon DESC, slno DESC", sPtNo)
        End Function
    End Class
End Namespace
