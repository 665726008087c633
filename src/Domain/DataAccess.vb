Imports System.Configuration
Imports System.Data
Imports MySqlConnector

Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>
    ''' Runs a query against the database named by the Hospital connection string in Web.config.
    ''' </summary>
    Friend Module DataAccess

        ''' <summary>
        ''' Each call builds and disposes its own connection, command and adapter. Any MySQL error
        ''' from Fill goes straight to the caller, uncaught. With no parameters, AddRange gets an
        ''' empty array.
        ''' </summary>
        Friend Function GetDataTable(ByVal sSql As String, ByVal ParamArray parameters() As MySqlParameter) As DataTable
            Dim dt As New DataTable
            Using con As New MySqlConnection(ConfigurationManager.ConnectionStrings("Hospital").ConnectionString)
                Using cmd As New MySqlCommand(sSql, con)
                    cmd.Parameters.AddRange(parameters)
                    Using da As New MySqlDataAdapter(cmd)
                        ' Fill opens the closed connection itself and closes it again, so no Open
                        ' call is needed.
                        da.Fill(dt)
                    End Using
                End Using
            End Using
            Return dt
        End Function

    End Module

End Namespace
