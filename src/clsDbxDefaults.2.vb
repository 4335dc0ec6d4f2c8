' Reads and updates rows of the xDefaults table in SQL Server through ADO.NET, returning results
' as the typed classes clsDrxDefaults, clsDtxDefaults and clsDsxDefaults. The Update methods run
' on a connection and transaction that the caller supplies. Every read instead opens its own
' connection from g_strConnectionString and closes or disposes it before returning. Several
' overloads build their WHERE or SET list from the names of the SqlParameter objects passed in, so
' each name must be '@' plus a column name. The Like variants compare string values with LIKE, and
' the Sort variants pass their ORDER BY text through CheckOrderByClause before appending it.
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxDefaults
#Region " Field Name Constants "

#End Region

#Region " UPDATE "

#Region " One Key "

    ''' <summary>
    ''' Overwrites DefaultKey and DefaultValue of the row whose DefaultID matches. It uses the
    ''' caller's connection, which must already be open, and the caller's transaction, which this
    ''' method neither commits nor rolls back. The affected-row count is ignored, so an ID that
    ''' matches no row changes nothing and raises no error.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngDefaultID As Long,
                             ByVal strDefaultKey As String, ByVal strDefaultValue As String)
        Try
            Dim strSQL As String = "UPDATE [xDefaults] SET [DefaultKey] = @DefaultKey, [DefaultValue] = @DefaultValue WHERE [DefaultID] = @DefaultID"

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' Thirty seconds equals the SqlCommand default; every command in this class sets
                ' it explicitly.
                cmCommand.CommandTimeout = 30

                cmCommand.Parameters.Add("@DefaultID", SqlDbType.BigInt).Value = lngDefaultID
                ' VarChar with no Size set lets SqlClient size the parameter from the length of
                ' the string.
                cmCommand.Parameters.Add("@DefaultKey", SqlDbType.VarChar).Value = strDefaultKey
                cmCommand.Parameters.Add("@DefaultValue", SqlDbType.VarChar).Value = strDefaultValue

                cmCommand.ExecuteNonQuery()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            ' ThreadAbortException is rethrown as it is, so an abort is not wrapped in the
            ' ApplicationException below.
            Throw
        Catch e As Exception
            ' Any other failure is wrapped with the table name, and the original is kept as
            ' InnerException. This covers a closed connection, a transaction belonging to another
            ' connection, or a server error.
            Throw New ApplicationException("clsDbxDefaults.Update: Error updating record in table ""xDefaults"": " & e.Message, e)
        End Try
    End Sub

#End Region
#Region " One DataRow "

    ''' <summary>
    ''' Runs the same statement as the one-key overload, but every value is read from drRow by the
    ''' FieldName constants, including the DefaultID that picks the row. A row whose ID column was
    ''' edited therefore targets the record with the new ID, not the one it was loaded with.
    ''' </summary>
    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal drRow As clsDrxDefaults)
        Try
            Dim strSQL As String = "UPDATE [xDefaults] SET [DefaultKey] = @DefaultKey, [DefaultValue] = @DefaultValue WHERE [DefaultID] = @DefaultID"

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30

                ' Item returns the row's current value as Object, and DBNull passes through as SQL
                ' NULL. A DBNull ID therefore matches no row.
                cmCommand.Parameters.Add("@DefaultID", SqlDbType.BigInt).Value = drRow.Item(FieldNameDefaultID)
                cmCommand.Parameters.Add("@DefaultKey", SqlDbType.VarChar).Value = drRow.Item(FieldNameDefaultKey)
                cmCommand.Parameters.Add("@DefaultValue", SqlDbType.VarChar).Value = drRow.Item(FieldNameDefaultValue)

                cmCommand.ExecuteNonQuery()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.Update: Error updating record in table ""xDefaults"": " & e.Message, e)
        End Try
    End Sub

