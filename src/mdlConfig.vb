Imports System.Web
Imports System.Data.SqlClient


Module mdlConfig
    ''' <summary>Attempts to connect to the specified database.</summary>
    ''' <param name= "strConnectionString">The connection string.to used in .Open() the database.</param>
    Public Function ConnectToDatabase(ByVal strConnectionString As String) As Boolean

        Try
            ' Create database connection
            Using oConn As New SqlConnection(strConnectionString)
                oConn.Open()
                oConn.Close()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

End Module
