Imports System.Configuration
Imports Npgsql

Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' Opens connections to the hospital database named by the connection string "CASConnection"
    ''' and reads query results into tables. Values always go in as parameters.
    ''' </summary>
    Friend Module DataAccess

        Friend Function OpenConnection() As NpgsqlConnection
            Dim objCon As New NpgsqlConnection(ConfigurationManager.ConnectionStrings("CASConnection").ConnectionString)
            objCon.Open()
            Return objCon
        End Function

        Friend Function GetDataTable(ByVal strQry As String, ByVal ParamArray arrParams() As NpgsqlParameter) As DataTable
            Dim dtResult As New DataTable
            Using objCon As NpgsqlConnection = OpenConnection()
                Using objCmd As New NpgsqlCommand(strQry, objCon)
                    objCmd.Parameters.AddRange(arrParams)
                    Using objAdapter As New NpgsqlDataAdapter(objCmd)
                        objAdapter.Fill(dtResult)
                    End Using
                End Using
            End Using
            Return dtResult
        End Function

    End Module

End Namespace