#End Region
#Region " By Parameters "

    Friend Shared Sub Update(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngDefaultID As Long, ByVal ParamArray aspParams() As SqlClient.SqlParameter)
        Dim strSQL As String
        Dim strFields As New List(Of String)

        Try
            For Each pmParam As SqlClient.SqlParameter In aspParams
                ' The parameter name doubles as the column name, so it is checked before any SQL
                ' is built. One bad name aborts the whole update, and the catch below wraps this
                ' exception again.
                If Not pmParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                End If
                ' TrimStart removes every leading '@', so "@DefaultKey" yields the column
                ' [DefaultKey].
                strFields.Add("[" & pmParam.ParameterName.TrimStart("@"c) & "] = " & pmParam.ParameterName)
            Next
            ' With no parameters the SET list is empty and the server rejects the statement. That
            ' failure reaches the caller as the wrapped ApplicationException.
            strSQL = "UPDATE [xDefaults] SET " & String.Join(", ", strFields.ToArray()) & " WHERE [DefaultID] = @DefaultID"

            Using cmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmCommand.CommandTimeout = 30
                ' @DefaultID is always added here, so a caller parameter with that same name would
                ' give the command a second @DefaultID.
                cmCommand.Parameters.Add("@DefaultID", SqlDbType.BigInt).Value = lngDefaultID
                ' The caller's SqlParameter objects are attached as they are, keeping their own
                ' types, sizes and values.
                cmCommand.Parameters.AddRange(aspParams)
                cmCommand.ExecuteNonQuery()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.Update: Error updating record in table ""xDefaults"": " & e.Message, e)
        End Try
    End Sub

#End Region

#End Region

#Region " SELECT "

#Region " By Parameters "

    ''' <summary>
    ''' Loads the whole table and returns its first row, or Nothing when the table is empty. With no
    ''' ORDER BY, SQL Server does not fix which row comes first, so the result is predictable only
    ''' when the table holds a single row.
    ''' </summary>
    Friend Shared Function GetDataRow() As clsDrxDefaults
        Dim drReturn As clsDrxDefaults = Nothing

        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            ' Reads open their own connection, so they run outside any transaction the caller
            ' holds for the Update methods.
            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtDataTable As New clsDtxDefaults
                            daAdapter.Fill(dtDataTable)

                            ' Rows(0) is narrowed to clsDrxDefaults by the assignment. Only the
                            ' first row is kept and any further rows are dropped.
                            If dtDataTable.Rows.Count > 0 Then drReturn = dtDataTable.Rows(0)
                        End Using
                    End Using
                End Using
                ' Close ends the connection on success. If anything throws earlier, End Using
                ' still disposes it.
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return drReturn
    End Function

    Friend Shared Function GetDataRow(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxDefaults
        Dim drReturn As clsDrxDefaults = Nothing

        Try
            Dim strSQL As String
            Dim strFields As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each pmParam As SqlClient.SqlParameter In aspParams
                ' The check sits inside Try, so this message reaches the caller wrapped in the
                ' GetDataRow ApplicationException.
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                ' Trim strips '@' from both ends of the name, whereas the Update overload strips
                ' only leading ones.
                strFields.Add("[" & pmParam.ParameterName.Trim("@"c) & "] = " & pmParam.ParameterName)
            Next
            ' Join here is the Visual Basic Strings.Join and gives the same text as String.Join.
            If strFields.Count > 0 Then strSQL &= " WHERE " & Join(strFields.ToArray(), " AND ")

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    ' Parameters are bound after the text is built, so each name in the SQL finds
                    ' its value here. With ANSI_NULLS on, a DBNull value produces "[Col] = NULL",
                    ' which matches no row.
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtDataTable As New clsDtxDefaults
                            daAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then drReturn = dtDataTable.Rows(0)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return drReturn
    End Function

    Friend Shared Function GetDataRowLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDrxDefaults
        Dim drReturn As clsDrxDefaults = Nothing

        Try
            Dim strSQL As String
            Dim strFields As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each pmParam As SqlClient.SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                ' The test looks at the runtime type of Value, not at SqlDbType. DBNull and
                ' Nothing are not String, so they get = instead of LIKE.
                If TypeOf pmParam.Value Is String Then
                    strFields.Add("[" & pmParam.ParameterName.Trim("@"c) & "] LIKE " & pmParam.ParameterName)
                Else
                    strFields.Add("[" & pmParam.ParameterName.Trim("@"c) & "] = " & pmParam.ParameterName)
                End If
            Next
            If strFields.Count > 0 Then strSQL &= " WHERE " & Join(strFields.ToArray(), " AND ")

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtDataTable As New clsDtxDefaults
                            daAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then drReturn = dtDataTable.Rows(0)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return drReturn
    End Function

#End Region
#Region " By ID "

    ''' <summary>
    ''' Returns the row with the given DefaultID, or Nothing if there is none. If several rows
    ''' shared the ID, only the first would be returned.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal lngDefaultID As Long) As clsDrxDefaults
        Dim drReturn As clsDrxDefaults = Nothing

        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30

                    ' AddWithValue infers BigInt from the Long, which matches the explicit BigInt
                    ' used by the Update methods.
                    cmCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        Using dtDataTable As New clsDtxDefaults
                            daAdapter.Fill(dtDataTable)

                            If dtDataTable.Rows.Count > 0 Then drReturn = dtDataTable.Rows(0)
                        End Using
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataRow: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return drReturn
    End Function

