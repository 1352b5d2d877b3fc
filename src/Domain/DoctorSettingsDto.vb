Namespace Cylaza.Mediware.CAS.Domain
    Public Class DoctorSettingsDto
        ''' <summary>Panels pinned on the consult page: 1 doctor dialog, 2 patient info, 3 both.</summary>
        Public Property FixedConsultPanel As Integer
    End Class
End Namespace
