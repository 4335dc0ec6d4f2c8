' Builds and runs SELECT statements over the two columns of qItemType and returns the results as a
' typed dataset, a typed table, or the first typed row. Filters come either from an Int64
' ItemTypeID or from SqlParameter lists. Each parameter name, minus its '@', is used as the column
' name, and conditions are joined with AND. Optional ORDER BY text passes through CheckedOrderBy
' before it is appended. The dataset methods open and dispose their own connection from
' mdlDeclarations.g_strConnectionString, while the row and table methods run on a connection the
' caller supplies. Every failure except ThreadAbortException is rethrown as an
' ApplicationException that wraps the original.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.DataTableExtensions
Imports System.Text.RegularExpressions

'''<summary>
'''This auto-generated class provides the Business Logic layer to Data Access Layer code for database table qItemType
'''</summary>
Partial Friend NotInheritable Class clsDbqItemType
#Region "Constructors"
    ' **** Do not modify this code area. ****

#End Region

#Region "Private Methods"
    ' **** Do not modify this code area. Use the class extensions instead. ****

    Private Shared Function CheckedOrderBy(ByVal strOrderBy As String) As String
        ' One sort item is an identifier, optionally bracketed and optionally qualified by one
        ' more identifier, with an optional ASC or DESC, e.g. "[qItemType].[ItemTypeName] DESC" or
        ' "ItemTypeID".
        Const strItem As String = "\[?\w+\]?(\.\[?\w+\]?)?(\s+(ASC|DESC))?"
        ' The whole string must be one or more sort items separated by commas, with only
        ' whitespace around them, and case is ignored. For example "ItemTypeName asc, ItemTypeID"
        ' passes, while "ItemTypeName; SELECT 1" fails at the semicolon. Nothing and "" both throw
        ' because at least one item is required.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, "^\s*" & strItem & "(\s*,\s*" & strItem & ")*\s*$", RegexOptions.IgnoreCase) Then
            Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
        End If
        ' The text is returned exactly as passed, so whatever spacing and casing the caller used
        ' goes into the SQL unchanged.
        Return strOrderBy
    End Function

#End Region

#Region "Friend Methods"
    ' **** Do not modify this code area. Use the class extensions instead. ****

#End Region

#Region "Public Methods"
    ' This code area is used to contain public methods that can be
    ' executed without creating an instance of the data object.

#End Region

#Region "Retrieve"
    '**** Do not create methods in this code area. Create then in the appropriate class extension below. ****

    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType
        ' An exception thrown anywhere in the Try, including the parameter-name and ORDER BY
        ' checks, reaches the generic Catch below and is rewrapped with the method prefix.
        Try
            ' Collects one "[column] = @name" condition per parameter, and these are later joined
            ' with AND.
            Dim liParamList As New List(Of String)
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            ' The column name comes from each parameter's name, so a caller filters on a column by
            ' naming the parameter after it, e.g. "@ItemTypeName".
            For Each spParam In aspParams
                ' The name must be '@' followed by word characters only. This also means the Trim
                ' below can only remove the leading '@', and the bracketed column name cannot
                ' contain ']'.
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' For "@ItemTypeID" this adds "[ItemTypeID] = @ItemTypeID", which leaves the value
                ' itself to be bound as a parameter rather than written into the SQL.
                liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            ' With no parameters there is no WHERE clause and every row of qItemType is returned.
            If liParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If
            ' ORDER BY must follow the WHERE clause, so it is appended only after all conditions
            ' have been added.
            strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            ' Each call opens its own connection, and the Using blocks dispose it when the method
            ' returns or throws.
            Using cn As New SqlConnection(mdlDeclarations.g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    ' Timeout in seconds for the query to run.
                    cm.CommandTimeout = 30
                    ' The caller's SqlParameter objects are attached to this command so their
                    ' values bind to the placeholders written above, and their names must match
                    ' those placeholders exactly.
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDsqItemType()

                        ' Fills the table named "qItemType" inside the typed dataset, so callers
                        ' read the rows through that table name.
                        da.Fill(ds, "qItemType")

                        ' Returning from inside the Using blocks still disposes the adapter,
                        ' command and connection first, so the caller gets a disconnected dataset.
                        Return ds
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            ' Wraps the failure with the table name and the original message, and keeps the
            ' original exception as InnerException.
            Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Same as the parameter-filtered dataset query without sorting, except that String values are
    ''' matched with LIKE instead of equality.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType
        Try
            Dim liParamList As New List(Of String)
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each spParam In aspParams
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' A String value produces "[col] LIKE @name", so a value such as "Box%" matches
                ' names starting with "Box", and % or _ in the value act as wildcards. Values of
                ' any other type, such as Int64 IDs, keep "=".
                If TypeOf spParam.Value Is String Then
                    liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(mdlDeclarations.g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDsqItemType()

                        da.Fill(ds, "qItemType")

                        Return ds
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE-or-equality filtering of GetDataSetLike with a checked ORDER BY, and
    ''' returns a new typed dataset from its own connection.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType
        Try
            Dim liParamList As New List(Of String)
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each spParam In aspParams
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If
            ' An ORDER BY that fails validation throws before any connection is opened.
            strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cn As New SqlConnection(mdlDeclarations.g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDsqItemType()

                        da.Fill(ds, "qItemType")

                        Return ds
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the rows whose ItemTypeID equals the given value into a new typed dataset. The result
    ''' is empty rather than Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal lngItemTypeID As Int64) As clsDsqItemType
        Try
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID"

            Using cn As New SqlConnection(mdlDeclarations.g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    ' AddWithValue infers the SQL type from the Int64 argument.
                    cm.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDsqItemType()

                        da.Fill(ds, "qItemType")

                        Return ds
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' ID filter plus checked sorting, all built into one statement before the connection is
    ''' opened.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngItemTypeID As Int64) As clsDsqItemType
        Try
            ' CheckedOrderBy runs while the SQL string is built, so invalid sort text throws
            ' before any database work.
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cn As New SqlConnection(mdlDeclarations.g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDsqItemType()

                        da.Fill(ds, "qItemType")

                        Return ds
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataSet: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function


    ''' <summary>
    ''' Runs the same ID query as GetDataSet(Int64), and its error messages carry the GetRecord
    ''' prefix instead.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal lngItemTypeID As Int64) As clsDsqItemType
        Try
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID"

            Using cn As New SqlConnection(mdlDeclarations.g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDsqItemType()

                        da.Fill(ds, "qItemType")

                        Return ds
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetRecord: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality-only parameter filtering into a new typed dataset. With no parameters it returns
    ''' every row, not just one.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType
        Try
            Dim liParamList As New List(Of String)
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each spParam In aspParams
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(mdlDeclarations.g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDsqItemType()

                        da.Fill(ds, "qItemType")

                        Return ds
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetRecord: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' String-valued parameters are matched with LIKE and all others with equality, and every
    ''' matching row is returned in the dataset.
    ''' </summary>
    Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsqItemType
        Try
            Dim liParamList As New List(Of String)
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each spParam In aspParams
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If

            Using cn As New SqlConnection(mdlDeclarations.g_strConnectionString)
                cn.Open()
                Using cm As New SqlCommand(strSQL, cn)
                    cm.CommandTimeout = 30
                    cm.Parameters.AddRange(aspParams)
                    Using da As New SqlDataAdapter(cm)
                        Dim ds As New clsDsqItemType()

                        da.Fill(ds, "qItemType")

                        Return ds
                    End Using
                End Using
                cn.Close()
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetRecord: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "DataRow"
    '**** Do not create methods in this code area. Create them in the class extension above. ****

    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbqItemType.clsDrqItemType
        ' Stays Nothing unless the query returns at least one row, so callers must check for
        ' Nothing.
        Dim drResult As clsDbqItemType.clsDrqItemType = Nothing
        Try

            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            ' Runs on the caller's connection, which this method neither opens nor disposes.
            ' SqlDataAdapter.Fill opens a closed connection for the fill and closes it again, and
            ' it leaves an already open one open.
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30

                Using da As New SqlDataAdapter(cm)
                    ' A typed table is used so that the rows Fill creates are clsDrqItemType,
                    ' which the DirectCast below depends on.
                    Using dt As New clsDbqItemType.clsDtqItemType()
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            ' With no WHERE or ORDER BY, the row returned is simply whichever row
                            ' the server sends first.
                            drResult = DirectCast(dt.Rows(0), clsDbqItemType.clsDrqItemType)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Builds the same equality WHERE clause as the dataset versions on the caller's connection,
    ''' and returns only the first matching row or Nothing.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection,
        ByVal ParamArray aspParams() As SqlParameter) As clsDbqItemType.clsDrqItemType
        Dim drResult As clsDbqItemType.clsDrqItemType = Nothing
        Try
            Dim liParamList As New List(Of String)
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each spParam In aspParams
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                ' The parameters stay attached to this command until the command is disposed at
                ' the end of the Using block.
                cm.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDbqItemType.clsDtqItemType()
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drResult = DirectCast(dt.Rows(0), clsDbqItemType.clsDrqItemType)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' First row matching the LIKE-or-equality filter, or Nothing. Because LIKE patterns can match
    ''' many rows, which row comes back depends on the server's order.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection,
        ByVal ParamArray aspParams() As SqlParameter) As clsDbqItemType.clsDrqItemType
        Dim drResult As clsDbqItemType.clsDrqItemType = Nothing
        Try
            Dim liParamList As New List(Of String)
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each spParam In aspParams
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values become LIKE conditions, e.g. "@ItemTypeName" with "A%" gives
                ' "[ItemTypeName] LIKE @ItemTypeName".
                If TypeOf spParam.Value Is String Then
                    liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If
            Next
            If liParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If
            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)

                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDbqItemType.clsDtqItemType()
                        da.Fill(dt)
                        If dt.Rows.Count > 0 Then
                            drResult = DirectCast(dt.Rows(0), clsDbqItemType.clsDrqItemType)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function

    ''' <summary>
    ''' Looks up one row by ItemTypeID on the caller's connection, and returns Nothing when the ID
    ''' is not found.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngItemTypeID As Int64) As clsDbqItemType.clsDrqItemType
        Dim drResult As clsDbqItemType.clsDrqItemType = Nothing
        Try
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] WHERE [ItemTypeID] = @ItemTypeID"

            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddWithValue("@ItemTypeID", lngItemTypeID)
                Using da As New SqlDataAdapter(cm)
                    Using dt As New clsDbqItemType.clsDtqItemType()
                        da.Fill(dt)
                        ' The row is taken from a table that is disposed when this Using block
                        ' ends.
                        If dt.Rows.Count > 0 Then
                            drResult = DirectCast(dt.Rows(0), clsDbqItemType.clsDrqItemType)
                        End If
                    End Using
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataRow: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
        Return drResult
    End Function
