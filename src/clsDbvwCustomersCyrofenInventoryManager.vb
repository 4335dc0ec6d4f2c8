' Reads rows of one SQL Server view into a typed DataTable, whose row class exposes each column as
' a string property and whose events pass handlers rows of that type. Each query method starts
' from a fixed column list and adds one WHERE condition per SqlParameter, taking the column name
' from the parameter name. It appends an ORDER BY only after CheckedOrderBy accepts it, then lets
' a SqlDataAdapter fill either a typed table or the typed DataSet
' clsDsvwCustomersCyrofenInventoryManager. The Param functions build parameters named the way that
' WHERE builder expects. The two Lookup functions instead filter a table already in memory,
' turning the same kind of parameters into a DataTable.Select expression.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization


''' <summary>
''' Static data access for the view vwCustomersCyrofenInventoryManager. Every query is a SELECT of
''' the same eight columns; nothing here writes to the database. The overloads come in three sets: a
''' new connection from g_strConnectionString, the caller's connection, and the caller's connection
''' plus a transaction. Within each set, Row returns the first match or Nothing, while Table,
''' DataSet and Record return all matches. Sort adds a checked ORDER BY, and Like compares string
''' values with LIKE instead of "=". Database failures come back as ApplicationException, with the
''' cause kept as InnerException.
''' </summary>
NotInheritable Friend Class clsDbvwCustomersCyrofenInventoryManager

#Region "DataTable"

	''' <summary>
	''' Typed table for the view's eight string columns. Its rows are
	''' clsDrvwCustomersCyrofenInventoryManager, and the columns are reached through the fields set
	''' by InitClass or InitVars.
	''' </summary>
	Friend Class clsDtvwCustomersCyrofenInventoryManager
		Inherits TypedTableBase(Of clsDrvwCustomersCyrofenInventoryManager)

		''' <summary>
		''' Column fields shared by the column accessors and the row properties. InitClass sets them
		''' when it creates the columns, and InitVars sets them again by name when the columns came
		''' from somewhere else. If one is left as Nothing, the matching row property fails when it
		''' is used.
		''' </summary>
		Private m_dcContactFirstName As DataColumn
		Private m_dcContactLastName As DataColumn
		Private m_dcCompanyName As DataColumn
		Private m_dcContactEmail As DataColumn
		Private m_dcContactPhone1 As DataColumn
		Private m_dcContactPhone2 As DataColumn
		Private m_dcContactMobile As DataColumn
		Private m_dcContactFax As DataColumn
		''' <summary>
		''' Constructor used for every query result. It names the table after the view and builds
		''' the eight columns between BeginInit and EndInit. The name is the same one the DataSet
		''' methods pass to Fill.
		''' </summary>
		Public Sub New()
			TableName = "vwCustomersCyrofenInventoryManager"
			BeginInit()
			InitClass()
			EndInit()
		End Sub

		''' <summary>
		''' Copies settings from an existing table: always the name, prefix and capacity. Case
		''' sensitivity, locale and namespace are copied only where the source differs from its
		''' DataSet, so values it merely inherits from a DataSet are not fixed on this table. The
		''' source must belong to a DataSet, because table.DataSet is read without a check.
		''' </summary>
		Friend Sub New(table As DataTable)
			TableName = table.TableName
			If table.CaseSensitive <> table.DataSet.CaseSensitive Then
				CaseSensitive = table.CaseSensitive
			End If
			' Locales are compared by their ToString text, which is the culture name, so two
			' CultureInfo objects for the same culture count as equal.
			If table.Locale.ToString() <> table.DataSet.Locale.ToString() Then
				Locale = table.Locale
			End If
			If table.Namespace <> table.DataSet.Namespace Then
				[Namespace] = table.Namespace
			End If
			Prefix = table.Prefix
			MinimumCapacity = table.MinimumCapacity
		End Sub

		''' <summary>
		''' Deserialization path. The base constructor restores the columns and rows from the
		''' stream, so only InitVars is needed to bind the column fields to those restored columns
		''' by name. InitClass is not called here because the columns already exist.
		''' </summary>
		Protected Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
			InitVars()
		End Sub

		''' <summary>
		''' The accessors return the fields set by InitClass or InitVars. The row properties index
		''' with these DataColumn objects instead of column names, so each read or write needs no
		''' name lookup.
		''' </summary>
		Public ReadOnly Property ContactFirstNameColumn() As DataColumn
			Get
				Return m_dcContactFirstName
			End Get
		End Property

		Public ReadOnly Property ContactLastNameColumn() As DataColumn
			Get
				Return m_dcContactLastName
			End Get
		End Property

		Public ReadOnly Property CompanyNameColumn() As DataColumn
			Get
				Return m_dcCompanyName
			End Get
		End Property

		Public ReadOnly Property ContactEmailColumn() As DataColumn
			Get
				Return m_dcContactEmail
			End Get
		End Property

		Public ReadOnly Property ContactPhone1Column() As DataColumn
			Get
				Return m_dcContactPhone1
			End Get
		End Property

		Public ReadOnly Property ContactPhone2Column() As DataColumn
			Get
				Return m_dcContactPhone2
			End Get
		End Property

		Public ReadOnly Property ContactMobileColumn() As DataColumn
			Get
				Return m_dcContactMobile
			End Get
		End Property

		Public ReadOnly Property ContactFaxColumn() As DataColumn
			Get
				Return m_dcContactFax
			End Get
		End Property

		''' <summary>
		''' Mirrors Rows.Count. Together with the default Item property it lets callers loop over
		''' typed rows, e.g. For i = 0 To dt.Count - 1 reading dt(i).
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Rows.Count
			End Get
		End Property

		''' <summary>
		''' dt(0) returns the first row already cast to the typed row class. The cast holds because
		''' NewRowFromBuilder makes every row of this table that type. An index outside 0 to Count -
		''' 1 fails inside Rows(index).
		''' </summary>
		Public Default ReadOnly Property Item(index As Integer) As clsDrvwCustomersCyrofenInventoryManager
			Get
				Return CType(Rows(index), clsDrvwCustomersCyrofenInventoryManager)
			End Get
		End Property

		''' <summary>
		''' Typed forms of the DataTable row events. Each one is raised by the matching On...
		''' override after the base event, with the row cast to the typed class and the
		''' DataRowAction passed through unchanged.
		''' </summary>
		Public Event vwCustomersCyrofenInventoryManagerRowChanging As vwCustomersCyrofenInventoryManagerRowChangeEventHandler
		Public Event vwCustomersCyrofenInventoryManagerRowChanged As vwCustomersCyrofenInventoryManagerRowChangeEventHandler
		Public Event vwCustomersCyrofenInventoryManagerRowDeleting As vwCustomersCyrofenInventoryManagerRowChangeEventHandler
		Public Event vwCustomersCyrofenInventoryManagerRowDeleted As vwCustomersCyrofenInventoryManagerRowChangeEventHandler

		''' <summary>
		''' Handler signature shared by the four typed events; the arguments object carries the
		''' typed row and the action.
		''' </summary>
		Public Delegate Sub vwCustomersCyrofenInventoryManagerRowChangeEventHandler(sender As Object, e As clsDtvwCustomersCyrofenInventoryManagerRowChangeEventArgs)

		''' <summary>
		''' Adds a row built by the caller, normally one from
		''' NewvwCustomersCyrofenInventoryManagerRow so it already has this table's schema. Rows.Add
		''' rejects a row that belongs to another table.
		''' </summary>
		Public Sub AddvwCustomersCyrofenInventoryManagerRow(row As clsDrvwCustomersCyrofenInventoryManager)
			Rows.Add(row)
		End Sub

		''' <summary>
		''' Builds and adds a row from eight strings in one call. The values go into ItemArray by
		''' position, so their order must follow the column order set in InitClass: first name, last
		''' name, company, email, phone 1, phone 2, mobile, fax. Because no column allows DBNull,
		''' passing Nothing for any value breaks that column's non-null rule.
		''' </summary>
		Public Function AddvwCustomersCyrofenInventoryManagerRow(ContactFirstName As String, ContactLastName As String, CompanyName As String, ContactEmail As String, ContactPhone1 As String, ContactPhone2 As String, ContactMobile As String, ContactFax As String) As clsDrvwCustomersCyrofenInventoryManager
			Dim rowclsDrvwCustomersCyrofenInventoryManager As clsDrvwCustomersCyrofenInventoryManager = CType(NewRow(), clsDrvwCustomersCyrofenInventoryManager)
			Dim columnValuesArray() As Object = New Object() {ContactFirstName, ContactLastName, CompanyName, ContactEmail, ContactPhone1, ContactPhone2, ContactMobile, ContactFax}
			rowclsDrvwCustomersCyrofenInventoryManager.ItemArray = columnValuesArray
			Rows.Add(rowclsDrvwCustomersCyrofenInventoryManager)
			Return rowclsDrvwCustomersCyrofenInventoryManager
		End Function

		''' <summary>
		''' The base Clone makes the new instance through CreateInstance and may rebuild its columns
		''' while copying the schema. InitVars then rebinds the clone's fields by name to the
		''' columns the clone actually holds, so they never point at this table's columns.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtvwCustomersCyrofenInventoryManager = CType(MyBase.Clone, clsDtvwCustomersCyrofenInventoryManager)
			cln.InitVars()
			Return cln
		End Function

		''' <summary>
		''' Called by DataTable internals such as Clone whenever a new empty table of this exact
		''' type is needed.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtvwCustomersCyrofenInventoryManager()
		End Function

		''' <summary>
		''' Rebinds each field by column name and creates nothing. It depends on columns with these
		''' exact names already being present; a missing name leaves its field as Nothing.
		''' </summary>
		Friend Sub InitVars()
			m_dcContactFirstName = Columns("ContactFirstName")
			m_dcContactLastName = Columns("ContactLastName")
			m_dcCompanyName = Columns("CompanyName")
			m_dcContactEmail = Columns("ContactEmail")
			m_dcContactPhone1 = Columns("ContactPhone1")
			m_dcContactPhone2 = Columns("ContactPhone2")
			m_dcContactMobile = Columns("ContactMobile")
			m_dcContactFax = Columns("ContactFax")
		End Sub

		''' <summary>
		''' Creates the eight string columns in the same order as the SELECT lists them and as the
		''' eight-value Add overload fills them. MappingType.Element makes each column an XML
		''' element when the table is written as XML.
		''' </summary>
		Private Sub InitClass()
			m_dcContactFirstName = New DataColumn("ContactFirstName", GetType(String), Nothing, MappingType.Element)
			' Every column is set to non-nullable the same way. This is what lets the row getters
			' convert with CStr, which would fail on DBNull.
			m_dcContactFirstName.AllowDBNull = False
			Columns.Add(m_dcContactFirstName)
			m_dcContactLastName = New DataColumn("ContactLastName", GetType(String), Nothing, MappingType.Element)
			m_dcContactLastName.AllowDBNull = False
			Columns.Add(m_dcContactLastName)
			m_dcCompanyName = New DataColumn("CompanyName", GetType(String), Nothing, MappingType.Element)
			m_dcCompanyName.AllowDBNull = False
			Columns.Add(m_dcCompanyName)
			m_dcContactEmail = New DataColumn("ContactEmail", GetType(String), Nothing, MappingType.Element)
			m_dcContactEmail.AllowDBNull = False
			Columns.Add(m_dcContactEmail)
			m_dcContactPhone1 = New DataColumn("ContactPhone1", GetType(String), Nothing, MappingType.Element)
			m_dcContactPhone1.AllowDBNull = False
			Columns.Add(m_dcContactPhone1)
			m_dcContactPhone2 = New DataColumn("ContactPhone2", GetType(String), Nothing, MappingType.Element)
			m_dcContactPhone2.AllowDBNull = False
			Columns.Add(m_dcContactPhone2)
			m_dcContactMobile = New DataColumn("ContactMobile", GetType(String), Nothing, MappingType.Element)
			m_dcContactMobile.AllowDBNull = False
			Columns.Add(m_dcContactMobile)
			m_dcContactFax = New DataColumn("ContactFax", GetType(String), Nothing, MappingType.Element)
			m_dcContactFax.AllowDBNull = False
			Columns.Add(m_dcContactFax)
		End Sub

		''' <summary>
		''' Returns a detached typed row with this table's columns. It is not in the table until it
		''' is passed to AddvwCustomersCyrofenInventoryManagerRow.
		''' </summary>
		Public Function NewvwCustomersCyrofenInventoryManagerRow() As clsDrvwCustomersCyrofenInventoryManager
			Return CType(NewRow(), clsDrvwCustomersCyrofenInventoryManager)
		End Function

		''' <summary>
		''' Every row the table creates passes through here, including rows from SqlDataAdapter.Fill
		''' and from NewRow. That is why casting any row of this table to the typed row class is
		''' valid throughout the file.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
			Return New clsDrvwCustomersCyrofenInventoryManager(builder)
		End Function

		''' <summary>
		''' Reports the typed row class so the table creates row arrays of that type. The Lookup
		''' functions rely on this when they cast the result of Select to a typed array.
		''' </summary>
		Protected Overrides Function GetRowType() As Type
			Return GetType(clsDrvwCustomersCyrofenInventoryManager)
		End Function

		''' <summary>
		''' The base handler runs first, so untyped RowChanged subscribers see the change before
		''' typed ones. The cast of e.Row cannot fail, since all rows here are of the typed class.
		''' </summary>
		Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			RaiseEvent vwCustomersCyrofenInventoryManagerRowChanged(Me, New clsDtvwCustomersCyrofenInventoryManagerRowChangeEventArgs(CType(e.Row, clsDrvwCustomersCyrofenInventoryManager), e.Action))
		End Sub

		''' <summary>
		''' RowChanging fires before the change is applied; typed subscribers receive the same row
		''' and action as untyped ones.
		''' </summary>
		Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent vwCustomersCyrofenInventoryManagerRowChanging(Me, New clsDtvwCustomersCyrofenInventoryManagerRowChangeEventArgs(CType(e.Row, clsDrvwCustomersCyrofenInventoryManager), e.Action))
		End Sub

		''' <summary>
		''' RowDeleted follows the deletion. The row in the arguments is already deleted, so its
		''' current values can no longer be read.
		''' </summary>
		Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent vwCustomersCyrofenInventoryManagerRowDeleted(Me, New clsDtvwCustomersCyrofenInventoryManagerRowChangeEventArgs(CType(e.Row, clsDrvwCustomersCyrofenInventoryManager), e.Action))
		End Sub

		''' <summary>
		''' RowDeleting fires while the row's values can still be read, so it is the point at which
		''' a handler can inspect what is about to go.
		''' </summary>
		Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent vwCustomersCyrofenInventoryManagerRowDeleting(Me, New clsDtvwCustomersCyrofenInventoryManagerRowChangeEventArgs(CType(e.Row, clsDrvwCustomersCyrofenInventoryManager), e.Action))
		End Sub

		''' <summary>
		''' Rows.Remove takes the row out of the collection altogether, instead of leaving it marked
		''' Deleted, so no pending deletion remains.
		''' </summary>
		Public Sub RemovevwCustomersCyrofenInventoryManagerRow(row As clsDrvwCustomersCyrofenInventoryManager)
			Rows.Remove(row)
		End Sub
	End Class

	''' <summary>
	''' Each property of this typed row reads or writes one view column through the column objects
	''' held by its table. The row keeps a reference to that table, set once in the constructor, and
	''' so relies on being created through the table's NewRowFromBuilder.
	''' </summary>
	Friend Class clsDrvwCustomersCyrofenInventoryManager
		Inherits DataRow

		''' <summary>
		''' Owning table, cast once at construction; every property uses it to reach its DataColumn.
		''' </summary>
		Private m_dtvwCustomersCyrofenInventoryManager As clsDtvwCustomersCyrofenInventoryManager
		''' <summary>
		''' A DataRowBuilder is supplied only through the table's row-creation path, so Me.Table is
		''' already set here and is of the typed table class.
		''' </summary>
		Friend Sub New(rb As DataRowBuilder)
			MyBase.New(rb)
			m_dtvwCustomersCyrofenInventoryManager = CType(Me.Table, clsDtvwCustomersCyrofenInventoryManager)
		End Sub

		''' <summary>
		''' The getter converts the stored value with CStr; DBNull cannot be stored because the
		''' column disallows it. The setter writes through the column object, so the table's change
		''' events and the typed events raised from them fire. Assigning Nothing breaks the column's
		''' non-null rule.
		''' </summary>
		Public Property ContactFirstName() As String
			Get
				Return CStr(Me(m_dtvwCustomersCyrofenInventoryManager.ContactFirstNameColumn))
			End Get
			Set(value As String)
				Me(m_dtvwCustomersCyrofenInventoryManager.ContactFirstNameColumn) = value
			End Set
		End Property

		''' <summary>
		''' Same read and write path as ContactFirstName, bound to the last-name column; the value
		''' is stored as a string and must not be Nothing.
		''' </summary>
		Public Property ContactLastName() As String
			Get
				Return CStr(Me(m_dtvwCustomersCyrofenInventoryManager.ContactLastNameColumn))
			End Get
			Set(value As String)
				Me(m_dtvwCustomersCyrofenInventoryManager.ContactLastNameColumn) = value
			End Set
		End Property

		''' <summary>
		''' Company column accessor. A value set here is visible to the Lookup functions'
		''' CompanyName filter on the same table straight away.
		''' </summary>
		Public Property CompanyName() As String
			Get
				Return CStr(Me(m_dtvwCustomersCyrofenInventoryManager.CompanyNameColumn))
			End Get
			Set(value As String)
				Me(m_dtvwCustomersCyrofenInventoryManager.CompanyNameColumn) = value
			End Set
		End Property

		''' <summary>
		''' Email column accessor. The view's value is returned exactly as stored; no format is
		''' checked here or by the column.
		''' </summary>
		Public Property ContactEmail() As String
			Get
				Return CStr(Me(m_dtvwCustomersCyrofenInventoryManager.ContactEmailColumn))
			End Get
			Set(value As String)
				Me(m_dtvwCustomersCyrofenInventoryManager.ContactEmailColumn) = value
			End Set
		End Property

		''' <summary>
		''' First phone column accessor; the value is treated as free text, with no numeric
		''' conversion anywhere in the table.
		''' </summary>
		Public Property ContactPhone1() As String
			Get
				Return CStr(Me(m_dtvwCustomersCyrofenInventoryManager.ContactPhone1Column))
			End Get
			Set(value As String)
				Me(m_dtvwCustomersCyrofenInventoryManager.ContactPhone1Column) = value
			End Set
		End Property

		''' <summary>
		''' Second phone column accessor, following the same CStr read and column-indexed write as
		''' the others.
		''' </summary>
		Public Property ContactPhone2() As String
			Get
				Return CStr(Me(m_dtvwCustomersCyrofenInventoryManager.ContactPhone2Column))
			End Get
			Set(value As String)
				Me(m_dtvwCustomersCyrofenInventoryManager.ContactPhone2Column) = value
			End Set
		End Property

		''' <summary>
		''' Mobile column accessor; like every column here it is a non-nullable string.
		''' </summary>
		Public Property ContactMobile() As String
			Get
				Return CStr(Me(m_dtvwCustomersCyrofenInventoryManager.ContactMobileColumn))
			End Get
			Set(value As String)
				Me(m_dtvwCustomersCyrofenInventoryManager.ContactMobileColumn) = value
			End Set
		End Property

		''' <summary>
		''' Fax column accessor; the last of the eight columns, matching the last value of the
		''' eight-value Add overload.
		''' </summary>
		Public Property ContactFax() As String
			Get
				Return CStr(Me(m_dtvwCustomersCyrofenInventoryManager.ContactFaxColumn))
			End Get
			Set(value As String)
				Me(m_dtvwCustomersCyrofenInventoryManager.ContactFaxColumn) = value
			End Set
		End Property
	End Class

	''' <summary>
	''' Carries the typed row and the action to handlers of the four typed table events. Both values
	''' are fixed when the arguments object is created and are only read afterwards.
	''' </summary>
	Friend Class clsDtvwCustomersCyrofenInventoryManagerRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsDrvwCustomersCyrofenInventoryManager
		Private eventAction As DataRowAction
		Public Sub New(row As clsDrvwCustomersCyrofenInventoryManager, action As DataRowAction)
			eventRow = row
			eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsDrvwCustomersCyrofenInventoryManager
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
#End Region

