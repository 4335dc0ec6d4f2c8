Option Explicit On

''' <summary>
''' Each shared method opens its own connection for a single command. ExecuteNonQuery takes its
''' connection string as an argument, while ExecuteDataSet and ExecuteScalar use
''' g_strConnectionString.
''' </summary>
Public Class SQLHelper

    ''' <summary>
    ''' ExecuteNonQuery 的摘要说明
    ''' </summary>
    Public Shared Function ExecuteNonQuery(ByVal connString As String, ByVal cmdType As CommandType, ByVal strSql As String, ByVal ParamArray cmdParms() As SqlClient.SqlParameter) As Integer

        ' The Using blocks dispose the command and connection when the method returns or throws.
        Using connection As New SqlClient.SqlConnection(connString)
            connection.Open()
            Using cmd As New SqlClient.SqlCommand(strSql, connection)

                cmd.CommandType = cmdType
                ' The ParamArray holds an empty array when no parameters are passed, so nothing is
                ' added.
                cmd.Parameters.AddRange(cmdParms)

                Return cmd.ExecuteNonQuery()

            End Using
            connection.Close()
        End Using

    End Function
    ''' <summary>
    ''' ExecuteDataset 的摘要说明
    ''' </summary>
    Public Shared Function ExecuteDataSet(ByVal strSql As String, ByVal ParamArray cmdParms() As SqlClient.SqlParameter) As DataSet
        Using connection As New SqlClient.SqlConnection(g_strConnectionString)
            connection.Open()
            Using cmd As New SqlClient.SqlCommand(strSql, connection)
                ' No CommandType is set here, so the command runs as plain text.
                cmd.Parameters.AddRange(cmdParms)
                Using sda As New SqlClient.SqlDataAdapter(cmd)
                    Dim ds As New DataSet
                    ' Fill adds one table to ds for each result set the batch returns.
                    sda.Fill(ds)
                    Return ds
                End Using
            End Using
            connection.Close()
        End Using
    End Function
    ''' <summary>
    ''' ExecuteScalar 的摘要说明
    ''' </summary>
    Public Shared Function ExecuteScalar(ByVal strSql As String, ByVal ParamArray cmdParms() As SqlClient.SqlParameter) As Object
        Dim objResult As Object
        Using connection As New SqlClient.SqlConnection(g_strConnectionString)
            connection.Open()
            Using cmd As New SqlClient.SqlCommand(strSql, connection)

                cmd.Parameters.AddRange(cmdParms)

                ' This gives the first column of the first row, or Nothing when no row comes back.
                objResult = cmd.ExecuteScalar

            End Using
            connection.Close()
        End Using
        Return objResult

    End Function

    Public Shared Function CreateParam(ByVal strName As String, _
                                       ByVal sdtType As SqlDbType, ByVal objValue As Object _
                                        ) As SqlClient.SqlParameter

        ' For an SQL NULL, callers pass DBNull.Value as objValue.
        Return New SqlClient.SqlParameter(strName, sdtType) With {.Value = objValue}

    End Function

    Public Shared Function EscapeLike(strValue As String) As String
        ' The '[' is replaced first, so the brackets added by the later replacements are not
        ' escaped again. For example, "5%_a[" becomes "5[%][_]a[[]".
        Return strValue.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
    End Function

    Public Shared Function LikeParam(strValue As String) As String
        ' This wraps the text for a contains match, so "a_b" becomes "%a[_]b%".
        Return "%" & EscapeLike(strValue) & "%"
    End Function

    ''' <summary>
    ''' True when a sort text is blank or a comma-separated list of column names, plain or in square
    ''' brackets and optionally dotted, each optionally followed by ASC or DESC. The data classes check
    ''' a sort text with it before pasting it after ORDER BY.
    ''' </summary>
    Public Shared Function IsColumnList(strOrderBy As String) As Boolean
        ' One item is a plain or bracketed name, with optional dotted parts and a direction.
        ' "[Order Date] DESC, t.Name" passes, but "Name)" fails.
        Dim strItem As String = "(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?"
        ' The anchors make the whole text match. Because the list group is optional, blank or
        ' whitespace-only text passes.
        Return Text.RegularExpressions.Regex.IsMatch(strOrderBy, "^\s*(?:" & strItem & "(?:\s*,\s*" & strItem & ")*)?\s*$", Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

End Class
