Namespace Cylaza.Sysatro.CAS.Core
    ''' <summary>
    ''' Conditions that a BLL turns into the WHERE clause of its query. No condition means all rows.
    ''' </summary>
    Public Class Criteria
        Private Structure Condition
            Public Field, [Operator], Joiner As String
            Public Value As Object
        End Structure

        Private ReadOnly _conditions As New List(Of Condition)

        ''' <summary>
        ''' The joiner ("AND", "OR") links the condition to the one before it; "" means AND.
        ''' </summary>
        Public Sub Add(field As String, [operator] As String, value As Object, joiner As String)
            _conditions.Add(New Condition With {.Field = field, .Operator = [operator], .Value = value, .Joiner = joiner})
        End Sub

        Public Sub Clear()
            _conditions.Clear()
        End Sub

        ''' <summary>
        ''' The WHERE clause; each value is added to values and named by its place there.
        ''' </summary>
        Friend Function ToWhereClause(values As List(Of Object)) As String
            Dim clause As New StringBuilder
            For Each condition As Condition In _conditions
                If clause.Length > 0 Then
                    clause.Append(" " & If(condition.Joiner = "", "AND", condition.Joiner) & " ")
                End If
                clause.Append(condition.Field & " " & condition.Operator & " @p" & values.Count)
                values.Add(condition.Value)
            Next
            Return If(clause.Length > 0, " WHERE " & clause.ToString(), "")
        End Function
    End Class
End Namespace
