' Reads and deletes rows of the qMessageType table through ADO.NET, and defines the typed
' in-memory table that holds its MessageTypeID and Name columns. Callers build criteria with the
' Param helpers. Each parameter's name, minus the leading '@', doubles as a column name. The SQL
' methods turn these parameters into WHERE clauses and bind them to the command. The Lookup
' methods turn their values into DataTable.Select filter text over a table that is already filled.
' Fill methods load into a DataSet table named qMessageType, and the Delete overloads either open
' their own connection from g_strConnectionString or use the caller's connection and transaction.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports System.Data.SqlTypes

Partial Friend NotInheritable Class clsDbqMessageType

    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, _
        ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try
            Dim alstrWhere As New List(Of String)
            Dim strSql As String = "SELECT [MessageTypeID], [Name] FROM [qMessageType]"

            ' The params are going to be used as criteria in the WHERE clause
            For Each spParam As SqlParameter In aspParams

                ' Column names are derived from parameter names, so a name without '@' is rejected
                ' before any SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' If the datatype is string, then assume that the caller wants to use sql wildcards with a LIKE keyword
                If TypeOf spParam.Value Is String Then
                    ' Only a String value selects LIKE. ParamName(Nothing) carries DBNull instead,
                    ' so it falls to the '=' branch. Trim strips '@' from both ends, turning
                    ' "@Name" into [Name].
                    alstrWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
                Else
                    alstrWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
                End If

            Next

            ' With no parameters the WHERE clause is omitted and every row is selected.
            If alstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            ' For Nothing or a blank strOrderBy ORDER BY is left out.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & strOrderBy

            ' The DataAdapter must be configured to use the same connection as the tier instance,
            ' otherwise if the primary key is selected for insert then there can be a conflict where
            ' one connection has a record locked.
            Using scmdSelectCmd As New SqlCommand(strSql, scConnection, stTransaction)
                scmdSelectCmd.CommandTimeout = 30
                ' The caller's own parameter objects are attached. A SqlParameter can belong to
                ' only one command's collection at a time, so each call needs parameter objects
                ' not already added to another command.
                scmdSelectCmd.Parameters.AddRange(aspParams)
                Using sdaAdapter As New SqlDataAdapter(scmdSelectCmd)
                    ' Fill opens the connection if it is closed and returns it to its prior state
                    ' afterwards. Rows go into the DataSet table named qMessageType, which is
                    ' created if absent.
                    sdaAdapter.Fill(dsDataSet, "qMessageType")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            ' Thread aborts are rethrown unchanged, so they are not converted into
            ' ApplicationException like other failures.
            Throw

        Catch exp As Exception

            ' Every other failure is wrapped with the table name, and the original exception is
            ' kept as InnerException.
            Throw New ApplicationException("clsDbqMessageType.Fill: Error retrieving data from table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Loads the row with the given MessageTypeID, if one exists, into dsDataSet. If the connection
    ''' has a pending local transaction, stTransaction must be that transaction, otherwise SqlClient
    ''' refuses to run the command.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intMessageTypeID As Integer)

        Try

            Dim strSql As String = "SELECT [MessageTypeID], [Name] FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"

            ' The DataAdapter must be configured to use the same connection as the tier instance,
            ' otherwise if the primary key is selected for insert then there can be a conflict where
            ' one connection has a record locked.
            Using scmdSelectCmd As New SqlCommand(strSql, scConnection, stTransaction)
                scmdSelectCmd.CommandTimeout = 30

                scmdSelectCmd.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

                ' Create the adapter and fill the table
                Using sdaAdapter As New SqlDataAdapter(scmdSelectCmd)
                    sdaAdapter.Fill(dsDataSet, "qMessageType")
                End Using
            End Using

        Catch exp As System.Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            Throw New ApplicationException("clsDbqMessageType.Fill: Error retrieving data from table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes by MessageTypeID on a private connection opened from g_strConnectionString. The
    ''' delete therefore commits on its own, outside any caller transaction. An ID that does not
    ''' exist affects zero rows without raising an error.
    ''' </summary>
    Friend Shared Sub Delete(ByVal intMessageTypeID As Integer)

        Try
            Dim strSql As String = "DELETE FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"

            Using scnTierData As New SqlConnection(g_strConnectionString)
                scnTierData.Open()

                Using scmdDeleteCmd As New SqlCommand(strSql, scnTierData)
                    scmdDeleteCmd.CommandTimeout = 30

                    scmdDeleteCmd.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

                    scmdDeleteCmd.ExecuteNonQuery()
                End Using
                scnTierData.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            Throw New ApplicationException("clsDbqMessageType.Delete: Error deleting data from table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes rows that match every parameter by equality, on its own connection. Unlike
    ''' FillLikeSort, String values are compared with '=' here, not LIKE. With no parameters the
    ''' statement has no WHERE clause and removes every row in the table.
    ''' </summary>
    Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim alstrWhere As New List(Of String)
            Dim strSql As String = "DELETE FROM [qMessageType]"

            ' The connection is opened before the parameter names are checked, so a bad name still
            ' costs a connection open before it throws.
            Using scnTierData As New SqlConnection(g_strConnectionString)
                scnTierData.Open()

                ' The params are going to be used as criteria in the WHERE clause
                For Each spParam As SqlParameter In aspParams

                    If Not spParam.ParameterName.StartsWith("@") Then
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                    End If


                    alstrWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

                Next

                If alstrWhere.Count > 0 Then
                    strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
                End If

                Using scmdDeleteCmd As New SqlCommand(strSql, scnTierData)
                    scmdDeleteCmd.CommandTimeout = 30
                    scmdDeleteCmd.Parameters.AddRange(aspParams)
                    scmdDeleteCmd.ExecuteNonQuery()
                End Using
                scnTierData.Close()
            End Using

        Catch exp As System.Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            Throw New ApplicationException("clsDbqMessageType.Delete: Error deleting data from table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open. No transaction is assigned, so
    ''' ExecuteNonQuery throws if that connection has a pending local transaction; the overload
    ''' taking stTransaction covers that case.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal intMessageTypeID As Integer)

        Try
            Dim strSql As String = "DELETE FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"

            Using scmdDeleteCmd As New SqlCommand(strSql, scConnection)
                scmdDeleteCmd.CommandTimeout = 30

                scmdDeleteCmd.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

                scmdDeleteCmd.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            Throw New ApplicationException("clsDbqMessageType.Delete: Error deleting data from table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Builds the same equality criteria as the parameter-only overload, but runs on the caller's
    ''' open connection without a transaction. An empty parameter list deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim alstrWhere As New List(Of String)
            Dim strSql As String = "DELETE FROM [qMessageType]"

            ' The params are going to be used as criteria in the WHERE clause
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If


                alstrWhere.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If alstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            Using scmdDeleteCmd As New SqlCommand(strSql, scConnection)
                scmdDeleteCmd.CommandTimeout = 30
                scmdDeleteCmd.Parameters.AddRange(aspParams)
                scmdDeleteCmd.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            Throw New ApplicationException("clsDbqMessageType.Delete: Error deleting data from table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Deletes by ID inside the caller's transaction, so the removal commits or rolls back together
    ''' with the rest of that transaction's work.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal intMessageTypeID As Integer)

        Try
            Dim strSql As String = "DELETE FROM [qMessageType] WHERE [MessageTypeID] = @MessageTypeID"

            Using scmdDeleteCmd As New SqlCommand(strSql, scConnection, stTransaction)
                scmdDeleteCmd.CommandTimeout = 30

                scmdDeleteCmd.Parameters.AddWithValue("@MessageTypeID", intMessageTypeID)

                scmdDeleteCmd.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            Throw New ApplicationException("clsDbqMessageType.Delete: Error deleting data from table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Transactional form of the criteria delete. Conditions are ANDed equality tests, and an empty
    ''' parameter list removes every row as part of stTransaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

        Try

            Dim alstrWhere As New List(Of String)
            Dim strSql As String = "DELETE FROM [qMessageType]"

            ' The params are going to be used as criteria in the WHERE clause
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If


                alstrWhere.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)

            Next

            If alstrWhere.Count > 0 Then
                strSql &= " WHERE " & Join(alstrWhere.ToArray, " AND ")
            End If

            Using scmdDeleteCmd As New SqlCommand(strSql, scConnection, stTransaction)
                scmdDeleteCmd.CommandTimeout = 30
                scmdDeleteCmd.Parameters.AddRange(aspParams)
                scmdDeleteCmd.ExecuteNonQuery()
            End Using

        Catch exp As System.Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            Throw New ApplicationException("clsDbqMessageType.Delete: Error deleting data from table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Sub

    ''' <summary>
    ''' Filters an in-memory table with DataTable.Select instead of querying the database. Each
    ''' parameter becomes filter-expression text according to the type of its value, and the method
    ''' returns the first matching row or Nothing. Example: ParamMessageTypeID(3) plus
    ''' ParamName("O'Neil") give "MessageTypeID = 3 AND Name = 'O''Neil'". With no parameters the
    ''' filter is empty, Select returns all rows, and the table's first row comes back.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtqMessageType, ByVal ParamArray aspParams() As SqlParameter) As clsDrqMessageType

        Dim astrWhere As New List(Of String)

        Try
            ' The params are going to be used as criteria in the WHERE clause
            For Each spParams As SqlParameter In aspParams

                If Not spParams.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParams.ParameterName)
                End If


                ' Strings have to be enclosed in single quotes, numbers can't be
                If TypeOf (spParams.Value) Is String Then
                    ' Substring(1) drops only the leading '@'. Embedded single quotes are doubled,
                    ' as the filter syntax requires inside a quoted string.
                    astrWhere.Add( _
                        spParams.ParameterName.Substring(1) & " = '" & DirectCast(spParams.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (spParams.Value) Is Boolean Then
                    ' Booleans are tested before IsNumeric because VB's IsNumeric reports True for
                    ' Boolean values. The concatenation yields True or False, which the filter
                    ' syntax accepts.
                    astrWhere.Add( _
                        spParams.ParameterName.Substring(1) & " = " & CBool(spParams.Value))
                ElseIf TypeOf (spParams.Value) Is DateTime Then
                    ' DateTime literals go between # signs. They are formatted with the invariant
                    ' culture's general pattern, so month and day order does not depend on the
                    ' current thread culture.
                    astrWhere.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            spParams.ParameterName.Substring(1) & " = #{0}#", spParams.Value))
                ElseIf IsNumeric(spParams.Value) Then
                    ' Reached only by non-String values, because strings that look numeric, such
                    ' as "12", were already quoted above. Invariant formatting keeps '.' as the
                    ' decimal separator, so 2.5 stays 2.5 rather than becoming 2,5.
                    astrWhere.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            spParams.ParameterName.Substring(1) & " = {0}", spParams.Value))
                ElseIf TypeOf (spParams.Value) Is System.Guid Then
                    ' Guid values are compared as quoted text.
                    astrWhere.Add( _
                        spParams.ParameterName.Substring(1) & " = '" & CType(spParams.Value.ToString, String) & "'")
                Else
                    ' Any other type is rejected here, including DBNull from ParamName(Nothing).
                    ' The error is then wrapped by the catch below.
                    Throw New ApplicationException("Cannot select by data type '" & spParams.Value.GetType.ToString & "' on field [" & spParams.ParameterName.Substring(1) & "]")

                End If

            Next

            ' Just use first row
            Dim adrRows As clsDrqMessageType() = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))
            If adrRows Is Nothing OrElse adrRows.Length = 0 Then
                Return Nothing
            Else
                ' Only the first match is returned; any further matches are ignored.
                Return adrRows(0)
            End If

        Catch exp As System.Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            Throw New ApplicationException("clsDbqMessageType.LookupDataRowFromTable: Error filtering data in table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' Builds the same filter as LookupDataRowFromTable, but copies every matching row into a new,
    ''' separate clsDtqMessageType and returns it. When nothing matches, the result is an empty
    ''' table rather than Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtqMessageType, ByVal ParamArray aspParams() As SqlParameter) As clsDbqMessageType.clsDtqMessageType

        Dim astrWhere As New List(Of String)

        Try
            Dim dtNewTable As New clsDbqMessageType.clsDtqMessageType
            ' The params are going to be used as criteria on identifying messages.
            For Each spParam As SqlParameter In aspParams

                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                If TypeOf (spParam.Value) Is String Then
                    astrWhere.Add( _
                        spParam.ParameterName.Substring(1) & " = '" & DirectCast(spParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf (spParam.Value) Is Boolean Then
                    astrWhere.Add( _
                        spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf (spParam.Value) Is DateTime Then
                    astrWhere.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                            spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    astrWhere.Add( _
                        String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                            spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf (spParam.Value) Is System.Guid Then
                    astrWhere.Add( _
                        spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")

                End If

            Next

            Dim adrRows As clsDrqMessageType() = dtTable.Select(String.Join(" AND ", astrWhere.ToArray))
            If Not adrRows Is Nothing Then
                For Each drRow As clsDrqMessageType In adrRows
                    ' ImportRow copies the values and row state into dtNewTable and leaves the
                    ' source table unchanged.
                    dtNewTable.ImportRow(drRow)
                Next
            End If
            Return dtNewTable

        Catch exp As System.Threading.ThreadAbortException

            Throw

        Catch exp As Exception

            Throw New ApplicationException("clsDbqMessageType.LookupDataTableFromTable: Error filtering data in table ""qMessageType"": " & _
                exp.Message, exp)

        End Try

    End Function

    ''' <summary>
    ''' An Int parameter whose name matches the MessageTypeID column, usable by both the SQL methods
    ''' and the Lookup methods.
    ''' </summary>
    Friend Shared Function ParamMessageTypeID(ByVal intMessageTypeID As Integer) As SqlParameter
        Return New SqlParameter With _
                {.ParameterName = "@MessageTypeID", .SqlDbType = SqlDbType.Int, .Value = intMessageTypeID}
    End Function

    Friend Shared Function ParamName(ByVal strName As String) As SqlParameter
        Dim spParam As SqlParameter = New SqlParameter
        spParam.ParameterName = "@Name"
        spParam.SqlDbType = SqlDbType.NVarChar

        ' Nothing becomes DBNull so the parameter can be sent to SQL Server. The Lookup methods
        ' reject DBNull, though.
        If strName Is Nothing Then
            spParam.Value = DBNull.Value
        Else
            spParam.Value = strName
        End If

        Return spParam
    End Function

    ''' <summary>
    ''' Builds a contains-match pattern for FillLikeSort. Brackets, % and _ are escaped as
    ''' one-character classes so they match literally, and the result is wrapped in %. Example:
    ''' "50%_off" becomes "%50[%][_]off%". '[' is replaced first; done later, it would re-escape the
    ''' brackets added for % and _.
    ''' </summary>
    Friend Shared Function LikeParamName(ByVal strName As String) As SqlParameter
        Return New SqlParameter With _
                {.ParameterName = "@Name", .SqlDbType = SqlDbType.NVarChar, .Value = "%" & strName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    Partial Friend Class clsDtqMessageType
        Inherits TypedTableBase(Of clsDrqMessageType)

        ''' <summary>
        ''' Cached column references. InitClass sets them for new tables, and InitVars rebinds them
        ''' after cloning or deserialization.
        ''' </summary>
        Private m_dcMessageTypeID As DataColumn
        Private m_dcName As DataColumn

        ''' <summary>
        ''' BeginInit and EndInit bracket InitClass, so the schema is built as one initialization
        ''' step.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "qMessageType"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub
        ''' <summary>
        ''' Copies table-level settings from another table. CaseSensitive, Locale and Namespace are
        ''' taken only when they differ from the source's DataSet, so table.DataSet must not be
        ''' Nothing. Columns are not copied here.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub

        ''' <summary>
        ''' The base constructor restores the columns from serialized data, then InitVars rebinds
        ''' the cached column fields by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)

            MyBase.new(info, context)

            InitVars()
        End Sub

        Public ReadOnly Property MessageTypeIDColumn() As DataColumn
            Get
                Return m_dcMessageTypeID
            End Get
        End Property

        Public ReadOnly Property NameColumn() As DataColumn
            Get
                Return m_dcName
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The cast holds because NewRowFromBuilder makes every row a clsDrqMessageType. An index
        ''' out of range throws from Rows.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrqMessageType
            Get
                Return CType(Rows(index), clsDrqMessageType)
            End Get
        End Property

        Public Event qMessageTypeRowChanging As qMessageTypeRowChangeEventHandler
        Public Event qMessageTypeRowChanged As qMessageTypeRowChangeEventHandler
        Public Event qMessageTypeRowDeleting As qMessageTypeRowChangeEventHandler
        Public Event qMessageTypeRowDeleted As qMessageTypeRowChangeEventHandler

        Public Sub AddqMessageTypeRow(ByVal row As clsDrqMessageType)
            Rows.Add(row)
        End Sub

        ''' <summary>
        ''' ItemArray order must match the column order created in InitClass: MessageTypeID first,
        ''' then Name. MessageTypeID cannot be null.
        ''' </summary>
        Public Function AddqMessageTypeRow(ByVal MessageTypeID As Integer, ByVal Name As String) As clsDrqMessageType
            Dim rowqMessageTypeRow As clsDrqMessageType = CType(NewRow, clsDrqMessageType)
            Dim columnValuesArray() As Object = New Object() {MessageTypeID, Name}
            rowqMessageTypeRow.ItemArray = columnValuesArray
            Rows.Add(rowqMessageTypeRow)
            Return rowqMessageTypeRow
        End Function

        ''' <summary>
        ''' Base Clone creates the copy through CreateInstance and copies the schema, but the copy's
        ''' cached column fields start empty, so InitVars reads them again by name.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtqMessageType = CType(MyBase.Clone, clsDtqMessageType)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets DataTable's Clone and Copy produce this typed table rather than a plain DataTable.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqMessageType
        End Function

        Friend Sub InitVars()
            ' Looks the columns up by the FieldName constants; a column missing from the table
            ' leaves its field Nothing.
            m_dcMessageTypeID = Me.Columns(FieldNameMessageTypeID)
            m_dcName = Me.Columns(FieldNameName)
        End Sub

        Private Sub InitClass()
            ' MessageTypeID rejects DBNull and Name accepts it. No primary key is declared here.
            m_dcMessageTypeID = New DataColumn(FieldNameMessageTypeID, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
            m_dcMessageTypeID.AllowDBNull = False
            Columns.Add(m_dcMessageTypeID)
            m_dcName = New DataColumn(FieldNameName, GetType(System.String), Nothing, System.Data.MappingType.Element)
            m_dcName.AllowDBNull = True
            Columns.Add(m_dcName)
        End Sub

        Public Function NewqMessageTypeRow() As clsDrqMessageType
            Return CType(Me.NewRow, clsDrqMessageType)
        End Function

        ''' <summary>
        ''' Every row created by NewRow passes through here, which is what makes this class's casts
        ''' to clsDrqMessageType valid.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrqMessageType(builder)
        End Function

        ''' <summary>
        ''' Reports the typed row class to DataTable, so row arrays it creates, such as the Select
        ''' results the Lookup methods assign to clsDrqMessageType(), use that element type.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrqMessageType)
        End Function
    End Class
End Class
