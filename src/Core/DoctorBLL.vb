Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.Core
    Public Class DoctorBLL
        ''' <summary>
        ''' Only these names can reach the SQL text. A field is matched case-insensitively, and the
        ''' spelling stored here is what gets written into the query.
        ''' </summary>
        Private Shared ReadOnly Columns As String() = {"DoCode", "DocName", "DocQualification"}
        ''' <summary>
        ''' The operator is trimmed and then matched case-insensitively, so " like " becomes LIKE.
        ''' Anything outside this list makes Retrieve throw before any SQL runs.
        ''' </summary>
        Private Shared ReadOnly Operators As String() = {"=", "<>", "<", ">", "<=", ">=", "LIKE"}

        ''' <summary>The doctors that meet the criteria; each condition is joined to the next by its joiner, AND when it has none.</summary>
        Public Function Retrieve(ByVal criteria As Criteria) As List(Of DoctorDto)
            Dim sWhere As String = ""
            Dim values As New List(Of Object)
            For i As Integer = 0 To criteria.Count - 1
                Dim c As Criterion = criteria(i)
                Dim sColumn As String = Columns.FirstOrDefault(Function(s) s.Equals(c.Field, StringComparison.OrdinalIgnoreCase))
                Dim sOp As String = Operators.FirstOrDefault(Function(s) s.Equals(c.Op.Trim(), StringComparison.OrdinalIgnoreCase))
                If sColumn Is Nothing OrElse sOp Is Nothing Then Throw New ArgumentException("Unknown criterion: " & c.Field & " " & c.Op)
                ' The previous criterion's joiner links it to this one, so the last criterion's
                ' joiner is never read. No parentheses are added, and SQL applies AND before OR.
                ' For example, ("DoCode", "=", d1, "OR") followed by ("docode", "=", d2, "") gives
                ' "DoCode = @p0 OR DoCode = @p1".
                If i > 0 Then sWhere &= If(If(criteria(i - 1).Joiner, "").Trim().ToUpper() = "OR", " OR ", " AND ")
                ' Each criterion adds exactly one value, so @p{i} lines up with position i in
                ' values.
                sWhere &= sColumn & " " & sOp & " @p" & i
                values.Add(c.Value)
            Next
            ' An empty Criteria adds no WHERE clause, so every doctor is returned, ordered by
            ' code.
            Dim dt As DataTable = Db.Query("SELECT docode, docname, docqualification FROM doctor" &
                If(sWhere = "", "", " WHERE " & sWhere) & " ORDER BY docode", values.ToArray())
            ' A DBNull cell becomes an empty string through ToString.
            Return dt.Rows.Cast(Of DataRow).Select(Function(r) New DoctorDto With {
                .DoCode = r("docode").ToString(), .DocName = r("docname").ToString(), .DocQualification = r("docqualification").ToString()}).ToList()
        End Function
    End Class
End Namespace
