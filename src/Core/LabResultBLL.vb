Imports System.Data
Imports Cylaza.Sysatro.CAS.Domain
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Core
    ''' <summary>
    ''' Each method opens its own connection through Database and disposes it on return, so no
    ''' connection or transaction is held between calls.
    ''' </summary>
    Public Class LabResultBLL
        ''' <summary>
        ''' The dashboard charts of a module with their default type, view and order, in display order.
        ''' </summary>
        Public Function GetDashboardMaster(ByVal CModule As String) As DataTable
            ' DB_CODE breaks ties between equal DISPLAYORDER values, so charts that share an order
            ' still come back in the same sequence every time.
            Using con As NpgsqlConnection = OpenConnection()
                Using cmd As New NpgsqlCommand("SELECT DB_CODE, DBC_DISPLAYNAME, DBC_DASHBOARDNOTE, GRAPHTYPE, GRAPHDIMENSION, DISPLAYORDER FROM DashboardMaster WHERE Module = @module ORDER BY DISPLAYORDER, DB_CODE", con)
                    cmd.Parameters.AddWithValue("module", CModule)
                    Return Fill(cmd)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' The charts saved for a user group in a module; an empty table where there are none.
        ''' </summary>
        Public Function GetDashboardSettings(ByVal UserGrp As String, ByVal CModule As String) As DataTable
            Using con As NpgsqlConnection = OpenConnection()
                Using cmd As New NpgsqlCommand("SELECT DB_CODE, GRAPHTYPE, GRAPHDIMENSION, DISPLAYORDER FROM DashboardRights WHERE GroupCode = @group AND Module = @module ORDER BY DISPLAYORDER, DB_CODE", con)
                    ' UserGrp must convert to an integer: "1" becomes 1, while a value such as
                    ' "abc" makes CInt throw before any query runs.
                    cmd.Parameters.AddWithValue("group", CInt(UserGrp))
                    cmd.Parameters.AddWithValue("module", CModule)
                    Return Fill(cmd)
                End Using
            End Using
        End Function

        ''' <summary>
        ''' "Add" inserts the list for the group; "Edit" replaces the group's charts of the module with the list.
        ''' Returns False, after logging the error, when the database refuses.
        ''' </summary>
        Public Function SaveDashboardRights(ByVal objDashList As List(Of DasboardRightsDto), ByVal mode As String, ByVal CModule As String, ByVal UserGrp As String) As Boolean
            Using con As NpgsqlConnection = OpenConnection()
                ' The delete and all inserts share this transaction, so the group's module ends up
                ' with either the whole new list or its old rows unchanged.
                Using tran As NpgsqlTransaction = con.BeginTransaction()
                    Try
                        ' Only "Edit" clears existing rows; any other mode, "Add" included, only
                        ' inserts, so the group's earlier rows stay beside the new ones.
                        If mode = "Edit" Then
                            ' The delete is limited to this group and module, so the group's
                            ' charts in other modules survive; for example, the LB rows in the
                            ' Edit test are kept.
                            Using cmd As New NpgsqlCommand("DELETE FROM DashboardRights WHERE GroupCode = @group AND Module = @module", con, tran)
                                cmd.Parameters.AddWithValue("group", CInt(UserGrp))
                                cmd.Parameters.AddWithValue("module", CModule)
                                cmd.ExecuteNonQuery()
                            End Using
                        End If
                        ' Rows are stored under each item's own GrpKey, not under UserGrp. An
                        ' empty list under "Edit" leaves the group with no charts in this module.
                        For Each oDashBRights As DasboardRightsDto In objDashList
                            Using cmd As New NpgsqlCommand("INSERT INTO DashboardRights (GroupCode, Module, DB_CODE, GRAPHTYPE, GRAPHDIMENSION, DISPLAYORDER) VALUES (@group, @module, @code, @type, @dimension, @order)", con, tran)
                                cmd.Parameters.AddWithValue("group", CInt(oDashBRights.GrpKey))
                                cmd.Parameters.AddWithValue("module", CModule)
                                cmd.Parameters.AddWithValue("code", oDashBRights.DSlno)
                                cmd.Parameters.AddWithValue("type", oDashBRights.GrpType)
                                cmd.Parameters.AddWithValue("dimension", oDashBRights.GrpDimension)
                                cmd.Parameters.AddWithValue("order", oDashBRights.DispOrder)
                                cmd.ExecuteNonQuery()
                            End Using
                        Next
                        ' Commit is reached only after every insert has succeeded. A CInt failure
                        ' on GrpKey also lands in the Catch below.
                        tran.Commit()
                        Return True
                    Catch ex As Exception
                        ' Rolling back also undoes the Edit's delete, so a failed save leaves the
                        ' group's previous rows in place.
                        tran.Rollback()
                        ' Mode and group are written into the log line, which is what the tests
                        ' search for, for example "Mode : Add". The caller gets False instead of
                        ' an exception.
                        Call New GenFunction().AddToLogFile("Method : SaveDashboardRights , Mode : " & mode & " , Group : " & UserGrp, ex, "", "")
                        Return False
                    End Try
                End Using
            End Using
        End Function
    End Class
End Namespace
