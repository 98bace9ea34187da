Imports System.Data
Imports System.Text

Namespace Cylaza.Sysatro.CAS.Domain
    ''' <summary>
    ''' Conditions such as ("Active", "=", "Y", "") that a BLL's Retrieve turns into a WHERE clause.
    ''' </summary>
    Public Class Criteria
        Private ReadOnly _conditions As New List(Of Tuple(Of String, String, Object, String))

        ''' <summary>
        ''' Adds a condition. The conjunction joins it to the condition before: "AND" or "OR", empty meaning AND.
        ''' </summary>
        Public Sub Add(ByVal field As String, ByVal operation As String, ByVal value As Object, ByVal conjunction As String)
            _conditions.Add(Tuple.Create(field, operation, value, conjunction))
        End Sub

        ''' <summary>
        ''' The WHERE clause, empty without conditions; each value goes to the command as a parameter.
        ''' </summary>
        Public Function WhereClause(ByVal command As IDbCommand) As String
            Dim sql As New StringBuilder()
            For i As Integer = 0 To _conditions.Count - 1
                Dim parameter As IDbDataParameter = command.CreateParameter()
                parameter.ParameterName = "p" & i
                parameter.Value = _conditions(i).Item3
                command.Parameters.Add(parameter)
                If i > 0 Then sql.Append(If(_conditions(i).Item4 = "", " AND ", " " & _conditions(i).Item4 & " "))
                sql.Append(_conditions(i).Item1 & " " & _conditions(i).Item2 & " @p" & i)
            Next
            Return If(sql.Length = 0, "", " WHERE " & sql.ToString())
        End Function
    End Class
End Namespace
