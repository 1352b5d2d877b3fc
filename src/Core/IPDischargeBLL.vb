Namespace Cylaza.Mediware.CAS.Core
    Public Class IPDischargeBLL
        ''' <summary>With "C", clears the record of who has this admission's discharge summary open; returns the records that remain.</summary>
        Public Function CheckDSOpenUser(ByVal sPtNo As String, ByVal sIpNo As String, ByVal sCvSlno As String, ByVal sMode As String) As DataTable
            If sMode = "C" Then
                Db.Execute("DELETE FROM ds_open_user WHERE pt_no = @p0 AND ipno = @p1 AND cvslno = @p2", sPtNo, sIpNo, If(sCvSlno, ""))
            End If
            Return Db.Query("SELECT pt_no, ipno, cvslno, usercode, openedon FROM ds_open_user WHERE pt_no = @p0 AND ipno = @p1", sPtNo, sIpNo)
        End Function
    End Class
End Namespace
