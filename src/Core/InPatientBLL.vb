Namespace Cylaza.Mediware.CAS.Core
    Public Class InPatientBLL
        ''' <summary>One row when the admission is insured (insurslno) or on a scheme (sccode); none otherwise.</summary>
        Public Function InsuranceScheme(ByVal sIpNo As String, ByVal sPtNo As String) As DataTable
            Return Db.Query("SELECT insurslno, sccode, schemedesc FROM ip_admission " &
                "WHERE ipno = @p0 AND (insurslno IS NOT NULL OR sccode IS NOT NULL)", sIpNo)
        End Function
    End Class
End Namespace
