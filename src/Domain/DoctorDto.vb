Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>
    ''' Filled by DoctorBLL.Retrieve, where database nulls become empty strings.
    ''' </summary>
    Public Class DoctorDto
        Public Property DoCode As String
        Public Property DocName As String
        Public Property DocQualification As String
    End Class
End Namespace
