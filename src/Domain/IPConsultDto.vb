Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' SaveApproximateDischargeDate reads PatientNo, VisitSlNo as the admission number, and only
    ''' the date part of ApproxDischargeDate.
    ''' </summary>
    Public Class IPConsultDto
        Public Property PatientNo As String
        Public Property VisitSlNo As String
        Public Property DoctorCode As String
        Public Property VisitDate As DateTime
        Public Property ApproxDischargeDate As DateTime
    End Class
End Namespace