#End Region

#Region " DataTable "

    ''' <summary>
    ''' Returns every row in a new typed table that is left for the caller to dispose. When no rows
    ''' exist it returns an empty table, never Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable() As clsDtxDefaults
        Dim dtReturn As clsDtxDefaults

        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        ' The table is created inside the Using blocks but is not one of their
                        ' resources, because it is the return value.
                        dtReturn = New clsDtxDefaults
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Works like GetDataTable but appends ORDER BY when strOrderBy has non-blank text; Nothing,
    ''' empty or whitespace gives the unsorted query. Any other text must pass CheckOrderByClause,
    ''' otherwise the call throws before a connection is opened.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String) As clsDtxDefaults
        Dim dtReturn As clsDtxDefaults

        Try
            ' The checked text is appended unchanged. For example, "DefaultKey DESC" gives "...
            ' FROM [xDefaults] ORDER BY DefaultKey DESC".
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderByClause(strOrderBy))

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        dtReturn = New clsDtxDefaults
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    Friend Shared Function GetDataTable(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxDefaults
        Dim dtReturn As clsDtxDefaults

        Try
            Dim strSQL As String
            Dim strFields As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each pmParam As SqlClient.SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                strFields.Add("[" & pmParam.ParameterName.Trim("@"c) & "] = " & pmParam.ParameterName)
            Next
            If strFields.Count > 0 Then strSQL &= " WHERE " & Join(strFields.ToArray(), " AND ")

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        dtReturn = New clsDtxDefaults
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxDefaults
        Dim dtReturn As clsDtxDefaults

        Try
            Dim strSQL As String
            Dim strFields As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each pmParam As SqlClient.SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                strFields.Add("[" & pmParam.ParameterName.Trim("@"c) & "] = " & pmParam.ParameterName)
            Next
            If strFields.Count > 0 Then strSQL &= " WHERE " & Join(strFields.ToArray(), " AND ")
            ' An ORDER BY that fails the check throws inside Try and is wrapped like any other
            ' error.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        dtReturn = New clsDtxDefaults
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns all rows matching the parameters, using LIKE for String values and = for other
    ''' values, as GetDataRowLike does. A string value of "%" matches every non-NULL value in its
    ''' column.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxDefaults
        Dim dtReturn As clsDtxDefaults

        Try
            Dim strSQL As String
            Dim strFields As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each pmParam As SqlClient.SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                If TypeOf pmParam.Value Is String Then
                    strFields.Add("[" & pmParam.ParameterName.Trim("@"c) & "] LIKE " & pmParam.ParameterName)
                Else
                    strFields.Add("[" & pmParam.ParameterName.Trim("@"c) & "] = " & pmParam.ParameterName)
                End If
            Next
            If strFields.Count > 0 Then strSQL &= " WHERE " & Join(strFields.ToArray(), " AND ")

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        dtReturn = New clsDtxDefaults
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Combines the LIKE filter of GetDataTableLike with the checked ORDER BY of GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDtxDefaults
        Dim dtReturn As clsDtxDefaults

        Try
            Dim strSQL As String
            Dim strFields As New List(Of String)

            strSQL = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"
            For Each pmParam As SqlClient.SqlParameter In aspParams
                If Not pmParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & pmParam.ParameterName)
                If TypeOf pmParam.Value Is String Then
                    strFields.Add("[" & pmParam.ParameterName.Trim("@"c) & "] LIKE " & pmParam.ParameterName)
                Else
                    strFields.Add("[" & pmParam.ParameterName.Trim("@"c) & "] = " & pmParam.ParameterName)
                End If
            Next
            If strFields.Count > 0 Then strSQL &= " WHERE " & Join(strFields.ToArray(), " AND ")
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & CheckOrderByClause(strOrderBy)

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    cmCommand.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        dtReturn = New clsDtxDefaults
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Returns a table holding the row with this DefaultID, or an empty table if there is none, for
    ''' callers that need a table rather than a single row.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal lngDefaultID As Long) As clsDtxDefaults
        Dim dtReturn As clsDtxDefaults

        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID"

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        dtReturn = New clsDtxDefaults
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

    ''' <summary>
    ''' Sorts only the rows sharing this DefaultID, so when the ID matches at most one row the ORDER
    ''' BY has no visible effect.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngDefaultID As Long) As clsDtxDefaults
        Dim dtReturn As clsDtxDefaults

        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults] WHERE [DefaultID] = @DefaultID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderByClause(strOrderBy))

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30

                    cmCommand.Parameters.AddWithValue("@DefaultID", lngDefaultID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        dtReturn = New clsDtxDefaults
                        daAdapter.Fill(dtReturn)
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataTable: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dtReturn
    End Function

#End Region

#Region " DataSet "

    ''' <summary>
    ''' Returns every row in a new typed DataSet that is left for the caller to dispose.
    ''' </summary>
    Friend Shared Function GetDataSet() As clsDsxDefaults
        Dim dsReturn As clsDsxDefaults

        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]"

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        dsReturn = New clsDsxDefaults
                        ' Naming the source table "xDefaults" makes Fill load the rows into the
                        ' DataSet table of that name, creating that table if the DataSet lacks it.
                        daAdapter.Fill(dsReturn, "xDefaults")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dsReturn
    End Function

    ''' <summary>
    ''' Sorted form of GetDataSet, with the same blank-or-checked ORDER BY handling as
    ''' GetDataTableSort.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxDefaults
        Dim dsReturn As clsDsxDefaults

        Try
            Dim strSQL As String = "SELECT [DefaultID], [DefaultKey], [DefaultValue] FROM [xDefaults]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderByClause(strOrderBy))

            Using cnConnection As New SqlClient.SqlConnection(g_strConnectionString)
                cnConnection.Open()
                Using cmCommand As New SqlClient.SqlCommand(strSQL, cnConnection)
                    cmCommand.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmCommand)
                        dsReturn = New clsDsxDefaults
                        daAdapter.Fill(dsReturn, "xDefaults")
                    End Using
                End Using
                cnConnection.Close()
            End Using
        Catch thread_abort As Threading.ThreadAbortException
            Throw
        Catch e As Exception
            Throw New ApplicationException("clsDbxDefaults.GetDataSet: Error retrieving data from table ""xDefaults"": " & e.Message, e)
        End Try

        Return dsReturn
    End Function

#End Region

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Returns its input unchanged or throws. Nothing is returned as Nothing without being matched,
    ''' and the callers never pass blank text because they test IsNullOrWhiteSpace first.
    ''' </summary>
    Private Shared Function CheckOrderByClause(ByVal strOrderBy As String) As String
        ' Only a comma-separated list of column names passes, each name optionally dotted or
        ' bracketed and optionally followed by COLLATE and ASC or DESC.
        ' "[DefaultKey] DESC, DefaultID" is accepted, while text with a quote, semicolon, hyphen,
        ' parenthesis or any other word after a column throws. Nothing skips the check and is
        ' returned as is.
        Dim strItem As String = "(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+COLLATE\s+\w+)?(?:\s+(?:ASC|DESC))?"
        ' The pattern is anchored with ^ and $, and its whole list is optional, so an empty or
        ' blank string matches. IgnoreCase lets "asc", "Desc" and "collate" pass. A bracketed name
        ' may hold word characters, spaces and dots, so "[Default Key]" passes, but "[a]b]" fails
        ' because "b]" cannot follow a closed bracket.
        If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:" & strItem & "(?:\s*,\s*" & strItem & ")*)?\s*$", RegexOptions.IgnoreCase) Then
            ' The rejected text goes into the message, and the calling method's catch wraps this
            ' exception with the table name.
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        Return strOrderBy
    End Function

#End Region

End Class
