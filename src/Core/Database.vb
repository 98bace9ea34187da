Imports System.Configuration
Imports System.Data
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Core
    ''' <summary>
    ''' The program's PostgreSQL database, named by the connection string "CAS" in web.config.
    ''' </summary>
    Friend Module Database
        ''' <summary>
        ''' Each call opens a new connection from the "CAS" connection string and hands it to the
        ''' caller, who must dispose it, as the BLL methods do with Using.
        ''' </summary>
        Friend Function OpenConnection() As NpgsqlConnection
            Dim con As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CAS").ConnectionString)
            con.Open()
            Return con
        End Function

        ''' <summary>
        ''' Runs the command's query and returns every row in a new DataTable; the command's
        ''' connection is already open here, so the adapter leaves it open.
        ''' </summary>
        Friend Function Fill(ByVal cmd As NpgsqlCommand) As DataTable
            Dim dt As New DataTable()
            Using adapter As New NpgsqlDataAdapter(cmd)
                adapter.Fill(dt)
            End Using
            Return dt
        End Function
    End Module
End Namespace
