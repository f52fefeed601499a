Namespace Cylaza.Mediware.CAS.Core
    ''' <summary>
    ''' Conditions (field, operator, value, joiner) that a BLL's RetrieveAsDt turns into a WHERE
    ''' clause whose values are parameters.
    ''' </summary>
    Public Class Criteria
        Public ReadOnly Property Conditions As New List(Of String())

        Public Sub Add(ByVal field As String, ByVal op As String, ByVal value As String, ByVal conjunction As String)
            Conditions.Add(New String() {field, op, value, conjunction})
        End Sub
    End Class
End Namespace