#Region "GetDataRow"

	''' <summary>
	''' Reads the whole view over a new connection and keeps only the first row returned. With no
	''' ORDER BY, which row comes first is not fixed by the query. An empty view gives Nothing. The
	''' full result is loaded into a table before the first row is taken.
	''' </summary>
	Friend Shared Function GetDataRow() As clsDrvwCustomersCyrofenInventoryManager
		Dim drData As clsDrvwCustomersCyrofenInventoryManager = Nothing
		Try
			' Fill matches result columns to table columns by name, so these eight names must stay
			' identical to the column names created in InitClass.
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			' Using closes and disposes the connection even when Fill throws, so a failed read
			' does not keep a connection open.
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					' CommandTimeout is in seconds. A query still running after 30 seconds fails,
					' and that failure is wrapped like any other.
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtvwCustomersCyrofenInventoryManager()
							sdaAdapter.Fill(dtTable)
							' Rows(0) is taken only when at least one row came back; otherwise
							' drData stays Nothing, which is the "no match" result callers must
							' test for.
							If dtTable.Rows.Count > 0 Then drData = CType(dtTable.Rows(0), clsDrvwCustomersCyrofenInventoryManager)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return drData
	End Function

	''' <summary>
	''' Filtered form of GetDataRow. Each parameter becomes one equality condition, and the
	''' conditions are joined with AND, so a row must satisfy all of them. With no parameters no
	''' WHERE clause is built and the result is the same as the parameterless overload.
	''' </summary>
	Friend Shared Function GetDataRow(ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenInventoryManager
		Dim drData As clsDrvwCustomersCyrofenInventoryManager = Nothing
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			' Column names come from the parameter names; the values travel only as SQL
			' parameters, never as text. For @CompanyName and @ContactEmail the text ends in WHERE
			' [CompanyName] = @CompanyName AND [ContactEmail] = @ContactEmail.
			For Each scParameter As SqlParameter In aspParams
				' The name is also used verbatim as the placeholder. Without a leading @, the text
				' would compare the column with a bare name, not a parameter, so such a name is
				' refused before anything is sent.
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				' Trim('@'c) strips @ from both ends, so @CompanyName gives [CompanyName] inside
				' brackets. A name that is not a column of the view makes the server reject the
				' query, and the error is wrapped by the Catch.
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			' WHERE is added only when the list holds at least one condition; an empty list leaves
			' the plain SELECT over the whole view.
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					' The placeholders in the text and the parameter names are the same strings,
					' which is how each value meets its condition. SqlClient refuses a parameter
					' already held by another command's collection, so each call needs new
					' SqlParameter objects, like those the Param functions return.
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtvwCustomersCyrofenInventoryManager()
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then drData = CType(dtTable.Rows(0), clsDrvwCustomersCyrofenInventoryManager)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return drData
	End Function

	''' <summary>
	''' Same as the filtered GetDataRow, except that a parameter holding a String is compared with
	''' LIKE, so the caller supplies the pattern. For example, a value of A% matches rows whose
	''' column starts with A. Values of other types keep the = comparison.
	''' </summary>
	Friend Shared Function GetDataRowLike(ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenInventoryManager
		Dim drData As clsDrvwCustomersCyrofenInventoryManager = Nothing
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				' The test is on the runtime type of Value, not on SqlDbType. A parameter declared
				' VarChar but holding Nothing or DBNull is therefore compared with =, not LIKE.
				If TypeOf scParameter.Value Is String Then
					' LIKE treats %, _ and [ in the value as pattern characters. A plain value
					' containing them can match more than itself, while a value with none of them
					' matches only the same text.
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						Using dtTable As New clsDtvwCustomersCyrofenInventoryManager()
							sdaAdapter.Fill(dtTable)
							If dtTable.Rows.Count > 0 Then drData = CType(dtTable.Rows(0), clsDrvwCustomersCyrofenInventoryManager)
						End Using
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return drData
	End Function

#End Region

#Region "GetDataTable"

	''' <summary>
	''' Returns every row of the view in a new typed table that the caller owns. An empty view gives
	''' an empty table, never Nothing.
	''' </summary>
	Friend Shared Function GetDataTable() As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						' The table is created inside the Try but returned after it. If Fill
						' throws, the Catch throws too, so the Return is reached only with a
						' filled table.
						dtData = New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtData)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' Whole view sorted by the caller's ORDER BY text. The text goes into the SQL as it is, so
	''' CheckedOrderBy must accept it first. For example, CompanyName DESC, ContactLastName produces
	''' ... ORDER BY CompanyName DESC, ContactLastName.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			' CheckedOrderBy runs while the string is built, inside the Try. A rejected clause
			' therefore surfaces as this method's ApplicationException, with the check's exception
			' as InnerException, and no connection is opened.
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager] ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtData = New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtData)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' All rows matching every parameter by equality, returned as a typed table; no parameters
	''' means the whole view.
	''' </summary>
	Friend Shared Function GetDataTable(ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			' Same condition joining as the row methods; a single parameter gives a WHERE with no
			' AND.
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtData = New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtData)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	Friend Shared Function GetDataTableSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			' Added after the WHERE text, so the parameter-name check runs before the ORDER BY
			' check. Either failure stops the method before the connection opens.
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtData = New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtData)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' All rows matching the parameters, with LIKE for String values and = for any other value, as
	''' a typed table.
	''' </summary>
	Friend Shared Function GetDataTableLike(ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			' Conditions are still joined with AND, so a LIKE pattern and an equality condition
			' must both hold for a row to be returned.
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtData = New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtData)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' LIKE filtering plus a checked ORDER BY. The sort applies to the filtered rows, so an empty
	''' match gives an empty table whatever the order text is.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			' The ORDER BY check runs after the LIKE text is built, so a bad parameter name is
			' reported before a bad sort.
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dtData = New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtData)
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

