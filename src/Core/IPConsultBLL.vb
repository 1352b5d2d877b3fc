Namespace Cylaza.Mediware.CAS.Core
    Public Class IPConsultBLL
        Public Function Get_IPAdmissDetails(ByVal sIpNo As String) As DataTable
            Return Db.Query("SELECT ipno, pt_no, bedno, isdonor FROM ip_admission WHERE ipno = @p0", sIpNo)
        End Function

        ''' <summary>The reference ("CV") or transfer ("TR") with that serial number and the doctor it names.</summary>
        Public Function GetReferrenceTransferDetails(ByVal sSlno As String, ByVal sType As String) As DataTable
            Return Db.Query("SELECT d.docname AS doctor, d.speciality AS specialityname, r.cdate, r.requesteddate " &
                "FROM ip_reference r JOIN doctor d ON d.docode = r.docode WHERE r.slno = @p0 AND r.reftype = @p1", sSlno, sType)
        End Function
    End Class
End Namespace
