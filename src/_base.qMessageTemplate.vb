' Provides data access for the qMessageTemplate table: shared methods run parameterized DELETE
' statements and a joined SELECT against SQL Server, filter an in-memory typed table, and build
' SqlParameter objects whose names double as column names. The Param factories feed Delete and the
' Lookup methods, which turn each parameter name without its '@' into a column reference, so a
' parameter's name must match a column. The Delete methods run on a connection the caller
' supplies, optionally inside a transaction, and never open or close it, while GetMessageTemplates
' opens its own. The nested clsDtqMessageTemplate is a typed DataTable of four non-null columns
' whose rows are clsDrqMessageTemplate. Its cached column fields must be rebound through InitVars
' whenever columns are created outside InitClass. Failures are rethrown as ApplicationException
' naming the method and table, except thread aborts, which pass through unchanged.
Option Explicit On
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports System.Threading

Partial Friend NotInheritable Class clsDbqMessageTemplate

#Region "Delete Methods"

    Friend Shared Sub Delete(scConnection As SqlConnection, ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String = "DELETE FROM [qMessageTemplate]"
            Dim lst As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                ' Only names starting with '@' can be turned into a column name below, so any
                ' other name stops the delete before SQL is built.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                ' Trim strips '@' from both ends of the name, so "@Name" yields "[Name] = @Name".
                ' Only names enter the SQL text; the values travel as parameters.
                lst.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' With no parameters, no WHERE clause is added, so the statement removes every row in
            ' the table.
            If (lst.Count > 0) Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")

            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection)
                cmd.CommandTimeout = 30
                ' The caller's parameter objects are attached to this command. A SqlParameter can
                ' sit in only one command's collection, so build fresh ones for each call.
                cmd.Parameters.AddRange(aspParams)
                cmd.ExecuteNonQuery()
            End Using
        Catch thrdaborted As Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort is not wrapped into the ApplicationException
            ' below.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Delete: Error deleting data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Transaction accepting Delete Methods"

    ''' <summary>
    ''' Deletes the rows whose MessageTemplateID equals the given value, as part of the caller's
    ''' transaction.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, intMessageTemplateID As Integer)
        Try
            Dim strSQL As String = "DELETE FROM [qMessageTemplate] WHERE [MessageTemplateID] = @MessageTemplateID"
            ' The transaction must be passed when the connection has a pending local transaction,
            ' because SqlClient rejects commands that are not enlisted in it.
            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddWithValue("@MessageTemplateID", intMessageTemplateID)
                cmd.ExecuteNonQuery()
            End Using
        Catch thrdaborted As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Delete: Error deleting data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same AND-joined WHERE clause as the connection-only overload, but runs it inside
    ''' stTransaction. With no parameters, it still deletes every row.
    ''' </summary>
    Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter)
        Try
            Dim strSQL As String = "DELETE FROM [qMessageTemplate]"
            Dim lst As New List(Of String)

            For Each spParam As SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                lst.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            If (lst.Count > 0) Then strSQL &= " WHERE " & Join(lst.ToArray, " AND ")

            Using cmd As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                cmd.CommandTimeout = 30
                cmd.Parameters.AddRange(aspParams)
                cmd.ExecuteNonQuery()
            End Using
        Catch thrdaborted As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.Delete: Error deleting data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Sub

#End Region

#Region "Lookup Methods"

    ''' <summary>
    ''' Returns the first row of dtTable that matches every parameter, or Nothing. DataTable filters
    ''' cannot bind SqlParameters, so each value is written into the filter text as a literal. With
    ''' no parameters the filter is empty, Select returns all rows, and the first row is returned.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(dtTable As clsDtqMessageTemplate, ParamArray aspParams() As SqlParameter) As clsDrqMessageTemplate
        Dim lst As New List(Of String)

        Try
            ' Strings are tested before IsNumeric so a value such as "123" stays quoted text
            ' instead of becoming a number literal.
            For Each sptSearchParam In aspParams
                If Not sptSearchParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sptSearchParam.ParameterName)
                ElseIf TypeOf sptSearchParam.Value Is String Then
                    ' Single quotes are doubled to keep the literal closed: a value of O'Brien for
                    ' @Name gives Name = 'O''Brien'.
                    lst.Add(sptSearchParam.ParameterName.Substring(1) & " = '" & CType(sptSearchParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf sptSearchParam.Value Is Boolean Then
                    ' Boolean.ToString yields True or False, which the filter syntax accepts as
                    ' boolean literals.
                    lst.Add(sptSearchParam.ParameterName.Substring(1) & " = " & CType(sptSearchParam.Value, Boolean).ToString)
                ElseIf TypeOf sptSearchParam.Value Is DateTime Then
                    ' Dates are wrapped in # and formatted with the invariant culture, so the
                    ' filter text does not depend on the thread's current culture.
                    lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sptSearchParam.ParameterName.Substring(1) & " = #{0}#", sptSearchParam.Value))
                ElseIf IsNumeric(sptSearchParam.Value) Then
                    ' The invariant number format keeps '.' as the decimal separator: 2.5 for
                    ' @MessageTypeID gives MessageTypeID = 2.5 in every culture.
                    lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, sptSearchParam.ParameterName.Substring(1) & " = {0}", sptSearchParam.Value))
                ElseIf TypeOf sptSearchParam.Value Is Guid Then
                    ' A Guid is compared through its string form in single quotes.
                    lst.Add(sptSearchParam.ParameterName.Substring(1) & " = '" & sptSearchParam.Value.ToString() & "'")
                Else
                    ' Any other value type cannot be written as a filter literal, so the lookup
                    ' fails and names the type and field.
                    Throw New ApplicationException("Cannot select by data type '" & sptSearchParam.Value.GetType.ToString & "' on field [" & sptSearchParam.ParameterName.Substring(1) & "]")
                End If
            Next sptSearchParam

            ' Clauses are joined with AND, so a row must satisfy all of them.
            Dim aResults() As clsDrqMessageTemplate = dtTable.Select(String.Join(" AND ", lst.ToArray))

            If (aResults Is Nothing) OrElse (aResults.Length = 0) Then
                Return Nothing
            Else
                Return aResults(0)
            End If
        Catch thrdaborted As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.LookupDataRowFromTable: Error filtering data in table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function

    ''' <summary>
    ''' Applies the same filter translation as LookupDataRowFromTable, but copies every matching row
    ''' into a new table instead of returning only the first.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(dtTable As clsDtqMessageTemplate, ParamArray aspParams() As SqlParameter) As clsDtqMessageTemplate
        Dim lst As New List(Of String)

        Try
            ' Created with the parameterless constructor, so it already has the four columns that
            ' ImportRow needs.
            Dim dtReturn As New clsDtqMessageTemplate()

            For Each sptSearchParam In aspParams
                If Not sptSearchParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sptSearchParam.ParameterName)
                ElseIf TypeOf sptSearchParam.Value Is String Then
                    lst.Add(sptSearchParam.ParameterName.Substring(1) & " = '" & CType(sptSearchParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf sptSearchParam.Value Is Boolean Then
                    lst.Add(sptSearchParam.ParameterName.Substring(1) & " = " & CType(sptSearchParam.Value, Boolean).ToString)
                ElseIf TypeOf sptSearchParam.Value Is DateTime Then
                    lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, sptSearchParam.ParameterName.Substring(1) & " = #{0}#", sptSearchParam.Value))
                ElseIf IsNumeric(sptSearchParam.Value) Then
                    lst.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, sptSearchParam.ParameterName.Substring(1) & " = {0}", sptSearchParam.Value))
                ElseIf TypeOf sptSearchParam.Value Is Guid Then
                    lst.Add(sptSearchParam.ParameterName.Substring(1) & " = '" & sptSearchParam.Value.ToString() & "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" & sptSearchParam.Value.GetType.ToString & "' on field [" & sptSearchParam.ParameterName.Substring(1) & "]")
                End If
            Next sptSearchParam

            Dim aResults() As clsDrqMessageTemplate = dtTable.Select(String.Join(" AND ", lst.ToArray))

            If (Not aResults Is Nothing) Then
                For Each drSourceRow As clsDrqMessageTemplate In aResults
                    ' ImportRow copies the values and row state into dtReturn. The rows in dtTable
                    ' are left where they are.
                    dtReturn.ImportRow(drSourceRow)
                Next drSourceRow
            End If

            ' If nothing matches, the result is an empty table, not Nothing.
            Return dtReturn

        Catch thrdaborted As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqMessageTemplate.LookupDataTableFromTable: Error filtering data in table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Parameter Methods"


    ''' <summary>
    ''' Each factory names its parameter after the column it targets, which is what Delete and the
    ''' Lookup methods rely on to build column references.
    ''' </summary>
    Friend Shared Function ParamMessageTemplateID(intMessageTemplateID As Integer) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@MessageTemplateID",
            .SqlDbType = SqlDbType.Int,
            .Value = intMessageTemplateID}
    End Function
    Friend Shared Function ParamName(strName As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@Name",
            .SqlDbType = SqlDbType.NVarChar,
            .Value = strName}
    End Function

    ''' <summary>
    ''' Produces a contains-pattern for LIKE. '[' is escaped first, so the brackets added for '%'
    ''' and '_' are not escaped again. For example, 50%_off becomes %50[%][_]off%.
    ''' </summary>
    Friend Shared Function LikeParamName(strName As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@Name",
            .SqlDbType = SqlDbType.NVarChar,
            .Value = "%" & strName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    ''' <summary>
    ''' The SqlDbType is set explicitly (VarChar here, NVarChar for Name), so the type is not
    ''' inferred from the .NET string.
    ''' </summary>
    Friend Shared Function ParamMessage(strMessage As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@Message",
            .SqlDbType = SqlDbType.VarChar,
            .Value = strMessage}
    End Function

    Friend Shared Function LikeParamMessage(strMessage As String) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@Message",
            .SqlDbType = SqlDbType.VarChar,
            .Value = "%" & strMessage.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    Friend Shared Function ParamMessageTypeID(intMessageTypeID As Integer) As SqlParameter
        Return New SqlParameter() With {
            .ParameterName = "@MessageTypeID",
            .SqlDbType = SqlDbType.Int,
            .Value = intMessageTypeID}
    End Function


#End Region

#Region "Data Retrieval Methods"

    ''' <summary>
    ''' Returns templates joined to their type name in a DataSet table named "qMessageTemplate",
    ''' ordered by type name. A type of zero or less means no type filter, and an empty name means
    ''' no name filter.
    ''' </summary>
    Friend Shared Function GetMessageTemplates(intTemplateType As Integer, strTemplateName As String) As DataSet
        Try
            Dim strSQL As String = "SELECT qMessageTemplate.[MessageTemplateID], qMessageTemplate.[Name], qMessageTemplate.[Message], qMessageType.[Name] AS [Template Type] "
            strSQL &= " FROM [qMessageTemplate]"
            strSQL &= " INNER JOIN [qMessageType] ON qMessageTemplate.[MessageTypeID] = qMessageType.[MessageTypeID]"
            ' 1=1 lets each optional filter be appended with a leading AND, whichever of them are
            ' present.
            strSQL &= " WHERE 1=1"
            If intTemplateType > 0 Then
                strSQL &= " AND qMessageTemplate.[MessageTypeID]=@MessageTypeID"
            End If

            ' An empty name skips the filter. A name of Nothing fails here at Length and is
            ' reported as an ApplicationException.
            If strTemplateName.Length > 0 Then
                strSQL &= " AND qMessageTemplate.[Name] LIKE @Name"
            End If

            ' Sorts by the joined type name, so templates of the same type appear together.
            strSQL &= " ORDER BY qMessageType.[Name]"
            Using conDatabase As New SqlClient.SqlConnection(g_strConnectionString)
                conDatabase.Open()

                Using cmd As New SqlClient.SqlCommand(strSQL, conDatabase)
                    cmd.CommandTimeout = 30

                    ' Parameters are added under the same conditions that added their
                    ' placeholders, so every placeholder in the SQL has a value.
                    If intTemplateType > 0 Then
                        cmd.Parameters.Add(New SqlParameter("@MessageTypeID", intTemplateType))
                    End If
                    If strTemplateName.Length > 0 Then
                        ' Uses the same LIKE escaping as LikeParamName, so the text matches
                        ' anywhere in Name.
                        cmd.Parameters.Add(New SqlParameter("@Name", "%" & strTemplateName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"))
                    End If
                    Using dta As New SqlDataAdapter(cmd)
                        ' Assigning to the function name sets the return value. The DataSet
                        ' receives columns MessageTemplateID, Name, Message and "Template Type".
                        GetMessageTemplates = New DataSet()
                        dta.Fill(GetMessageTemplates, "qMessageTemplate")
                    End Using
                End Using

                ' The connection is closed explicitly; the Using block also disposes it if an
                ' exception occurs earlier.
                conDatabase.Close()
            End Using
        Catch ex As Exception
            ' This method has no separate ThreadAbortException clause, so every failure, including
            ' a thread abort, is caught here.
            Throw New ApplicationException("clsDbqMessageTemplate.GetMessageTemplates: Error retrieving data from table ""qMessageTemplate"": " & ex.Message, ex)
        End Try
    End Function

#End Region


End Class

Partial Class clsDbqMessageTemplate

#Region "Class clsDtqMessageTemplate: Typed Datatable for table ""qMessageTemplate"""

    Partial Friend Class clsDtqMessageTemplate
        Inherits TypedTableBase(Of clsDrqMessageTemplate)

#Region "Class Variables"

        ''' <summary>
        ''' These cached references to the table's columns are set by InitClass for new tables and
        ''' by InitVars when the columns already exist.
        ''' </summary>
        Private m_dcMessageTemplateID As DataColumn
        Private m_dcName As DataColumn
        Private m_dcMessage As DataColumn
        Private m_dcMessageTypeID As DataColumn

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Creates the four columns. BeginInit and EndInit bracket InitClass, so the table finishes
        ''' its setup once all columns are added.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "qMessageTemplate"
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table-level settings and creates no columns. The table must belong to a
        ''' DataSet, since its DataSet's properties are read without a check.
        ''' </summary>
        Friend Sub New(table As DataTable)
            MyBase.New()
            Me.TableName = table.TableName
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by their string names rather than by reference.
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
        ''' The base constructor restores the serialized columns, and InitVars then points the
        ''' cached fields at them.
        ''' </summary>
        Protected Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            InitVars()
        End Sub

#End Region

#Region "Column Accessors"

        ''' <summary>
        ''' Returns the cached column, which is Nothing until InitClass or InitVars has run on this
        ''' instance.
        ''' </summary>
        Public ReadOnly Property MessageTemplateIDColumn() As DataColumn
            Get
                Return m_dcMessageTemplateID
            End Get
        End Property

        Public ReadOnly Property NameColumn() As DataColumn
            Get
                Return m_dcName
            End Get
        End Property

        Public ReadOnly Property MessageColumn() As DataColumn
            Get
                Return m_dcMessage
            End Get
        End Property

        Public ReadOnly Property MessageTypeIDColumn() As DataColumn
            Get
                Return m_dcMessageTypeID
            End Get
        End Property

#End Region

#Region "Get Row/Count Methods"

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the underlying row to the typed row. An index outside the range throws from the
        ''' Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(index As Integer) As clsDrqMessageTemplate
            Get
                Return CType(Me.Rows(index), clsDrqMessageTemplate)
            End Get
        End Property

#End Region

#Region "Event Handlers"

        ''' <summary>
        ''' These typed events are raised by the OnRow overrides below with the row already cast to
        ''' clsDrqMessageTemplate.
        ''' </summary>
        Public Event qMessageTemplateRowChanging As qMessageTemplateRowChangeEventHandler

        Public Event qMessageTemplateRowChanged As qMessageTemplateRowChangeEventHandler

        Public Event qMessageTemplateRowDeleting As qMessageTemplateRowChangeEventHandler

        Public Event qMessageTemplateRowDeleted As qMessageTemplateRowChangeEventHandler

#End Region

#Region "Row Methods"

        Public Overloads Sub AddqMessageTemplateRow(row As clsDrqMessageTemplate)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The array order must match the column order created in InitClass: ID, Name, Message,
        ''' type ID. Because every column disallows null, passing Nothing for Name or Message makes
        ''' Rows.Add throw.
        ''' </summary>
        Public Overloads Function AddqMessageTemplateRow(MessageTemplateID As Integer, Name As String, Message As String, MessageTypeID As Integer) As clsDrqMessageTemplate
            Dim row As clsDrqMessageTemplate = CType(Me.NewRow, clsDrqMessageTemplate)
            Dim columnValuesArray() As Object = New Object() {MessageTemplateID, Name, Message, MessageTypeID}
            row.ItemArray = columnValuesArray
            Me.Rows.Add(row)
            Return row
        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance and copies the columns. InitVars
        ''' then repoints the cached fields, which would otherwise still refer to this table's
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim dtClone As clsDtqMessageTemplate = CType(MyBase.Clone, clsDtqMessageTemplate)
            dtClone.InitVars()
            Return dtClone
        End Function

        ''' <summary>
        ''' Returning the typed class lets the base class's copying operations produce
        ''' clsDtqMessageTemplate instances.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqMessageTemplate()
        End Function

        ''' <summary>
        ''' Looks up existing columns by field name. A missing column leaves its field as Nothing.
        ''' </summary>
        Friend Sub InitVars()
            m_dcMessageTemplateID = MyBase.Columns(FieldNameMessageTemplateID)
            m_dcName = MyBase.Columns(FieldNameName)
            m_dcMessage = MyBase.Columns(FieldNameMessage)
            m_dcMessageTypeID = MyBase.Columns(FieldNameMessageTypeID)
        End Sub

        Private Sub InitClass()
            m_dcMessageTemplateID = New DataColumn(FieldNameMessageTemplateID, GetType(Integer), CStr(Nothing), MappingType.Element)
            ' All four columns reject DBNull, so a row cannot be added until every value is set.
            m_dcMessageTemplateID.AllowDBNull = False
            MyBase.Columns.Add(m_dcMessageTemplateID)

            m_dcName = New DataColumn(FieldNameName, GetType(String), CStr(Nothing), MappingType.Element)
            m_dcName.AllowDBNull = False
            MyBase.Columns.Add(m_dcName)

            m_dcMessage = New DataColumn(FieldNameMessage, GetType(String), CStr(Nothing), MappingType.Element)
            m_dcMessage.AllowDBNull = False
            MyBase.Columns.Add(m_dcMessage)

            m_dcMessageTypeID = New DataColumn(FieldNameMessageTypeID, GetType(Integer), CStr(Nothing), MappingType.Element)
            m_dcMessageTypeID.AllowDBNull = False
            MyBase.Columns.Add(m_dcMessageTypeID)

        End Sub

        Public Function NewqMessageTemplateRow() As clsDrqMessageTemplate
            Return CType(Me.NewRow, clsDrqMessageTemplate)
        End Function

        ''' <summary>
        ''' This override makes NewRow produce clsDrqMessageTemplate, which lets the casts in Item,
        ''' NewqMessageTemplateRow and the event overrides succeed.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New clsDrqMessageTemplate(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrqMessageTemplate)
        End Function

        ''' <summary>
        ''' The base handler runs first, then the typed event is raised only if it has handlers.
        ''' qMessageTemplateRowChangedEvent is the backing field Visual Basic generates for the
        ''' event.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If Not (qMessageTemplateRowChangedEvent Is Nothing) Then
                RaiseEvent qMessageTemplateRowChanged(Me, New clsDtqMessageTemplateRowChangeEventArgs(CType(e.Row, clsDrqMessageTemplate), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the change is applied, with the same typed arguments as the Changed event.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If Not (qMessageTemplateRowChangingEvent Is Nothing) Then
                RaiseEvent qMessageTemplateRowChanging(Me, New clsDtqMessageTemplateRowChangeEventArgs(CType(e.Row, clsDrqMessageTemplate), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised after the row has been marked deleted, with the row cast to the typed row.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If Not (qMessageTemplateRowDeletedEvent Is Nothing) Then
                RaiseEvent qMessageTemplateRowDeleted(Me, New clsDtqMessageTemplateRowChangeEventArgs(CType(e.Row, clsDrqMessageTemplate), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Raised before the row is marked deleted.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If Not (qMessageTemplateRowDeletingEvent Is Nothing) Then
                RaiseEvent qMessageTemplateRowDeleting(Me, New clsDtqMessageTemplateRowChangeEventArgs(CType(e.Row, clsDrqMessageTemplate), e.Action))
            End If
        End Sub

        ''' <summary>
        ''' Rows.Remove detaches the row from the table outright rather than marking it deleted.
        ''' </summary>
        Public Sub RemoveqMessageTemplateRow(row As clsDrqMessageTemplate)
            Me.Rows.Remove(row)
        End Sub

#End Region

    End Class

#End Region

End Class
