Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class SettingsBLL
        Public Function GetHospitalSettings() As HospitalSettingsDto
            ' There is no WHERE clause, so only the first row returned is used. Rows(0) needs at
            ' least one row, and CInt needs a non-null hours value.
            Dim dt As DataTable = Db.Query("SELECT nursesbackdateeditinhours, webimagepath FROM hospital_settings")
            Return New HospitalSettingsDto With {
                .NursesBackDateEditInHours = CInt(dt.Rows(0)("nursesbackdateeditinhours")), .WebImagePath = dt.Rows(0)("webimagepath").ToString()}
        End Function

        ''' <summary>The doctor's settings; the defaults when the doctor has none.</summary>
        Public Function GetDoctorSettings(ByVal sDoCode As String) As DoctorSettingsDto
            Dim dt As DataTable = Db.Query("SELECT fixedconsultpanel FROM doctor_settings WHERE docode = @p0", sDoCode)
            Dim dto As New DoctorSettingsDto
            ' Without a settings row, FixedConsultPanel keeps the Integer default of 0, which
            ' matches none of the panel choices 1 to 3.
            If dt.Rows.Count > 0 Then dto.FixedConsultPanel = CInt(dt.Rows(0)("fixedconsultpanel"))
            Return dto
        End Function
    End Class
End Namespace
