' Defines a typed in-memory table with a Long ID column and a String description column, its typed
' row, and its row-event arguments. It also provides shared helpers that build SqlParameter
' objects and a lookup that filters an existing table by them. The lookup turns each parameter
' into a DataTable.Select clause, using the name without its "@" as the column. Matching rows are
' imported into a fresh table of the same shape, and the source table is left unchanged.
Option Strict On
Option Explicit On

Imports System.Data
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxAttachmentType

    ''' <summary>
    ''' Filters dtTable in memory, not on a server, and returns a new table holding copies of the
    ''' matching rows. All criteria are joined with AND. For example, ParamAttachmentTypeID(5) and
    ''' ParamAttachmentTypeDescription("O'Brien") give "AttachmentTypeID = 5 AND
    ''' AttachmentTypeDescription = 'O''Brien'". With no parameters the expression is empty and
    ''' Select returns every row.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxAttachmentType, ByVal ParamArray aspParams() As SqlParameter) As clsDtxAttachmentType

        Dim lstParts As New List(Of String)
        Dim xParam As SqlParameter
        Dim arxTable() As clsDrxAttachmentType
        Dim xRow As clsDrxAttachmentType
        Dim dtTemp As clsDtxAttachmentType

        Try
            ' The new table gets the same two columns from its constructor, so ImportRow can copy
            ' values across by column.
            dtTemp = New clsDtxAttachmentType

            'Convert parameter list to a list of criteria after checking them
            For Each xParam In aspParams
                ' The "@" is checked first because Substring(1) below strips that character to get
                ' the column name.
                If xParam.ParameterName.StartsWith("@") = False Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & xParam.ParameterName)
                End If
                ' The branches are tried in order and the first match picks the literal form.
                ' Doubled single quotes keep a quote inside the value from ending the string
                ' literal.
                If TypeOf xParam.Value Is String Then
                    lstParts.Add(xParam.ParameterName.Substring(1) & " = '" & CType(xParam.Value, String).Replace("'", "''") & "'")
                ElseIf TypeOf xParam.Value Is Boolean Then
                    ' Boolean values are written as the quoted text 'True' or 'False'.
                    lstParts.Add(xParam.ParameterName.Substring(1) & " = '" & CType(xParam.Value, Boolean).ToString & "'")
                ElseIf TypeOf xParam.Value Is Date Then
                    ' Dates go between # signs in invariant-culture format, so the expression
                    ' parses the same whatever the current culture is.
                    lstParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, xParam.ParameterName.Substring(1) & " = #{0}#", xParam.Value))
                ElseIf IsNumeric(xParam.Value) Then
                    ' Numbers use the invariant number format so the decimal separator is always a
                    ' period.
                    lstParts.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, xParam.ParameterName.Substring(1) & " = {0}", xParam.Value))
                ElseIf TypeOf xParam.Value Is Guid Then
                    ' A Guid is written as its quoted string form.
                    lstParts.Add(xParam.ParameterName.Substring(1) & " = '" & xParam.Value.ToString & "'")
                Else
                    ' Any other value type, including DBNull, is rejected here. A Nothing value
                    ' also lands here, and calling GetType on it raises an exception, which the
                    ' outer handler wraps.
                    Throw New ApplicationException("Cannot select by data type '" & xParam.Value.GetType().ToString & "' on field [" & xParam.ParameterName.Substring(1) & "]")
                End If
            Next

            'Filter rows
            arxTable = CType(dtTable.Select(String.Join(" AND ", lstParts.ToArray)), clsDrxAttachmentType())

            'Add rows
            If arxTable IsNot Nothing Then
                ' ImportRow copies each row's values and row state into dtTemp, so the returned
                ' rows are separate objects from those in dtTable.
                For Each xRow In arxTable
                    dtTemp.ImportRow(xRow)
                Next
            End If

            Return dtTemp
        Catch exThread As System.Threading.ThreadAbortException
            ' A thread abort is rethrown as it is, so it is not wrapped like the other errors.
            Throw
        Catch ex As Exception
            ' All other failures, including a bad filter expression from Select, are wrapped with
            ' the table name, and the original exception is kept as the inner exception.
            Throw New ApplicationException("clsDbxAttachmentType.LookupDataTableFromTable: Error filtering data in table ""xAttachmentType"": " & ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' The name must match the ID column so that LookupDataTableFromTable can build its clause from
    ''' it.
    ''' </summary>
    Friend Shared Function ParamAttachmentTypeID(ByVal lngAttachmentTypeID As Int64) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@AttachmentTypeID", .SqlDbType = System.Data.SqlDbType.BigInt, .Value = lngAttachmentTypeID}
    End Function

    ''' <summary>
    ''' The VarChar type only matters when the parameter is sent to SQL Server; the in-memory lookup
    ''' uses only the name and value.
    ''' </summary>
    Friend Shared Function ParamAttachmentTypeDescription(ByVal strAttachmentTypeDescription As String) As SqlParameter
        Return New SqlParameter With {.ParameterName = "@AttachmentTypeDescription", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = strAttachmentTypeDescription}
    End Function

    Friend Shared Function LikeParamAttachmentTypeDescription(ByVal strAttachmentTypeDescription As String) As SqlParameter
        ' Wraps the text in % for a partial match and escapes its own [, % and _ as [[], [%] and [_]
        ' so they are matched literally, e.g. "50%" becomes "%50[%]%".
        Return New SqlParameter With {.ParameterName = "@AttachmentTypeDescription", .SqlDbType = System.Data.SqlDbType.VarChar, .Value = "%" & strAttachmentTypeDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Friend Class clsDtxAttachmentType
        Inherits Global.System.Data.TypedTableBase(Of clsDrxAttachmentType)

        ''' <summary>
        ''' Holds a reference to the ID column in Columns. InitClass sets it when the column is
        ''' created, and InitVars sets it again by name on a clone or a deserialized table.
        ''' </summary>
        Private m_dcAttachmentTypeID As Global.System.Data.DataColumn

        Private m_dcAttachmentTypeDescription As Global.System.Data.DataColumn

        ''' <summary>
        ''' BeginInit and EndInit wrap column creation so the table is set up as one initialization
        ''' step.
        ''' </summary>
        Public Sub New()
            MyBase.New
            Me.TableName = "xAttachmentType"
            Me.BeginInit
            Me.InitClass
            Me.EndInit
        End Sub

        ''' <summary>
        ''' Copies table-level settings from another table, taking case sensitivity, locale and
        ''' namespace only where they differ from that table's DataSet. It reads table.DataSet, so
        ''' the source table must belong to a DataSet.
        ''' </summary>
        Friend Sub New(ByVal table As Global.System.Data.DataTable)
            MyBase.New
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
        ''' The base constructor restores the columns from the serialized data, and InitVars then
        ''' points the column fields at them.
        ''' </summary>
        Protected Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property AttachmentTypeIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcAttachmentTypeID
            End Get
        End Property

        Public ReadOnly Property AttachmentTypeDescriptionColumn() As Global.System.Data.DataColumn
            Get
                Return Me.m_dcAttachmentTypeDescription
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Casts the stored row to the typed row. This works because NewRowFromBuilder creates
        ''' every row of this table as that type.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxAttachmentType
            Get
                Return CType(Me.Rows(index), clsDrxAttachmentType)
            End Get
        End Property

        Public Event xAttachmentTypeRowChanging As xAttachmentTypeRowChangeEventHandler

        Public Event xAttachmentTypeRowChanged As xAttachmentTypeRowChangeEventHandler

        Public Event xAttachmentTypeRowDeleting As xAttachmentTypeRowChangeEventHandler

        Public Event xAttachmentTypeRowDeleted As xAttachmentTypeRowChangeEventHandler

        Public Overloads Sub AddxAttachmentTypeRow(ByVal row As clsDrxAttachmentType)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        ''' The values are assigned in column order, ID first and description second. Both columns
        ''' reject nulls, so the add fails if either value is missing.
        ''' </summary>
        Public Overloads Function AddxAttachmentTypeRow(ByVal AttachmentTypeID As Long, ByVal AttachmentTypeDescription As String) As clsDrxAttachmentType
            Dim rowxAttachmentTypeRow As clsDrxAttachmentType = CType(Me.NewRow, clsDrxAttachmentType)
            Dim columnValuesArray() As Object = New Object() {AttachmentTypeID, AttachmentTypeDescription}
            rowxAttachmentTypeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowxAttachmentTypeRow)
            Return rowxAttachmentTypeRow
        End Function

        ''' <summary>
        ''' The base Clone builds the copy through CreateInstance and copies the columns. InitVars
        ''' is needed so the clone's column fields point at its own columns, not at those of the
        ''' source table.
        ''' </summary>
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As clsDtxAttachmentType = CType(MyBase.Clone, clsDtxAttachmentType)
            cln.InitVars
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New clsDtxAttachmentType
        End Function

        Friend Sub InitVars()
            Me.m_dcAttachmentTypeID = MyBase.Columns(clsDbxAttachmentType.FieldNameAttachmentTypeID)
            Me.m_dcAttachmentTypeDescription = MyBase.Columns(clsDbxAttachmentType.FieldNameAttachmentTypeDescription)
        End Sub

        Private Sub InitClass()
            ' Both columns are created with AllowDBNull false, so a committed row always has both
            ' values and the typed getters can cast without a DBNull check.
            Me.m_dcAttachmentTypeID = New Global.System.Data.DataColumn(clsDbxAttachmentType.FieldNameAttachmentTypeID, GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcAttachmentTypeID.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcAttachmentTypeID)
            Me.m_dcAttachmentTypeDescription = New Global.System.Data.DataColumn(clsDbxAttachmentType.FieldNameAttachmentTypeDescription, GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.m_dcAttachmentTypeDescription.AllowDBNull = false
            MyBase.Columns.Add(Me.m_dcAttachmentTypeDescription)
        End Sub

        Public Function NewxAttachmentTypeRow() As clsDrxAttachmentType
            Return CType(Me.NewRow, clsDrxAttachmentType)
        End Function

        ''' <summary>
        ''' NewRow goes through this builder, so every row of this table is a typed row.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New clsDrxAttachmentType(builder)
        End Function

        ''' <summary>
        ''' The table uses this type for row arrays, which is what lets the Select result be cast to
        ''' a typed row array in LookupDataTableFromTable.
        ''' </summary>
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(clsDrxAttachmentType)
        End Function

        ''' <summary>
        ''' Each of the four row-event overrides runs the base handler first and then raises the
        ''' typed event with the row cast to the typed row.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent xAttachmentTypeRowChanged(Me, New clsDtxAttachmentTypeRowChangeEventArgs(CType(e.Row, clsDrxAttachmentType), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent xAttachmentTypeRowChanging(Me, New clsDtxAttachmentTypeRowChangeEventArgs(CType(e.Row, clsDrxAttachmentType), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent xAttachmentTypeRowDeleted(Me, New clsDtxAttachmentTypeRowChangeEventArgs(CType(e.Row, clsDrxAttachmentType), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent xAttachmentTypeRowDeleting(Me, New clsDtxAttachmentTypeRowChangeEventArgs(CType(e.Row, clsDrxAttachmentType), e.Action))
        End Sub

        Public Sub RemovexAttachmentTypeRow(ByVal row As clsDrxAttachmentType)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub xAttachmentTypeRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDbxAttachmentType.clsDtxAttachmentTypeRowChangeEventArgs)

    End Class

    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Friend Class clsDrxAttachmentType
        Inherits Global.System.Data.DataRow

        ''' <summary>
        ''' Stores the owning table at construction so the property accessors can reach its column
        ''' objects without a lookup by name.
        ''' </summary>
        Private m_dtxAttachmentType As clsDtxAttachmentType

        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtxAttachmentType = CType(Me.Table, clsDtxAttachmentType)
        End Sub

        Public Property AttachmentTypeID() As Long
            Get
                ' The value is read from the row's current version by column object, and CType
                ' converts it to Long.
                Return CType(Me(Me.m_dtxAttachmentType.AttachmentTypeIDColumn), Long)
            End Get
            Set(ByVal value As Long)
                Me(Me.m_dtxAttachmentType.AttachmentTypeIDColumn) = value
            End Set
        End Property

        Public Property AttachmentTypeDescription() As String
            Get
                Return CType(Me(Me.m_dtxAttachmentType.AttachmentTypeDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                ' Writing through the indexer raises the table's RowChanging and RowChanged
                ' events, so the typed events fire as well.
                Me(Me.m_dtxAttachmentType.AttachmentTypeDescriptionColumn) = value
            End Set
        End Property

    End Class

    '''<summary>
    '''Row event argument class
    '''</summary>
    Friend Class clsDtxAttachmentTypeRowChangeEventArgs
        Inherits Global.System.EventArgs

        Private eventRow As clsDrxAttachmentType

        Private eventAction As Global.System.Data.DataRowAction

        ''' <summary>
        ''' Holds the row and action exactly as they were passed in from the DataTable event that
        ''' triggered it.
        ''' </summary>
        Public Sub New(ByVal row As clsDrxAttachmentType, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxAttachmentType
            Get
                Return Me.eventRow
            End Get
        End Property

        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
