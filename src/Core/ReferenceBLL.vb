Namespace Cylaza.Mediware.CAS.Core
    Public Class ReferenceBLL
        ''' <summary>"CN" contagious, "VL" vulnerable, or what else the patient is marked with ("" when nothing).</summary>
        Public Function CheckInfectionStatus(ByVal sPtNo As String) As String
            Dim dt As DataTable = Db.Query("SELECT infectionstatus FROM patient WHERE pt_no = @p0", sPtNo)
            If dt.Rows.Count = 0 Then Return ""
            Return dt.Rows(0)("infectionstatus").ToString()
        End Function
    End Class
End Namespace
