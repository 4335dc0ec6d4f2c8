' Provides data access for the xErrorLogging table. A shared Delete runs a parameterised SQL
' DELETE, the lookups filter an in-memory typed table, and small factories build the SqlParameter
' objects that both of them take. Each parameter name doubles as a column name, so Delete and the
' lookups build every condition by dropping the leading '@' from names such as "@LogId". The
' nested typed DataTable defines four non-null columns and caches them in fields, and the typed
' DataRow reads its values through those fields on its owning table. Row changes are re-raised as
' typed events that carry the typed row.
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports System.Runtime.Serialization
Imports System.Globalization


Partial Friend NotInheritable Class clsDbxErrorLogging

    '****************************************************************************
    '               Public Shared Methods
    '****************************************************************************
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
        ' ThreadAbortException is rethrown unchanged so an abort keeps propagating. Every other
        ' failure, including the missing '@' check below, is wrapped with the table name and keeps
        ' the original as the inner exception.
        Try
            ' Make sure all fields are part of the where condition
            Dim aWhere As New List(Of String)

            ' With no parameters no WHERE clause is appended, so the statement removes every row
            ' in the table.
            Dim strDelete As String = "DELETE FROM [xErrorLogging]"
            For Each spParam As SqlParameter In aspParams
                ' The name must start with '@' because it becomes both the SQL placeholder and,
                ' once trimmed, the column name.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If

                ' For example, ParamLogId(5) yields "[LogId] = @LogId". Trim removes '@' from both
                ' ends of the name, and the value itself stays in the parameter rather than in the
                ' SQL text.
                aWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next

            If aWhere.Count > 0 Then
                ' Two parameters, such as LogId and LogUser, give "WHERE [LogId] = @LogId AND
                ' [LogUser] = @LogUser". The conditions are only ever combined with AND.
                strDelete &= " WHERE " & Join(aWhere.ToArray(), " AND ")
            End If

            ' The caller owns the connection and the transaction and must have opened the
            ' connection. This method only creates and disposes the command.
            Using scCommand As New SqlClient.SqlCommand(strDelete, scConnection, stTransaction)
                scCommand.CommandTimeout = 30

                ' The same parameter objects that produced the WHERE text are attached here, so
                ' every placeholder has a matching value.
                scCommand.Parameters.AddRange(aspParams)

                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.Delete: Error deleting data from table ""xErrorLogging"": " & ex.Message, ex)
        End Try
    End Sub

    '****************************************************************************
    '               Public Shared Lookup Methods
    '****************************************************************************
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxErrorLogging, ByVal ParamArray aspParams() As SqlParameter) As clsDrxErrorLogging
        ' This builds a DataTable.Select filter expression, not SQL, so values are written into
        ' the text as literals instead of being bound.
        Dim aWhere As New List(Of String)

        Try
            For Each spParam As SqlParameter In aspParams
                ' The order of the tests matters. Strings are matched first, so a numeric-looking
                ' string such as "42" is still quoted as text.
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    ' Embedded quotes are doubled. A LogDescription of "can't open" becomes
                    ' "LogDescription = 'can''t open'".
                    aWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' Concatenating a Boolean produces "True" or "False", which the filter
                    ' expression accepts as a literal.
                    aWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is Date Then
                    ' Dates go between '#' delimiters and are formatted with the invariant
                    ' culture, so the filter does not depend on the current locale.
                    aWhere.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' Numbers are formatted with the invariant culture so the decimal separator is
                    ' always '.'. ParamLogId(42) yields "LogId = 42".
                    aWhere.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    aWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    ' Types not handled above are rejected. A Nothing value also lands here, and
                    ' its GetType call fails inside the Try, so the outer Catch wraps that
                    ' failure.
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next


            ' With no parameters the joined filter is empty and Select returns every row. The cast
            ' to the typed array works because Select builds its result from the row type that
            ' GetRowType reports.
            Dim drData() As clsDrxErrorLogging = DirectCast(dtTable.Select(String.Join(" AND ", aWhere.ToArray())), clsDrxErrorLogging())
            If drData Is Nothing OrElse drData.Length = 0 Then
                Return Nothing
            Else
                ' Only the first match is returned. Any further rows that satisfy the filter are
                ' ignored.
                Return drData(0)
            End If
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.LookupDataRowFromTable: Error filtering data in table ""xErrorLogging"": " & ex.Message, ex)
        End Try
    End Function
    ''' <summary>
    ''' Builds the same filter as LookupDataRowFromTable, but collects every match into a new table
    ''' instead of returning just one row.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxErrorLogging, ByVal ParamArray aspParams() As SqlParameter) As clsDtxErrorLogging
        Dim aWhere As New List(Of String)

        Try
            ' A fresh table is created here, so with no matches the caller gets an empty table
            ' rather than Nothing.
            Dim dtData As New clsDtxErrorLogging

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ElseIf TypeOf spParam.Value Is String Then
                    aWhere.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    aWhere.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
                ElseIf TypeOf spParam.Value Is Date Then
                    aWhere.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    aWhere.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is Guid Then
                    aWhere.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & spParam.Value.GetType().ToString() & "' on field [" & spParam.ParameterName.Substring(1) & "]")
                End If
            Next

            Dim drData() As clsDrxErrorLogging = DirectCast(dtTable.Select(String.Join(" AND ", aWhere.ToArray())), clsDrxErrorLogging())
            If drData IsNot Nothing Then
                For Each drRow As clsDrxErrorLogging In drData
                    ' ImportRow copies each row's values into dtData, so the result holds its own
                    ' rows separate from dtTable.
                    dtData.ImportRow(drRow)
                Next
            End If
            Return dtData
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxErrorLogging.LookupDataTableFromTable: Error filtering data in table ""xErrorLogging"": " & ex.Message, ex)
        End Try
    End Function

    '****************************************************************************
    '               Public Shared Wrapper/Helper Methods
    '****************************************************************************
    Friend Shared Function ParamLogId(ByVal lngLogId As Long) As SqlParameter
        ' Each factory sets the name that Delete and the lookups turn into a column name, so the
        ' names must keep matching the column names.
        Return New SqlParameter() With {.ParameterName = "@LogId", .SqlDbType = SqlDbType.BigInt, .Value = lngLogId}
    End Function
    Friend Shared Function ParamLogDescription(ByVal strLogDescription As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@LogDescription", .SqlDbType = SqlDbType.VarChar, .Value = strLogDescription}
    End Function
    Friend Shared Function LikeParamLogDescription(ByVal strLogDescription As String) As SqlParameter
        ' Brackets are escaped first so the brackets added for '%' and '_' are not escaped again.
        ' "50%_a[" becomes "%50[%][_]a[[]%", which matches the text literally anywhere inside a
        ' SQL Server LIKE pattern. The parameter name is the same one ParamLogDescription uses.
        Return New SqlParameter() With {.ParameterName = "@LogDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strLogDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function
    Friend Shared Function ParamLogDate(ByVal dtLogDate As Date) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@LogDate", .SqlDbType = SqlDbType.DateTime, .Value = dtLogDate}
    End Function
    Friend Shared Function ParamLogUser(ByVal strLogUser As String) As SqlParameter
        Return New SqlParameter() With {.ParameterName = "@LogUser", .SqlDbType = SqlDbType.VarChar, .Value = strLogUser}
    End Function
    Friend Shared Function LikeParamLogUser(ByVal strLogUser As String) As SqlParameter
        ' Uses the same escape order and wrapping as LikeParamLogDescription, applied to the user
        ' column.
        Return New SqlParameter() With {.ParameterName = "@LogUser", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strLogUser.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    '****************************************************************************
    '               xErrorLogging DataTable
    '****************************************************************************
    Friend Class clsDtxErrorLogging
        Inherits TypedTableBase(Of clsDrxErrorLogging)

        ''' <summary>
        ''' These fields cache the column objects. InitClass sets them when it creates the columns,
        ''' and InitVars resets them by name after deserialization or cloning.
        ''' </summary>
        Private m_dcLogId As DataColumn
        Private m_dcLogDescription As DataColumn
        Private m_dcLogDate As DataColumn
        Private m_dcLogUser As DataColumn

        ' Constructors
        Public Sub New()
            ' BeginInit and EndInit bracket the schema setup so the table treats the column
            ' additions as initialization.
            Me.TableName = "xErrorLogging"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table, but only those that differ from its
        ''' DataSet's settings. Unlike the parameterless constructor it adds no columns and leaves
        ''' the column fields unset.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
            Me.TableName = table.TableName
            If table.CaseSensitive <> table.DataSet.CaseSensitive Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
                Me.Locale = table.Locale
            End If
            If table.Namespace <> table.DataSet.Namespace Then
                Me.Namespace = table.Namespace
            End If
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity
        End Sub
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            ' The base constructor restores the columns from the serialized data, so only the
            ' cached fields need binding here.
            MyBase.New(info, context)
            InitVars()
        End Sub

        ' Public read-only columns
        Public ReadOnly Property LogIdColumn() As DataColumn
            Get
                Return m_dcLogId
            End Get
        End Property
        Public ReadOnly Property LogDescriptionColumn() As DataColumn
            Get
                Return m_dcLogDescription
            End Get
        End Property
        Public ReadOnly Property LogDateColumn() As DataColumn
            Get
                Return m_dcLogDate
            End Get
        End Property
        Public ReadOnly Property LogUserColumn() As DataColumn
            Get
                Return m_dcLogUser
            End Get
        End Property

        ' Typed accessor to help in "for each" style looping
        Public ReadOnly Property Count() As Integer
            Get
                ' Returns Rows.Count, and together with the Item property it allows indexed loops
                ' over typed rows.
                Return Rows.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrxErrorLogging
            Get
                ' The cast holds because NewRowFromBuilder creates every row in this table as a
                ' clsDrxErrorLogging.
                Return DirectCast(Rows(index), clsDrxErrorLogging)
            End Get
        End Property

        ' Typed events
        Public Event xErrorLoggingRowChanging As xErrorLoggingRowChangeEventHandler
        Public Event xErrorLoggingRowChanged As xErrorLoggingRowChangeEventHandler
        Public Event xErrorLoggingRowDeleting As xErrorLoggingRowChangeEventHandler
        Public Event xErrorLoggingRowDeleted As xErrorLoggingRowChangeEventHandler

        ' Typed row collection manipulators
        Public Sub AddxErrorLoggingRow(ByVal row As clsDrxErrorLogging)
            Rows.Add(row)
        End Sub
        Public Function AddxErrorLoggingRow(ByVal LogId As Long, ByVal LogDescription As String, ByVal LogDate As DateTime, ByVal LogUser As String) As clsDrxErrorLogging
            Dim oData As clsDrxErrorLogging = DirectCast(Me.NewRow(), clsDrxErrorLogging)
            ' The item array order must follow the column order added in InitClass: LogId,
            ' LogDescription, LogDate, LogUser.
            Dim aoData(3) As Object
            aoData(0) = LogId
            aoData(1) = LogDescription
            aoData(2) = LogDate
            aoData(3) = LogUser
            oData.ItemArray = aoData
            ' Adding the row triggers the change events and the non-null checks. A Nothing
            ' description or user makes the add fail.
            Rows.Add(oData)
            Return oData
        End Function
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtxErrorLogging = DirectCast(MyBase.Clone(), clsDtxErrorLogging)
            ' The cloned table has its own Columns collection, so the fields are rebound by name
            ' to point at the clone's columns rather than this table's.
            cln.InitVars()
            Return cln
        End Function
        Protected Overrides Function CreateInstance() As DataTable
            ' Base methods such as Clone call this to obtain an instance of the typed class rather
            ' than a plain DataTable.
            Return New clsDtxErrorLogging()
        End Function

        ' Initialization Methods
        Friend Sub InitVars()
            ' Looks the columns up by name, so the FieldName constants must match the names used
            ' when the schema was built.
            m_dcLogId = Columns.Item(FieldNameLogId)
            m_dcLogDescription = Columns.Item(FieldNameLogDescription)
            m_dcLogDate = Columns.Item(FieldNameLogDate)
            m_dcLogUser = Columns.Item(FieldNameLogUser)
        End Sub
        Private Sub InitClass()
            ' All four columns reject DBNull, which lets the typed row getters convert values
            ' without null checks.
            m_dcLogId = New DataColumn(FieldNameLogId, GetType(Long), Nothing, MappingType.Element)
            m_dcLogId.AllowDBNull = False
            Columns.Add(m_dcLogId)
            m_dcLogDescription = New DataColumn(FieldNameLogDescription, GetType(String), Nothing, MappingType.Element)
            m_dcLogDescription.AllowDBNull = False
            Columns.Add(m_dcLogDescription)
            m_dcLogDate = New DataColumn(FieldNameLogDate, GetType(Date), Nothing, MappingType.Element)
            m_dcLogDate.AllowDBNull = False
            Columns.Add(m_dcLogDate)
            m_dcLogUser = New DataColumn(FieldNameLogUser, GetType(String), Nothing, MappingType.Element)
            m_dcLogUser.AllowDBNull = False
            Columns.Add(m_dcLogUser)
        End Sub
        Public Function NewxErrorLoggingRow() As clsDrxErrorLogging
            Return DirectCast(Me.NewRow(), clsDrxErrorLogging)
        End Function
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Every row created by NewRow goes through here, which is what makes the typed casts
            ' elsewhere hold.
            Return New clsDrxErrorLogging(builder)
        End Function
        Protected Overrides Function GetRowType() As System.Type
            ' Select and similar calls use this type to build their result arrays.
            Return GetType(clsDrxErrorLogging)
        End Function
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The base event is raised first, and the typed event fires only when a handler is
            ' attached, since the hidden backing field is Nothing otherwise.
            If (Not (xErrorLoggingRowChangedEvent) Is Nothing) Then
                RaiseEvent xErrorLoggingRowChanged(Me, New clsDtxErrorLoggingRowChangeEventArgs(DirectCast(e.Row, clsDrxErrorLogging), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            ' Changing handlers run before the change is committed, so a handler that throws stops
            ' the change.
            If (Not (xErrorLoggingRowChangingEvent) Is Nothing) Then
                RaiseEvent xErrorLoggingRowChanging(Me, New clsDtxErrorLoggingRowChangeEventArgs(DirectCast(e.Row, clsDrxErrorLogging), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (xErrorLoggingRowDeletedEvent) Is Nothing) Then
                RaiseEvent xErrorLoggingRowDeleted(Me, New clsDtxErrorLoggingRowChangeEventArgs(DirectCast(e.Row, clsDrxErrorLogging), e.Action))
            End If
        End Sub
        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            ' Deleting handlers receive the row before it is marked deleted.
            If (Not (xErrorLoggingRowDeletingEvent) Is Nothing) Then
                RaiseEvent xErrorLoggingRowDeleting(Me, New clsDtxErrorLoggingRowChangeEventArgs(DirectCast(e.Row, clsDrxErrorLogging), e.Action))
            End If
        End Sub

        Public Sub RemovexErrorLoggingRow(ByVal row As clsDrxErrorLogging)
            Rows.Remove(row)
        End Sub
        Public Delegate Sub xErrorLoggingRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxErrorLoggingRowChangeEventArgs)

    End Class

    '****************************************************************************
    '               xErrorLogging DataRow
    '****************************************************************************
    Friend Class clsDrxErrorLogging
        Inherits DataRow

        Private m_dtxErrorLogging As clsDtxErrorLogging

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' The owning table is cached once so each property can reach its column object without
            ' casting again.
            m_dtxErrorLogging = DirectCast(Me.Table, clsDtxErrorLogging)
        End Sub

        Public Property LogId() As Long
            Get
                ' The getter converts the stored value directly. Reading a deleted row or a
                ' detached row with no current value throws instead of returning a default.
                Return CLng(Me(m_dtxErrorLogging.LogIdColumn))
            End Get
            Set(ByVal value As Long)
                Me(m_dtxErrorLogging.LogIdColumn) = value
            End Set
        End Property
        Public Property LogDescription() As String
            Get
                Return CStr(Me(m_dtxErrorLogging.LogDescriptionColumn))
            End Get
            Set(ByVal value As String)
                ' Setting Nothing breaks the column's non-null rule and throws.
                Me(m_dtxErrorLogging.LogDescriptionColumn) = value
            End Set
        End Property
        Public Property LogDate() As Date
            Get
                Return CDate(Me(m_dtxErrorLogging.LogDateColumn))
            End Get
            Set(ByVal value As Date)
                Me(m_dtxErrorLogging.LogDateColumn) = value
            End Set
        End Property
        Public Property LogUser() As String
            Get
                Return CStr(Me(m_dtxErrorLogging.LogUserColumn))
            End Get
            Set(ByVal value As String)
                Me(m_dtxErrorLogging.LogUserColumn) = value
            End Set
        End Property
    End Class

    '****************************************************************************
    '               xErrorLogging RowChangeEvent Class
    '****************************************************************************
    Friend Class clsDtxErrorLoggingRowChangeEventArgs
        Inherits System.EventArgs
        ''' <summary>
        ''' Holds the row and action given by the table's override, unchanged, for handlers of the
        ''' typed events.
        ''' </summary>
        Private eventRow As clsDrxErrorLogging
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrxErrorLogging, ByVal action As DataRowAction)
            MyBase.New()
            eventRow = row
            eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxErrorLogging
            Get
                Return eventRow
            End Get
        End Property
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return eventAction
            End Get
        End Property
    End Class
End Class
