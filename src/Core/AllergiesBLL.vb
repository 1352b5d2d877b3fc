Namespace Cylaza.Mediware.CAS.Core
    Public Class AllergiesBLL
        ''' <summary>At most iMax allergies of the patient of one kind: "D" drug, "X" typed, "" free text.</summary>
        Public Function RetrieveAsDt(ByVal sPtNo As String, ByVal iMax As Integer, ByVal sKind As String) As DataTable
            Return Db.Query("SELECT genericname, medicineitem, algytype, otherallergy FROM allergy " &
                "WHERE pt_no = @p0 AND kind = @p1 ORDER BY slno LIMIT @p2", sPtNo, sKind, iMax)
        End Function
    End Class
End Namespace
