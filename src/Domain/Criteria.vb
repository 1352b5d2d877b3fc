Namespace Cylaza.Mediware.CAS.Domain
    ''' <summary>Conditions for a Retrieve: each is field, operator, value and the joiner (AND / OR) to the next one.</summary>
    Public Class Criteria
        Inherits List(Of Criterion)

        Public Overloads Sub Add(ByVal field As String, ByVal op As String, ByVal value As Object, ByVal joiner As String)
            MyBase.Add(New Criterion With {.Field = field, .Op = op, .Value = value, .Joiner = joiner})
        End Sub
    End Class

    Public Class Criterion
        Public Field As String
        Public Op As String
        Public Value As Object
        Public Joiner As String
    End Class
End Namespace