#End Region

#Region "GetDataSet"

	''' <summary>
	''' Fills a new typed DataSet instead of a bare table. The rows land in the DataSet table whose
	''' name is passed to Fill, which is the view name.
	''' </summary>
	Friend Shared Function GetDataSet() As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dsData = New clsDsvwCustomersCyrofenInventoryManager()
						' Fill with a table name puts the rows into the DataSet table of that
						' name, adding one if none exists. The name must match the one the typed
						' DataSet uses for the view, or the rows end up in a separate table.
						sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Whole view in the typed DataSet, ordered by the checked ORDER BY text.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager] ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dsData = New clsDsvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Equality-filtered rows in the typed DataSet; the WHERE building is the same as in the table
	''' methods.
	''' </summary>
	Friend Shared Function GetDataSet(ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dsData = New clsDsvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Equality filter plus checked ORDER BY, with the results placed in the DataSet's view table.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dsData = New clsDsvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' LIKE filter for String values, with the results placed in the typed DataSet.
	''' </summary>
	Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dsData = New clsDsvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' LIKE filter and checked ORDER BY, with the results placed in the typed DataSet. The ORDER BY
	''' text comes first so that the ParamArray can follow it.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dsData = New clsDsvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

#End Region

#Region "GetRecord"

	''' <summary>
	''' Builds the same equality query as the filtered GetDataSet and returns the same kind of
	''' DataSet, holding all matching rows, not only the first.
	''' </summary>
	Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dsData = New clsDsvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Same as GetRecord, but String values are compared with LIKE; the DataSet may hold any number
	''' of matching rows.
	''' </summary>
	Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scConnection As New SqlConnection(g_strConnectionString)
				scConnection.Open()
				Using scCommand As New SqlCommand(strSQL, scConnection)
					scCommand.CommandTimeout = 30
					scCommand.Parameters.AddRange(aspParams)
					Using sdaAdapter As New SqlDataAdapter(scCommand)
						dsData = New clsDsvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
					End Using
				End Using
				scConnection.Close()
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

#End Region

#Region "GetDataRow"

	''' <summary>
	''' Uses the caller's connection and leaves its lifetime to the caller: the method neither
	''' opens, closes nor disposes it. SqlDataAdapter.Fill opens a closed connection for the fill
	''' and closes it again, and leaves an open one open.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection) As clsDrvwCustomersCyrofenInventoryManager
		Dim drData As clsDrvwCustomersCyrofenInventoryManager = Nothing
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			' Only the command, adapter and temporary table are disposed here; the connection
			' stays the caller's.
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtTable As New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then drData = CType(dtTable.Rows(0), clsDrvwCustomersCyrofenInventoryManager)
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return drData
	End Function

	''' <summary>
	''' Equality-filtered first row over the caller's connection, returning Nothing when no row
	''' matches.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenInventoryManager
		Dim drData As clsDrvwCustomersCyrofenInventoryManager = Nothing
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			' The WHERE text is built the same way as in the overloads that open their own
			' connection; only the connection source differs.
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtTable As New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then drData = CType(dtTable.Rows(0), clsDrvwCustomersCyrofenInventoryManager)
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return drData
	End Function

	''' <summary>
	''' LIKE-filtered first row over the caller's connection. As with every Row method, only Rows(0)
	''' of the result is returned.
	''' </summary>
	Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenInventoryManager
		Dim drData As clsDrvwCustomersCyrofenInventoryManager = Nothing
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtTable As New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then drData = CType(dtTable.Rows(0), clsDrvwCustomersCyrofenInventoryManager)
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return drData
	End Function

#End Region

#Region "GetDataTable"

	''' <summary>
	''' Whole view as a typed table over the caller's connection. SqlClient rejects a command that
	''' lacks the transaction on a connection where a local transaction is pending; the
	''' SqlTransaction overloads cover that case.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' Sorted whole view over the caller's connection. A rejected ORDER BY is caught before any
	''' command is created.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager] ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' Equality-filtered table over the caller's connection; no parameters means every row.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' Equality filter and checked ORDER BY over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' LIKE-filtered table over the caller's connection; non-string values still use =.
	''' </summary>
	Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' LIKE filter and checked ORDER BY over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

#End Region

#Region "GetDataSet"

	''' <summary>
	''' Whole view placed into a new typed DataSet over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Sorted whole view in the typed DataSet over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager] ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Equality-filtered rows in the typed DataSet over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Equality filter and checked ORDER BY into the typed DataSet over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' LIKE-filtered rows in the typed DataSet over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' LIKE filter and checked ORDER BY into the typed DataSet over the caller's connection.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

#End Region

#Region "GetRecord"

	''' <summary>
	''' Same query and result as the filtered GetDataSet that takes a connection, including every
	''' matching row.
	''' </summary>
	Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Same as GetRecord on the caller's connection, with LIKE for String values.
	''' </summary>
	Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