#End Region

#Region "DataTable"
    '**** Do not create methods in this code area. Create them in the class extension above. ****

#Region "DataTable Retrieve"
    ''' <summary>
    ''' Returns every row of qItemType in a new typed table that the caller is responsible for. The
    ''' connection is the caller's and is only borrowed for Fill.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbqItemType.clsDtqItemType
        Try
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"

            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                Using da As New SqlDataAdapter(cm)
                    ' Not inside a Using, because the table is handed back to the caller and must
                    ' not be disposed here.
                    Dim dt As New clsDbqItemType.clsDtqItemType()
                    da.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Whole table sorted by the validated ORDER BY text, e.g. "ItemTypeName DESC". Any text that
    ''' fails the check throws, and that error is wrapped below.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDbqItemType.clsDtqItemType
        Try
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType] ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                Using da As New SqlDataAdapter(cm)
                    Dim dt As New clsDbqItemType.clsDtqItemType()
                    da.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Equality filter built from the parameter names on the caller's connection. No parameters
    ''' means the whole table is returned.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbqItemType.clsDtqItemType
        Try
            Dim liParamList As New List(Of String)
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each spParam In aspParams
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If

            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    Dim dt As New clsDbqItemType.clsDtqItemType()
                    da.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter) As clsDbqItemType.clsDtqItemType
        Try
            Dim liParamList As New List(Of String)
            Dim strSQL = "SELECT [ItemTypeID], [ItemTypeName] FROM [qItemType]"
            For Each spParam In aspParams
                If Not Regex.IsMatch(spParam.ParameterName, "^@\w+$") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                liParamList.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
            Next
            If liParamList.Count > 0 Then
                strSQL &= " WHERE " & Join(liParamList.ToArray, " AND ")
            End If
            ' The WHERE clause is complete by this point, so ORDER BY is appended last as SQL
            ' requires.
            strSQL &= " ORDER BY " & CheckedOrderBy(strOrderBy)

            Using cm As New SqlCommand(strSQL, scConnection)
                cm.CommandTimeout = 30
                cm.Parameters.AddRange(aspParams)
                Using da As New SqlDataAdapter(cm)
                    Dim dt As New clsDbqItemType.clsDtqItemType()
                    ' Fill adds the typed rows to the new table, which is then returned as is to
                    ' the caller.
                    da.Fill(dt)
                    Return dt
                End Using
            End Using
        Catch exThread As System.Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqItemType.GetDataTable: Error retrieving data from table ""qItemType"": " & ex.Message, ex)
        End Try
    End Function

#End Region
#End Region

End Class
