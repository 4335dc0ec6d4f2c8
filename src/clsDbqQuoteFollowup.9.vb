' Filters an in-memory table of quote follow-up rows by turning SqlParameter objects into a
' DataTable.Select expression, and defines the typed table and row classes that hold those rows. A
' caller builds parameters with the Param and LikeParam factories, then passes them with a
' clsDtqQuoteFollowup to LookupDataRowFromTable or LookupDataTableFromTable. Each parameter
' becomes a "Column = literal" clause, and the clauses are joined with AND. The table class
' creates six non-null columns in InitClass and caches them in fields. The row class reads and
' writes through those cached columns, so the fields must be bound before any row property is
' used.
Option Strict Off
Option Explicit On

Imports System.Data.Common
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqQuoteFollowup

#Region "Lookup Data Row from Table"
	''' -----------------------------------------------------------------------------
	''' <summary>
	'''     Look up data in the table, returning the first row that is found.
	''' </summary>
	''' <param name="dtTable">The data table to be searched</param>
	''' <param name="aspParams">The where clause parameters</param>
	''' <returns>
	'''     A data row if a match is found, nothing if not.
	''' </returns>
	''' <remarks>
	'''     Generic method that permits looking up a data row based on the passed
	'''     in parameters
	'''     Format:
	'''     [CodeElement("ParameterName", sqlDBType, length, ParameterDirection/
	'''         [, "SourceColumn" [, SourceVersion [, TypeHint]]])]
	''' </remarks>
	''' <history>
	'''    [Generator]	9/23/2017	Created
	''' </history>
	''' -----------------------------------------------------------------------------
	Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtqQuoteFollowup, ParamArray aspParams() As SqlParameter) As clsDrqQuoteFollowup
		
		' Check for parameter names and create a SQL "where" clause with them
		Dim strsWhere As New List(Of String)
		
		' Every failure inside, including the type errors thrown below, is rewrapped by the final
		' Catch with the method and table name, and the original is kept as InnerException.
		Try
			Dim spParam As SqlParameter
			
			' Parameters are matched by name and value only; SqlDbType is ignored, and the runtime
			' type of Value alone picks the literal format.
			For Each spParam In aspParams
				' The name without its leading '@' becomes the column name in the filter, so
				' "@QuoteID" filters on column QuoteID.
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				' String is tested before IsNumeric, so a numeric string such as "42" is compared
				' as text. Apostrophes are doubled, so O'Neil becomes 'O''Neil'.
				If TypeOf spParam.Value Is String Then
					strsWhere.Add( _
						spParam.ParameterName.Substring(1) & " = '" & _
						CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					' Concatenating a Boolean yields "True" or "False", which Select parses as
					' Boolean literals.
					strsWhere.Add( _
						spParam.ParameterName.Substring(1) & " = " & _
						CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is DateTime Then
					' Dates go between # delimiters and are formatted with the invariant culture,
					' so the filter does not depend on the machine's regional settings.
					strsWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
						spParam.ParameterName.Substring(1) & " = #{0}#", _
						spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					' Invariant number formatting keeps '.' as the decimal separator;
					' ParamQuoteID(42) produces "QuoteID = 42".
					strsWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
						spParam.ParameterName.Substring(1) & " = {0}", _
						spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					' A Guid is written as a quoted string in its default hyphenated form.
					strsWhere.Add( _
						spParam.ParameterName.Substring(1) & " = '" & _
						CType(spParam.Value, Guid).ToString & "'")
				Else
					' Any other value type ends here, DBNull included. A Nothing value fails on
					' GetType instead, and the outer Catch wraps that error.
					Throw New ApplicationException( _
						"Cannot select by data type '" & _
						spParam.Value.GetType.ToString & "' on field [" & _
						spParam.ParameterName.Substring(1) & "]")
				End If
			Next spParam
			
			' With no parameters the joined filter is an empty string, and Select then returns
			' every row. The cast to the typed array succeeds because GetRowType makes Select
			' build arrays of clsDrqQuoteFollowup.
			Dim rowReturn() As clsDrqQuoteFollowup = CType(dtTable.Select(String.Join(" AND ", strsWhere.ToArray)), clsDrqQuoteFollowup())
			
			' Select returns an empty array rather than Nothing when nothing matches; the check
			' covers both cases.
			If rowReturn Is Nothing OrElse rowReturn.Length = 0 Then
				Return Nothing
			Else
				' No sort order is passed to Select, so "first" means first in Select's default
				' order, not by any particular column.
				Return rowReturn(0)
			End If
			
		Catch exThread As Threading.ThreadAbortException
			' Do not log this. It was probably an ExitTry
			Throw
		Catch ex As Exception
			' The caller sees one ApplicationException type whatever failed, whether a bad
			' parameter name, an unsupported type or an invalid filter expression.
			Throw New ApplicationException("clsDbqQuoteFollowup.LookupDataRowFromTable: Error filtering data in table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
		
	End Function
#End Region
	
#Region "Lookup Data Table from Table"
	''' -----------------------------------------------------------------------------
	''' <summary>
	'''     Look up data in the table, returning a data table with the rows that
	'''     are found.
	''' </summary>
	''' <param name="dtTable">The data table to be searched</param>
	''' <param name="aspParams">The where clause parameters</param>
	''' <returns>
	'''     A data table with the found rows, or an empty data table if no rows
	'''     are found.
	''' </returns>
	''' <remarks>
	'''     Generic method that permits looking up a data row based on the passed
	'''     in parameters
	'''     Format:
	'''     [CodeElement("ParameterName", sqlDBType, length, ParameterDirection/
	'''         [, "SourceColumn" [, SourceVersion [, TypeHint]]])]
	''' </remarks>
	''' <history>
	'''    [Generator]	9/23/2017	Created
	''' </history>
	''' -----------------------------------------------------------------------------
	Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtqQuoteFollowup, ParamArray aspParams() As SqlParameter) As clsDtqQuoteFollowup
		
		' Check for parameter names and create a SQL "where" clause with them
		Dim strsWhere As New List(Of String)
		
		' The filter is built by the same rules as in LookupDataRowFromTable, so any change to one
		' builder must be mirrored in the other.
		Try
			Dim spParam As SqlParameter
			Dim rowReturn() As clsDrqQuoteFollowup
			Dim rowOne As clsDrqQuoteFollowup
			
			' A fresh table with the same schema receives the matches. The result is therefore a
			' separate table, and its rows are copies, not the rows of dtTable.
			Dim dtReturn As New clsDtqQuoteFollowup
			
			' An empty parameter list yields an empty filter, so every row of dtTable is copied.
			For Each spParam In aspParams
				If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
				If TypeOf spParam.Value Is String Then
					strsWhere.Add( _
						spParam.ParameterName.Substring(1) & " = '" & _
						CStr(spParam.Value).Replace("'", "''") & "'")
				ElseIf TypeOf spParam.Value Is Boolean Then
					strsWhere.Add( _
						spParam.ParameterName.Substring(1) & " = " & _
						CBool(spParam.Value))
				ElseIf TypeOf spParam.Value Is DateTime Then
					strsWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
						spParam.ParameterName.Substring(1) & " = #{0}#", _
						spParam.Value))
				ElseIf IsNumeric(spParam.Value) Then
					strsWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, _
						spParam.ParameterName.Substring(1) & " = {0}", _
						spParam.Value))
				ElseIf TypeOf spParam.Value Is Guid Then
					strsWhere.Add( _
						spParam.ParameterName.Substring(1) & " = '" & _
						CType(spParam.Value, Guid).ToString & "'")
				Else
					Throw New ApplicationException( _
						"Cannot select by data type '" & _
						spParam.Value.GetType.ToString & "' on field [" & _
						spParam.ParameterName.Substring(1) & "]")
				End If
			Next spParam
				
			' The cast relies on GetRowType, as in the single-row lookup.
			rowReturn = CType(dtTable.Select(String.Join(" AND ", strsWhere.ToArray)), clsDrqQuoteFollowup())
			
			' ImportRow copies each row's values and row state into dtReturn, so edits to the
			' returned rows leave dtTable unchanged.
			If Not rowReturn Is Nothing Then
				For Each rowOne In rowReturn
					dtReturn.ImportRow(rowOne)
				Next rowOne
			End If
			
			' When nothing matches, the caller gets an empty but fully structured table, never
			' Nothing.
			Return dtReturn
			
		Catch exThread As Threading.ThreadAbortException
			' Do not log this. It was probably an ExitTry
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbqQuoteFollowup.LookupDataTableFromTable: Error filtering data in table ""qQuoteFollowup"": " & ex.Message, ex)
		End Try
		
	End Function
#End Region
	
#Region "Parameters"
	''' <summary>
	''' Each factory sets the "@"-prefixed name that the lookup methods strip to get the column
	''' name. SqlDbType only matters if the parameter is also given to a SQL command.
	''' </summary>
	Friend Shared Function ParamQuoteFollowupID(ByVal lngQuoteFollowupID As Long) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@QuoteFollowupID", .SqlDbType = SqlDbType.BigInt, .Value = lngQuoteFollowupID}
	End Function
	
	Friend Shared Function ParamQuoteFollowupNote(ByVal strQuoteFollowupNote As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@QuoteFollowupNote", .SqlDbType = SqlDbType.VarChar, .Value = strQuoteFollowupNote}
	End Function
	
	Friend Shared Function LikeParamQuoteFollowupNote(ByVal strQuoteFollowupNote As String) As SqlParameter
		' Wraps the text in % and brackets the LIKE wildcards, so "5%_off" becomes "%5[%][_]off%".
		' "[" is escaped first so the brackets added for % and _ are not escaped again. In the
		' lookup methods this value would still be compared with '=', wildcards included.
		Return New SqlParameter With {.ParameterName = "@QuoteFollowupNote", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strQuoteFollowupNote.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function
	
	Friend Shared Function ParamQuoteFollowupPerson(ByVal strQuoteFollowupPerson As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@QuoteFollowupPerson", .SqlDbType = SqlDbType.VarChar, .Value = strQuoteFollowupPerson}
	End Function
	
	Friend Shared Function LikeParamQuoteFollowupPerson(ByVal strQuoteFollowupPerson As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@QuoteFollowupPerson", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strQuoteFollowupPerson.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function
	
	Friend Shared Function ParamQuoteID(ByVal lngQuoteID As Long) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@QuoteID", .SqlDbType = SqlDbType.BigInt, .Value = lngQuoteID}
	End Function
	
	''' <summary>
	''' Date and time are carried as VarChar strings, so the lookups quote them and compare them as
	''' text, not as # date literals.
	''' </summary>
	Friend Shared Function ParamQuoteFollowupDate(ByVal strQuoteFollowupDate As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@QuoteFollowupDate", .SqlDbType = SqlDbType.VarChar, .Value = strQuoteFollowupDate}
	End Function
	
	Friend Shared Function LikeParamQuoteFollowupDate(ByVal strQuoteFollowupDate As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@QuoteFollowupDate", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strQuoteFollowupDate.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function
	
	Friend Shared Function ParamQuoteFollowupTime(ByVal strQuoteFollowupTime As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@QuoteFollowupTime", .SqlDbType = SqlDbType.VarChar, .Value = strQuoteFollowupTime}
	End Function
	
	Friend Shared Function LikeParamQuoteFollowupTime(ByVal strQuoteFollowupTime As String) As SqlParameter
		Return New SqlParameter With {.ParameterName = "@QuoteFollowupTime", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strQuoteFollowupTime.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
	End Function
#End Region
	
#Region "Table Structure"
	''' -----------------------------------------------------------------------------
	''' <summary>
	'''     Represents the strongly named DataTable class.
	''' </summary>
	''' <remarks>
	'''    [Generator]	9/23/2017	Created
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Class clsDtqQuoteFollowup
		Inherits System.Data.TypedTableBase(Of clsDrqQuoteFollowup)
		
#Region "Class Level Declarations"
		''' <summary>
		''' Cached column references are set by InitClass for a new table or by InitVars after
		''' cloning or deserializing, and the row properties read columns through them.
		''' </summary>
		Private m_dcQuoteFollowupID As DataColumn
		Private m_dcQuoteFollowupNote As DataColumn
		Private m_dcQuoteFollowupPerson As DataColumn
		Private m_dcQuoteID As DataColumn
		Private m_dcQuoteFollowupDate As DataColumn
		Private m_dcQuoteFollowupTime As DataColumn
#End Region
		
#Region "Constructors"
		''' <summary>
		''' InitClass runs between BeginInit and EndInit, so the six columns are added while the
		''' table is in its initializing state.
		''' </summary>
		Public Sub New
			MyBase.New
			Me.TableName = "qQuoteFollowup"
			Me.BeginInit
			Me.InitClass
			Me.EndInit
		End Sub
		
		''' <summary>
		''' Copies settings from another table only where they differ from that table's DataSet, so
		''' table.DataSet must not be Nothing. This constructor creates no columns and leaves the
		''' cached column fields unset.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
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
        ''' binds the cached fields to them by name.
        ''' </summary>
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub
#End Region
		
		Public ReadOnly Property QuoteFollowupIDColumn() As DataColumn
			Get
				Return Me.m_dcQuoteFollowupID
			End Get
		End Property
		
		Public ReadOnly Property QuoteFollowupNoteColumn() As DataColumn
			Get
				Return Me.m_dcQuoteFollowupNote
			End Get
		End Property
		
		Public ReadOnly Property QuoteFollowupPersonColumn() As DataColumn
			Get
				Return Me.m_dcQuoteFollowupPerson
			End Get
		End Property
		
		Public ReadOnly Property QuoteIDColumn() As DataColumn
			Get
				Return Me.m_dcQuoteID
			End Get
		End Property
		
		Public ReadOnly Property QuoteFollowupDateColumn() As DataColumn
			Get
				Return Me.m_dcQuoteFollowupDate
			End Get
		End Property
		
		Public ReadOnly Property QuoteFollowupTimeColumn() As DataColumn
			Get
				Return Me.m_dcQuoteFollowupTime
			End Get
		End Property
		
		''' <summary>
		''' Shadows the base Count so the typed table reports its row count directly.
		''' </summary>
		Public Shadows ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property
		
		''' <summary>
		''' Casts the row at the given position to the typed row; the index range is the one Rows
		''' enforces.
		''' </summary>
		Public Default Shadows ReadOnly Property Item(ByVal index As Integer) As clsDrqQuoteFollowup
			Get
				Return CType(Me.Rows(index),clsDrqQuoteFollowup)
			End Get
		End Property
		
		''' <summary>
		''' These four typed events fire from the OnRow overrides below, after the base DataTable
		''' events.
		''' </summary>
		Public Event qQuoteFollowupRowChanging As qQuoteFollowupRowChangeEventHandler
		
		Public Event qQuoteFollowupRowChanged As qQuoteFollowupRowChangeEventHandler
		
		Public Event qQuoteFollowupRowDeleting As qQuoteFollowupRowChangeEventHandler
		
		Public Event qQuoteFollowupRowDeleted As qQuoteFollowupRowChangeEventHandler
		
		Public Overloads Sub AddqQuoteFollowupRow(ByVal row As clsDrqQuoteFollowup)
			Me.Rows.Add(row)
		End Sub
		
		''' <summary>
		''' The array order must match the column order created in InitClass: ID, note, person,
		''' quote ID, date, time.
		''' </summary>
		Public Overloads Function AddqQuoteFollowupRow(ByVal QuoteFollowupID As Long, ByVal QuoteFollowupNote As String, ByVal QuoteFollowupPerson As String, ByVal QuoteID As Long, ByVal QuoteFollowupDate As String, ByVal QuoteFollowupTime As String) As clsDrqQuoteFollowup
			Dim rowclsDrqQuoteFollowup As clsDrqQuoteFollowup = CType(Me.NewRow,clsDrqQuoteFollowup)
			Dim columnValuesArray() As Object = New Object() {QuoteFollowupID, QuoteFollowupNote, QuoteFollowupPerson, QuoteID, QuoteFollowupDate, QuoteFollowupTime}
			rowclsDrqQuoteFollowup.ItemArray = columnValuesArray
			Me.Rows.Add(rowclsDrqQuoteFollowup)
			Return rowclsDrqQuoteFollowup
		End Function
		
		''' <summary>
		''' The base Clone builds the copy through CreateInstance and copies its schema. InitVars
		''' then binds the copy's fields to its own columns; without this they would stay Nothing.
		''' </summary>
		Public Overrides Function Clone() As DataTable
			Dim cln As clsDtqQuoteFollowup = CType(MyBase.Clone,clsDtqQuoteFollowup)
			cln.InitVars
			Return cln
		End Function
		
		''' <summary>
		''' Returning the typed class here is what makes Clone and the base copy routines produce a
		''' clsDtqQuoteFollowup.
		''' </summary>
		Protected Overrides Function CreateInstance() As DataTable
			Return New clsDtqQuoteFollowup
		End Function
		
		''' <summary>
		''' Looks up the columns by their FieldName values; a column missing from the table leaves
		''' its field Nothing.
		''' </summary>
		Friend Sub InitVars()
			Me.m_dcQuoteFollowupID = MyBase.Columns(FieldNameQuoteFollowupID)
			Me.m_dcQuoteFollowupNote = MyBase.Columns(FieldNameQuoteFollowupNote)
			Me.m_dcQuoteFollowupPerson = MyBase.Columns(FieldNameQuoteFollowupPerson)
			Me.m_dcQuoteID = MyBase.Columns(FieldNameQuoteID)
			Me.m_dcQuoteFollowupDate = MyBase.Columns(FieldNameQuoteFollowupDate)
			Me.m_dcQuoteFollowupTime = MyBase.Columns(FieldNameQuoteFollowupTime)
		End Sub
		
		''' <summary>
		''' Every column disallows DBNull, so each row must supply all six values before it is
		''' added. The order of the Add calls fixes the ItemArray order.
		''' </summary>
		Private Sub InitClass()
			Me.m_dcQuoteFollowupID = New DataColumn(FieldNameQuoteFollowupID, GetType(Long), Nothing, System.Data.MappingType.Element)
			Me.m_dcQuoteFollowupID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcQuoteFollowupID)
			Me.m_dcQuoteFollowupNote = New DataColumn(FieldNameQuoteFollowupNote, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcQuoteFollowupNote.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcQuoteFollowupNote)
			Me.m_dcQuoteFollowupPerson = New DataColumn(FieldNameQuoteFollowupPerson, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcQuoteFollowupPerson.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcQuoteFollowupPerson)
			Me.m_dcQuoteID = New DataColumn(FieldNameQuoteID, GetType(Long), Nothing, System.Data.MappingType.Element)
			Me.m_dcQuoteID.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcQuoteID)
			Me.m_dcQuoteFollowupDate = New DataColumn(FieldNameQuoteFollowupDate, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcQuoteFollowupDate.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcQuoteFollowupDate)
			Me.m_dcQuoteFollowupTime = New DataColumn(FieldNameQuoteFollowupTime, GetType(String), Nothing, System.Data.MappingType.Element)
			Me.m_dcQuoteFollowupTime.AllowDBNull = false
			MyBase.Columns.Add(Me.m_dcQuoteFollowupTime)
		End Sub
		
		Public Function NewqQuoteFollowupRow() As clsDrqQuoteFollowup
			Return CType(NewRow(),clsDrqQuoteFollowup)
		End Function
		
		''' <summary>
		''' NewRow goes through this override, so every row created by this table is a
		''' clsDrqQuoteFollowup.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrqQuoteFollowup(builder)
		End Function
		
		''' <summary>
		''' Select and related routines use this type to allocate their result arrays, which keeps
		''' the typed casts in the lookups valid.
		''' </summary>
		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrqQuoteFollowup)
		End Function
		
		''' <summary>
		''' The base handler runs first, then the typed event is raised only when a handler is
		''' attached, with the row cast to the typed row.
		''' </summary>
		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			If (Not (Me.qQuoteFollowupRowChangedEvent) Is Nothing) Then
				RaiseEvent qQuoteFollowupRowChanged(Me, New clsDtqQuoteFollowupRowChangeEventArgs(CType(e.Row,clsDrqQuoteFollowup), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If (Not (Me.qQuoteFollowupRowChangingEvent) Is Nothing) Then
				RaiseEvent qQuoteFollowupRowChanging(Me, New clsDtqQuoteFollowupRowChangeEventArgs(CType(e.Row,clsDrqQuoteFollowup), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If (Not (Me.qQuoteFollowupRowDeletedEvent) Is Nothing) Then
				RaiseEvent qQuoteFollowupRowDeleted(Me, New clsDtqQuoteFollowupRowChangeEventArgs(CType(e.Row,clsDrqQuoteFollowup), e.Action))
			End If
		End Sub
		
		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If (Not (Me.qQuoteFollowupRowDeletingEvent) Is Nothing) Then
				RaiseEvent qQuoteFollowupRowDeleting(Me, New clsDtqQuoteFollowupRowChangeEventArgs(CType(e.Row,clsDrqQuoteFollowup), e.Action))
			End If
		End Sub
		
		''' <summary>
		''' Removes the row from the table entirely, rather than marking it deleted the way
		''' DataRow.Delete would.
		''' </summary>
		Public Sub RemoveqQuoteFollowupRow(ByVal row As clsDrqQuoteFollowup)
			Me.Rows.Remove(row)
		End Sub
		
		''' <summary>
		''' Handlers receive the typed row and its DataRowAction through
		''' clsDtqQuoteFollowupRowChangeEventArgs.
		''' </summary>
		Public Delegate Sub qQuoteFollowupRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqQuoteFollowupRowChangeEventArgs)
	End Class
#End Region
	
#Region "Row Structure"
	''' -----------------------------------------------------------------------------
	''' <summary>
	'''     Represents strongly named DataRow class.
	''' </summary>
	''' <remarks>
	'''    [Generator]	9/23/2017	Created
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Class clsDrqQuoteFollowup
		Inherits DataRow
		
		''' <summary>
		''' The owning table is cached when the row is built; the property accessors get their
		''' columns from it.
		''' </summary>
		Private m_dtqQuoteFollowup As clsDtqQuoteFollowup
		
		''' <summary>
		''' DataRowBuilder is supplied by the table's NewRowFromBuilder, so Me.Table is already a
		''' clsDtqQuoteFollowup when the cast runs.
		''' </summary>
		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			Me.m_dtqQuoteFollowup = CType(Me.Table,clsDtqQuoteFollowup)
		End Sub
		
		Public Property QuoteFollowupID() As Long
			Get
				' The getter reads the current value and unboxes it; the column disallows DBNull,
				' so a value is present once the row is in the table.
				Return CType(Me(Me.m_dtqQuoteFollowup.QuoteFollowupIDColumn), Long)
			End Get
			Set
				' Setting a value goes through the DataRow indexer, which raises RowChanging and
				' RowChanged and so reaches the typed events on the table.
				Me(Me.m_dtqQuoteFollowup.QuoteFollowupIDColumn) = value
			End Set
		End Property
		
		Public Property QuoteFollowupNote() As String
			Get
				Return CType(Me(Me.m_dtqQuoteFollowup.QuoteFollowupNoteColumn), String)
			End Get
			Set
				Me(Me.m_dtqQuoteFollowup.QuoteFollowupNoteColumn) = value
			End Set
		End Property
		
		Public Property QuoteFollowupPerson() As String
			Get
				Return CType(Me(Me.m_dtqQuoteFollowup.QuoteFollowupPersonColumn), String)
			End Get
			Set
				Me(Me.m_dtqQuoteFollowup.QuoteFollowupPersonColumn) = value
			End Set
		End Property
		
		Public Property QuoteID() As Long
			Get
				Return CType(Me(Me.m_dtqQuoteFollowup.QuoteIDColumn), Long)
			End Get
			Set
				Me(Me.m_dtqQuoteFollowup.QuoteIDColumn) = value
			End Set
		End Property
		
		Public Property QuoteFollowupDate() As String
			Get
				Return CType(Me(Me.m_dtqQuoteFollowup.QuoteFollowupDateColumn), String)
			End Get
			Set
				Me(Me.m_dtqQuoteFollowup.QuoteFollowupDateColumn) = value
			End Set
		End Property
		
		Public Property QuoteFollowupTime() As String
			Get
				Return CType(Me(Me.m_dtqQuoteFollowup.QuoteFollowupTimeColumn), String)
			End Get
			Set
				Me(Me.m_dtqQuoteFollowup.QuoteFollowupTimeColumn) = value
			End Set
		End Property
		
	End Class
#End Region
	
End Class