#End Region

#Region "GetDataRow"

	''' <summary>
	''' The transaction overloads attach stTransaction to the command, so the read runs inside the
	''' caller's transaction and sees that transaction's own uncommitted changes. The transaction
	''' must belong to scConnection. Nothing here commits or rolls it back.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction) As clsDrvwCustomersCyrofenInventoryManager
		Dim drData As clsDrvwCustomersCyrofenInventoryManager = Nothing
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			' The three-argument SqlCommand constructor sets the command's Transaction, which
			' SqlClient requires whenever the connection has a pending local transaction.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtTable As New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then drData = CType(dtTable.Rows(0), clsDrvwCustomersCyrofenInventoryManager)
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return drData
	End Function

	''' <summary>
	''' Equality-filtered first row inside the caller's transaction; Nothing when no row matches.
	''' </summary>
	Friend Shared Function GetDataRow(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenInventoryManager
		Dim drData As clsDrvwCustomersCyrofenInventoryManager = Nothing
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtTable As New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then drData = CType(dtTable.Rows(0), clsDrvwCustomersCyrofenInventoryManager)
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return drData
	End Function

	''' <summary>
	''' LIKE-filtered first row inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataRowLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenInventoryManager
		Dim drData As clsDrvwCustomersCyrofenInventoryManager = Nothing
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			' Every transaction overload builds its command with the same three arguments, so an
			' operation cannot quietly run outside the caller's transaction.
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					Using dtTable As New clsDtvwCustomersCyrofenInventoryManager()
						sdaAdapter.Fill(dtTable)
						If dtTable.Rows.Count > 0 Then drData = CType(dtTable.Rows(0), clsDrvwCustomersCyrofenInventoryManager)
					End Using
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataRow: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return drData
	End Function

#End Region

#Region "GetDataTable"

	''' <summary>
	''' Whole view as a typed table inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' Sorted whole view inside the caller's transaction; an ORDER BY that CheckedOrderBy refuses
	''' sends nothing to the server.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager] ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' Equality-filtered table inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataTable(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' Equality filter and checked ORDER BY inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataTableSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' LIKE-filtered table inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataTableLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

	''' <summary>
	''' LIKE filter and checked ORDER BY inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataTableLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dtData = New clsDtvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dtData)
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataTable: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

