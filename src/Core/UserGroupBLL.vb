Imports System.Data
Imports Cylaza.Sysatro.CAS.Domain
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Core
    Public Class UserGroupBLL
        ''' <summary>
        ''' The user groups that match the criteria, with GroupCode and GroupName.
        ''' </summary>
        Public Function RetrieveAsDt(ByVal criteria As Criteria) As DataTable
            Using con As NpgsqlConnection = OpenConnection()
                Using cmd As New NpgsqlCommand("", con)
                    cmd.CommandText = "SELECT GroupCode, GroupName FROM UserGroup" & criteria.WhereClause(cmd)
                    Return Fill(cmd)
                End Using
            End Using
        End Function
    End Class
End Namespace