#End Region

#Region "GetDataSet"

	''' <summary>
	''' Whole view in the typed DataSet inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Sorted whole view in the typed DataSet inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager] ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Equality-filtered rows in the typed DataSet inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataSet(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' Equality filter and checked ORDER BY into the typed DataSet inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataSetSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' LIKE-filtered rows in the typed DataSet inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataSetLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' LIKE filter and checked ORDER BY into the typed DataSet inside the caller's transaction.
	''' </summary>
	Friend Shared Function GetDataSetLikeSort(strOrderBy As String, scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			strSQL = strSQL & " ORDER BY " & CheckedOrderBy(strOrderBy)
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetDataSet: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

#End Region

#Region "GetRecord"

	''' <summary>
	''' Same query and result as the filtered GetDataSet that takes a transaction.
	''' </summary>
	Friend Shared Function GetRecord(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

	''' <summary>
	''' GetRecord inside the caller's transaction, with LIKE for String values.
	''' </summary>
	Friend Shared Function GetRecordLike(scConnection As SqlClient.SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams() As SqlParameter) As clsDsvwCustomersCyrofenInventoryManager
		Dim dsData As clsDsvwCustomersCyrofenInventoryManager
		Try
			Dim strWhere As New List(Of String)
			Dim strSQL As String = "SELECT [ContactFirstName], [ContactLastName], [CompanyName], [ContactEmail], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax] FROM [vwCustomersCyrofenInventoryManager]"
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] LIKE " & scParameter.ParameterName)
				Else
					strWhere.Add("[" & scParameter.ParameterName.Trim("@"c) & "] = " & scParameter.ParameterName)
				End If
			Next
			If strWhere.Count > 0 Then strSQL = strSQL & " WHERE " & Join(strWhere.ToArray, " AND ")
			Using scCommand As New SqlCommand(strSQL, scConnection, stTransaction)
				scCommand.CommandTimeout = 30
				scCommand.Parameters.AddRange(aspParams)
				Using sdaAdapter As New SqlDataAdapter(scCommand)
					dsData = New clsDsvwCustomersCyrofenInventoryManager()
					sdaAdapter.Fill(dsData, "vwCustomersCyrofenInventoryManager")
				End Using
			End Using
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.GetRecord: Error retrieving data from table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dsData
	End Function

#End Region

#Region "LookupDataRowFromTable"

	''' <summary>
	''' Filters a table already in memory without touching the database. Each parameter becomes a
	''' DataColumn expression, all of them joined with AND and passed to DataTable.Select. The first
	''' matching row is returned, or Nothing when none match. The row returned still belongs to
	''' dtTable; it is not a copy.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(dtTable As clsDtvwCustomersCyrofenInventoryManager, ParamArray aspParams() As SqlParameter) As clsDrvwCustomersCyrofenInventoryManager
		Dim strWhere As New List(Of String)
		Dim drData As clsDrvwCustomersCyrofenInventoryManager()
		Try
			For Each scParameter As SqlParameter In aspParams
				' The @ check keeps these parameters interchangeable with the query methods. Here
				' Substring(1) drops only the first character, so @CompanyName becomes
				' CompanyName.
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					' Strings are quoted, and each apostrophe is doubled, which is how DataColumn
					' expressions escape it. A value of a'b gives CompanyName = 'a''b'.
					strWhere.Add(scParameter.ParameterName.Substring(1) & " = '" & CType(scParameter.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf scParameter.Value Is Boolean Then
					' A Boolean is written as its text in quotes, so the condition reads column =
					' 'True' or column = 'False'.
					strWhere.Add(scParameter.ParameterName.Substring(1) & " = '" & CBool(scParameter.Value) & "'")
				ElseIf TypeOf scParameter.Value Is Date Then
					' Dates become #...# literals formatted with the invariant culture, so the
					' month and day order does not depend on the current culture.
					strWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, scParameter.ParameterName.Substring(1) & " = #{0}#", scParameter.Value))
				ElseIf IsNumeric(scParameter.Value) Then
					' Values IsNumeric accepts are written unquoted in the invariant number
					' format, so 1.5 stays 1.5 rather than 1,5 under a culture with a comma
					' decimal separator. Numeric strings never reach this branch, because the
					' first branch already takes every String.
					strWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, scParameter.ParameterName.Substring(1) & " = {0}", scParameter.Value))
				Else
					' Any other value, DBNull among them, stops the lookup with an
					' ApplicationException naming the value's type and the field.
					Throw New ApplicationException("Cannot select by data type '" & scParameter.Value.GetType.ToString & "' on field [" & scParameter.ParameterName.Substring(1) & "]")
				End If
			Next
			' With no parameters the filter string is empty, and Select returns every row of
			' dtTable.
			drData = CType(dtTable.Select(String.Join(" AND ", strWhere.ToArray)), clsDrvwCustomersCyrofenInventoryManager())
			' Select returns an empty array when nothing matches, and that case returns Nothing.
			If drData Is Nothing OrElse drData.Length = 0 Then Return Nothing
			Return drData(0)
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.LookupDataRowFromTable: Error filtering data in table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
	End Function

	''' <summary>
	''' Applies the same filter as LookupDataRowFromTable, but copies every match into a new typed
	''' table, so the result is independent of dtTable. No match gives an empty table.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(dtTable As clsDtvwCustomersCyrofenInventoryManager, ParamArray aspParams() As SqlParameter) As clsDtvwCustomersCyrofenInventoryManager
		Dim strWhere As New List(Of String)
		Dim dtData As clsDtvwCustomersCyrofenInventoryManager
		Try
			' Created before the filter is built, so an empty table is ready to return when
			' nothing matches.
			dtData = New clsDtvwCustomersCyrofenInventoryManager()
			For Each scParameter As SqlParameter In aspParams
				If Not scParameter.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & scParameter.ParameterName)
				If TypeOf scParameter.Value Is String Then
					strWhere.Add(scParameter.ParameterName.Substring(1) & " = '" & CType(scParameter.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf scParameter.Value Is Boolean Then
					strWhere.Add(scParameter.ParameterName.Substring(1) & " = '" & CBool(scParameter.Value) & "'")
				ElseIf TypeOf scParameter.Value Is Date Then
					strWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, scParameter.ParameterName.Substring(1) & " = #{0}#", scParameter.Value))
				ElseIf IsNumeric(scParameter.Value) Then
					strWhere.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, scParameter.ParameterName.Substring(1) & " = {0}", scParameter.Value))
				Else
					Throw New ApplicationException("Cannot select by data type '" & scParameter.Value.GetType.ToString & "' on field [" & scParameter.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim drData() As clsDrvwCustomersCyrofenInventoryManager = CType(dtTable.Select(String.Join(" AND ", strWhere.ToArray)), clsDrvwCustomersCyrofenInventoryManager())
			If drData Is Nothing Then Return dtData
			For Each drRow As clsDrvwCustomersCyrofenInventoryManager In drData
				' ImportRow copies each row's current and original values and its row state into
				' the new table; the source rows stay in dtTable.
				dtData.ImportRow(CType(drRow, DataRow))
			Next
		Catch e As Threading.ThreadAbortException
			Throw
		Catch e As Exception
			Throw New ApplicationException("clsDbvwCustomersCyrofenInventoryManager.LookupDataTableFromTable: Error filtering data in table ""vwCustomersCyrofenInventoryManager"": " & e.Message, e)
		End Try
		Return dtData
	End Function

#End Region

#Region "Parameters"

	Friend Shared Function ParamContactFirstName(strContactFirstName As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@ContactFirstName", .SqlDbType = SqlDbType.VarChar, .Value = strContactFirstName}
	End Function

	''' <summary>
	''' Last-name parameter. With the Like methods a value such as %son matches every last name
	''' ending in son.
	''' </summary>
	Friend Shared Function ParamContactLastName(strContactLastName As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@ContactLastName", .SqlDbType = SqlDbType.VarChar, .Value = strContactLastName}
	End Function

	''' <summary>
	''' Company parameter, typed VarChar. Combined with others it narrows the WHERE through AND,
	''' never OR.
	''' </summary>
	Friend Shared Function ParamCompanyName(strCompanyName As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@CompanyName", .SqlDbType = SqlDbType.VarChar, .Value = strCompanyName}
	End Function

	''' <summary>
	''' Email parameter; the name after @ must stay equal to the column name for the WHERE text and
	''' Select filter to find the column.
	''' </summary>
	Friend Shared Function ParamContactEmail(strContactEmail As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@ContactEmail", .SqlDbType = SqlDbType.VarChar, .Value = strContactEmail}
	End Function

	''' <summary>
	''' First phone parameter; the value is sent as VarChar text, so formatting must match the
	''' stored text exactly for the = comparison.
	''' </summary>
	Friend Shared Function ParamContactPhone1(strContactPhone1 As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@ContactPhone1", .SqlDbType = SqlDbType.VarChar, .Value = strContactPhone1}
	End Function

	''' <summary>
	''' Second phone parameter, built the same way; in the Like methods %123 matches values ending
	''' in 123.
	''' </summary>
	Friend Shared Function ParamContactPhone2(strContactPhone2 As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@ContactPhone2", .SqlDbType = SqlDbType.VarChar, .Value = strContactPhone2}
	End Function

	''' <summary>
	''' Mobile parameter; as with every Param function, each call returns a new SqlParameter that
	''' can be attached to one command.
	''' </summary>
	Friend Shared Function ParamContactMobile(strContactMobile As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@ContactMobile", .SqlDbType = SqlDbType.VarChar, .Value = strContactMobile}
	End Function

	''' <summary>
	''' Fax parameter; the last of the eight, one per view column, each named after its column.
	''' </summary>
	Friend Shared Function ParamContactFax(strContactFax As String) As SqlParameter
		Return New SqlParameter() With {.ParameterName = "@ContactFax", .SqlDbType = SqlDbType.VarChar, .Value = strContactFax}
	End Function

#End Region

#Region "OrderBy"

	''' <summary>
	''' Allows an ORDER BY text only if every comma-separated item is a view column name, optionally
	''' bracketed, optionally followed by ASC or DESC. Anything else throws, which keeps arbitrary
	''' SQL out of the text spliced into the query.
	''' </summary>
	Private Shared Function CheckedOrderBy(strOrderBy As String) As String
		' Permitted names are the view's eight columns. Matching ignores case, so companyname desc
		' passes as well.
		Dim astrColumns() As String = {"ContactFirstName", "ContactLastName", "CompanyName", "ContactEmail", "ContactPhone1", "ContactPhone2", "ContactMobile", "ContactFax"}
		' A null clause is refused outright. The Sort methods always append ORDER BY, so an empty
		' sort is not an option.
		If strOrderBy Is Nothing Then Throw New ApplicationException("Invalid ORDER BY clause.")
		' Items are split on commas only. An empty string or a trailing comma, as in CompanyName,
		' yields an empty item, which the next check rejects.
		For Each strItem As String In strOrderBy.Split(","c)
			' Splits on spaces, tabs, CR and LF and drops empty pieces, so extra whitespace such
			' as CompanyName   DESC still gives exactly two parts.
			Dim astrParts() As String = strItem.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
			' Zero parts means an empty item; more than two, as in CompanyName DESC NULLS, is
			' refused.
			If astrParts.Length = 0 OrElse astrParts.Length > 2 Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			Dim strColumn As String = astrParts(0)
			' Brackets are stripped only when both are present and something is between them.
			' [ContactFax] becomes ContactFax, while [] keeps its brackets and then fails the name
			' check.
			If strColumn.Length > 2 AndAlso strColumn.StartsWith("[") AndAlso strColumn.EndsWith("]") Then strColumn = strColumn.Substring(1, strColumn.Length - 2)
			' The stripped name must equal one of the eight columns, ignoring case; an unknown
			' name such as Foo throws.
			If Not Array.Exists(astrColumns, Function(s) String.Equals(s, strColumn, StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
			' The optional second part may only be ASC or DESC, in any case.
			If astrParts.Length = 2 AndAlso Not (String.Equals(astrParts(1), "ASC", StringComparison.OrdinalIgnoreCase) OrElse String.Equals(astrParts(1), "DESC", StringComparison.OrdinalIgnoreCase)) Then Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
		Next
		' The input comes back unchanged, including its spacing, brackets and case; the checks
		' only decide whether it may be used.
		Return strOrderBy
	End Function

#End Region

End Class
