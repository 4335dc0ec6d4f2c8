' Supplies data access for the xAddresses table: SqlParameter factories, in-memory lookups over a
' typed table, a joined query by company, and the strongly typed DataTable itself. The Param and
' LikeParam functions give each parameter a name of '@' plus a column name. That lets one
' parameter object either go to a SqlCommand or be passed to the two lookup functions, which turn
' it into a DataTable.Select filter over a clsDtxAddresses. GetAddressesByCompanyID reads joined
' address rows from the database into a plain DataSet. The typed table builds its columns once and
' hands out clsDrxAddresses rows through NewRowFromBuilder.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbxAddresses

#Region " Lookup row(s) abstractly from generic DataTable "
	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Lookup the first single DataRow meeting criteria 
	''' from the passed abstract DataTable object
	''' </summary>
	''' <param name="dtTable">DataTable from which to select the row</param>
	''' <param name="aspParams">One or more SqlParameter objects</param>
	''' <returns>clsDrxAddresses DataRow object containing selected record</returns>
	''' ----------------------------------------------------------------------------
	Friend Shared Function LookupDataRowFromTable(
			ByVal dtTable As clsDtxAddresses, ByVal ParamArray aspParams() As SqlParameter
			) As clsDrxAddresses
		' Each parameter adds one "column = literal" term, and the terms are joined with AND, so a
		' row must match every parameter. With no parameters the filter is empty, Select returns
		' every row, and the first row of the table comes back.
		Dim lstrSelection As New List(Of String)	' Filter strings to combine
		Dim larrResults() As clsDrxAddresses		' Results from data select

		Try
			' Parse parameters into select filter string
			For Each lparamSql As SqlParameter In aspParams
				' The leading '@' is required because Substring(1) strips it to get the column
				' name, e.g. '@AddressID' filters on column AddressID.
				If Not lparamSql.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparamSql.ParameterName)
				End If
				' The type tests run in this order so that a String holding digits, such as "123",
				' is quoted as text before IsNumeric can treat it as a number. Example:
				' ParamAddressID(42) plus ParamAddressLine1("King's Rd") gives the filter
				' AddressID = 42 AND AddressLine1 = 'King''s Rd'.
				If TypeOf lparamSql.Value Is String Then
					' Single quotes are doubled so that a quote inside the value does not end the
					' string literal of the filter expression.
					lstrSelection.Add(lparamSql.ParameterName.Substring(1) & " = '" & CType(lparamSql.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf lparamSql.Value Is Boolean Then
					' Boolean.ToString yields True or False, which the filter expression syntax
					' reads as boolean literals.
					lstrSelection.Add(lparamSql.ParameterName.Substring(1) & " = " & CType(lparamSql.Value, Boolean).ToString())
				ElseIf TypeOf lparamSql.Value Is DateTime Then
					' Dates go between # marks and are formatted with the invariant culture, so
					' the filter text does not depend on the current thread's culture.
					lstrSelection.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, lparamSql.ParameterName.Substring(1) & " = #{0}#", lparamSql.Value))
				ElseIf IsNumeric(lparamSql.Value) Then
					' Invariant number formatting keeps the decimal separator a period whatever
					' the thread culture, so 2.5 is written as 2.5 and not 2,5.
					lstrSelection.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, lparamSql.ParameterName.Substring(1) & " = {0}", lparamSql.Value))
				ElseIf TypeOf lparamSql.Value Is Guid Then
					' Guid values are written as quoted text in their standard hyphenated form.
					lstrSelection.Add(lparamSql.ParameterName.Substring(1) & " = '" & lparamSql.Value.ToString & "'")
				Else
					' Any other value type, DBNull included, stops the lookup here. A value of
					' Nothing fails earlier, on GetType while this message is built. In both cases
					' the outer Catch wraps the error.
					Throw New ApplicationException("Cannot select by data type '" & _
					  lparamSql.Value.GetType().ToString & "' on field [" & lparamSql.ParameterName.Substring(1) & "]")
				End If
			Next lparamSql

			' Select results from data view using concatenated string
			larrResults = CType(dtTable.Select(String.Join(" AND ", lstrSelection.ToArray())), clsDrxAddresses())

			' No match gives Nothing rather than an exception, so callers must test the result for
			' Nothing before using it.
			If larrResults Is Nothing OrElse larrResults.Length = 0 Then
				Return Nothing
			Else
				Return larrResults(0)
			End If

		Catch ex As System.Threading.ThreadAbortException
			' ThreadAbortException is rethrown as is, so the abort is not wrapped into an
			' ApplicationException by the next handler.
			Throw
		Catch ex As Exception
			' Every other failure, including the ApplicationExceptions thrown above, is wrapped
			' with the method name, and the original is kept as InnerException.
			Throw New ApplicationException("clsDbxAddresses.LookupDataRowFromTable: Error filtering data in table ""xAddresses"": " & ex.Message, ex)
		End Try
	End Function

	''' ----------------------------------------------------------------------------
	''' <summary>
	''' Lookup the DataRows meeting criteria 
	''' from the passed abstract DataTable object into a new DataTable
	''' </summary>
	''' <param name="dtTable">DataTable from which to select the rows</param>
	''' <param name="aspParams">One or more SqlParameter objects</param>
	''' <returns>clsDtxAddresses DataTable object containing selected records</returns>
	''' ----------------------------------------------------------------------------
	Friend Shared Function LookupDataTableFromTable( _
			ByVal dtTable As clsDtxAddresses, ByVal ParamArray aspParams() As SqlParameter _
			) As clsDtxAddresses
		' Builds the same AND-joined filter as LookupDataRowFromTable but copies every matching
		' row into a new typed table instead of returning only the first.
		Dim lstrSelection As New List(Of String)	' Filter strings to combine
		Dim larrResults() As clsDrxAddresses		' Results from data select
		Dim ldrReturn As clsDrxAddresses			' Row to import into data table for return
		Dim ldtReturn As clsDtxAddresses			' Data table to return

		Try
			' The result table is created before filtering, so no match returns an empty table
			' with the full column set rather than Nothing.
			ldtReturn = New clsDtxAddresses

			' Parse parameters into select filter string
			For Each lparamSql As SqlParameter In aspParams
				If Not lparamSql.ParameterName.StartsWith("@") Then
					Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & lparamSql.ParameterName)
				End If
				' The type tests keep the same order and quoting rules as in
				' LookupDataRowFromTable, so both lookups read a given parameter list the same
				' way.
				If TypeOf lparamSql.Value Is String Then
					lstrSelection.Add(lparamSql.ParameterName.Substring(1) & " = '" & CType(lparamSql.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf lparamSql.Value Is Boolean Then
					lstrSelection.Add(lparamSql.ParameterName.Substring(1) & " = " & CType(lparamSql.Value, Boolean).ToString())
				ElseIf TypeOf lparamSql.Value Is DateTime Then
					lstrSelection.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, lparamSql.ParameterName.Substring(1) & " = #{0}#", lparamSql.Value))
				ElseIf IsNumeric(lparamSql.Value) Then
					lstrSelection.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, lparamSql.ParameterName.Substring(1) & " = {0}", lparamSql.Value))
				ElseIf TypeOf lparamSql.Value Is Guid Then
					lstrSelection.Add(lparamSql.ParameterName.Substring(1) & " = '" & lparamSql.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & _
					  lparamSql.Value.GetType().ToString & "' on field [" & lparamSql.ParameterName.Substring(1) & "]")
				End If
			Next lparamSql

			' Select results from data view using concatenated string
			larrResults = CType(dtTable.Select(String.Join(" AND ", lstrSelection.ToArray())), clsDrxAddresses())

			If Not larrResults Is Nothing Then
				' Import DataRows into new DataTable
				For Each ldrReturn In larrResults
					' ImportRow copies the row's values and row state into ldtReturn, so the rows
					' returned are separate objects from those in dtTable.
					ldtReturn.ImportRow(ldrReturn)
				Next ldrReturn
			End If

		Catch ex As System.Threading.ThreadAbortException
			' Rethrown unwrapped, as in LookupDataRowFromTable.
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAddresses.LookupDataTableFromTable: Error filtering data in table ""xAddresses"": " & ex.Message, ex)
		End Try

		' Reached only when no exception occurred, since every Catch above rethrows.
		Return ldtReturn
	End Function

#End Region

#Region " Helpers for Lookup SqlParameters "
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Paramaterised SqlParameter for use with a Connection object
	''' </summary>
	''' <remarks>
	''' Auto-Generated function on 31/07/2003 14:44
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function ParamAddressID(ByVal lngAddressID As Long) As SqlParameter
		Dim lparamReturn As New SqlParameter

		' The '@' prefix matters to the lookup functions, which strip it to find the column; the
		' Long value is sent as BigInt.
		lparamReturn.ParameterName = "@AddressID"
		lparamReturn.SqlDbType = System.Data.SqlDbType.BigInt
		lparamReturn.Value = lngAddressID
		Return lparamReturn
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Paramaterised SqlParameter for use with a Connection object
	''' </summary>
	''' <remarks>
	''' Auto-Generated function on 31/07/2003 14:44
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function ParamAddressLine1(ByVal strAddressLine1 As String) As SqlParameter
		Dim lparamReturn As New SqlParameter

		lparamReturn.ParameterName = "@AddressLine1"
		lparamReturn.SqlDbType = System.Data.SqlDbType.VarChar
		' Passed as is for an exact match; LikeParamAddressLine1 wraps the same text for a pattern
		' match instead.
		lparamReturn.Value = strAddressLine1
		Return lparamReturn
	End Function

	''' <summary>
	''' Builds a contains-pattern for a SQL LIKE comparison under the same parameter name as
	''' ParamAddressLine1.
	''' </summary>
	Friend Shared Function LikeParamAddressLine1(ByVal strAddressLine1 As String) As SqlParameter
		Dim lparamReturn As New SqlParameter

		lparamReturn.ParameterName = "@AddressLine1"
		lparamReturn.SqlDbType = System.Data.SqlDbType.VarChar
		' '[' is escaped first because the later replacements add brackets that must not be
		' escaped again; each wildcard character is then wrapped in brackets so it matches
		' literally. Example: "10_A" becomes "%10[_]A%", which matches any value containing 10_A.
		lparamReturn.Value = "%" & strAddressLine1.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
		Return lparamReturn
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Paramaterised SqlParameter for use with a Connection object
	''' </summary>
	''' <remarks>
	''' Auto-Generated function on 31/07/2003 14:44
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function ParamAddressLine2(ByVal strAddressLine2 As String) As SqlParameter
		Dim lparamReturn As New SqlParameter

		lparamReturn.ParameterName = "@AddressLine2"
		lparamReturn.SqlDbType = System.Data.SqlDbType.VarChar
		lparamReturn.Value = strAddressLine2
		Return lparamReturn
	End Function

	''' <summary>
	''' Same escaping and % wrapping as LikeParamAddressLine1, applied to the second address line.
	''' </summary>
	Friend Shared Function LikeParamAddressLine2(ByVal strAddressLine2 As String) As SqlParameter
		Dim lparamReturn As New SqlParameter

		lparamReturn.ParameterName = "@AddressLine2"
		lparamReturn.SqlDbType = System.Data.SqlDbType.VarChar
		lparamReturn.Value = "%" & strAddressLine2.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
		Return lparamReturn
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Paramaterised SqlParameter for use with a Connection object
	''' </summary>
	''' <remarks>
	''' Auto-Generated function on 31/07/2003 14:44
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function ParamSuburbID(ByVal lngSuburbID As Long) As SqlParameter
		Dim lparamReturn As New SqlParameter

		' Same shape as ParamAddressID: '@' plus the column name, with BigInt for a Long ID.
		lparamReturn.ParameterName = "@SuburbID"
		lparamReturn.SqlDbType = System.Data.SqlDbType.BigInt
		lparamReturn.Value = lngSuburbID
		Return lparamReturn
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Paramaterised SqlParameter for use with a Connection object
	''' </summary>
	''' <remarks>
	''' Auto-Generated function on 31/07/2003 14:44
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function ParamStateID(ByVal lngStateID As Long) As SqlParameter
		Dim lparamReturn As New SqlParameter

		lparamReturn.ParameterName = "@StateID"
		lparamReturn.SqlDbType = System.Data.SqlDbType.BigInt
		lparamReturn.Value = lngStateID
		Return lparamReturn
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Paramaterised SqlParameter for use with a Connection object
	''' </summary>
	''' <remarks>
	''' Auto-Generated function on 31/07/2003 14:44
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function ParamAddressTypeID(ByVal lngAddressTypeID As Long) As SqlParameter
		Dim lparamReturn As New SqlParameter

		lparamReturn.ParameterName = "@AddressTypeID"
		lparamReturn.SqlDbType = System.Data.SqlDbType.BigInt
		lparamReturn.Value = lngAddressTypeID
		Return lparamReturn
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Paramaterised SqlParameter for use with a Connection object
	''' </summary>
	''' <remarks>
	''' Auto-Generated function on 31/07/2003 14:44
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function ParamPostcodeID(ByVal lngPostcodeID As Long) As SqlParameter
		Dim lparamReturn As New SqlParameter

		lparamReturn.ParameterName = "@PostcodeID"
		lparamReturn.SqlDbType = System.Data.SqlDbType.BigInt
		lparamReturn.Value = lngPostcodeID
		Return lparamReturn
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Paramaterised SqlParameter for use with a Connection object
	''' </summary>
	''' <remarks>
	''' Auto-Generated function on 31/07/2003 14:44
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function ParamCountryID(ByVal lngCountryID As Long) As SqlParameter
		Dim lparamReturn As New SqlParameter

		lparamReturn.ParameterName = "@CountryID"
		lparamReturn.SqlDbType = System.Data.SqlDbType.BigInt
		lparamReturn.Value = lngCountryID
		Return lparamReturn
	End Function
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Paramaterised SqlParameter for use with a Connection object
	''' </summary>
	''' <remarks>
	''' Auto-Generated function on 31/07/2003 14:44
	''' </remarks>
	''' -----------------------------------------------------------------------------
	Friend Shared Function ParamCompanyID(ByVal lngCompanyID As Long) As SqlParameter
		Dim lparamReturn As New SqlParameter

		' GetAddressesByCompanyID filters on the same @CompanyID name but adds its own parameter
		' through AddWithValue rather than calling this function.
		lparamReturn.ParameterName = "@CompanyID"
		lparamReturn.SqlDbType = System.Data.SqlDbType.BigInt
		lparamReturn.Value = lngCompanyID
		Return lparamReturn
	End Function
#End Region

#Region " Table-specific Queries "
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns a <see cref="DataSet"/>
	''' of the addresses of the given company, with their type, suburb,
	''' postcode, state and country names
	''' </summary>
	''' <param name="lngCompanyID">Company whose addresses to retrieve</param>
	''' <returns>A <see cref="DataSet"/> populated with address data</returns>
	''' -----------------------------------------------------------------------------
	Friend Shared Function GetAddressesByCompanyID(ByVal lngCompanyID As Long) As DataSet
		' Runs one parameterised query that joins each address to its lookup tables, so the result
		' carries names where the typed table holds only IDs.
		Dim lstrSQL As String					' SQL statement
		Dim ldsReturn As DataSet				' DataSet object to return
		Dim ldadData As SqlDataAdapter			' DataAdapter used to load DataSet
		Dim lcnDB As SqlConnection				' Database connection
		Dim lcmdCommand As SqlCommand			' Command object used to load DataAdapter

		Try
			' Build SQL statement
			lstrSQL = "SELECT xAddresses.[AddressID], xAddressTypes.[AddressTypeName], " _
				& "xAddresses.[AddressLine1], xAddresses.[AddressLine2], xSuburbs.[SuburbName], xPostcodes.[PostcodeNumber], xStates.[StateName], xCountries.[CountryName]"
			lstrSQL &= " FROM [xAddresses]"
			' Each INNER JOIN drops any address whose type, suburb, state, postcode or country has
			' no matching row, so such addresses are absent from the result.
			lstrSQL &= " INNER JOIN [xAddressTypes] ON xAddresses.[AddressTypeID] = xAddressTypes.[AddressTypeID]"
			lstrSQL &= " INNER JOIN [xSuburbs] ON xAddresses.[SuburbID] = xSuburbs.[SuburbID]"
			lstrSQL &= " INNER JOIN [xStates] ON xAddresses.[StateID] = xStates.[StateID]"
			lstrSQL &= " INNER JOIN [xPostcodes] ON xAddresses.[PostcodeID] = xPostcodes.[PostcodeID]"
			lstrSQL &= " INNER JOIN [xCountries] ON xAddresses.[CountryID] = xCountries.[CountryID]"
			' The company ID reaches the server as a parameter value, not as text inside the SQL
			' string.
			lstrSQL &= " WHERE xAddresses.[CompanyID]=@CompanyID"

			' Initialise database connection
			lcnDB = New SqlConnection(g_strConnectionString)

			' The nested Using blocks dispose of the adapter, command and connection in reverse
			' order of creation, even when Fill throws.
			Using lcnDB
				lcnDB.Open()

				' Initialise database command
				lcmdCommand = New SqlCommand(lstrSQL, lcnDB)

				Using lcmdCommand
					' The timeout is in seconds.
					lcmdCommand.CommandTimeout = 30

					' Define parameters
					lcmdCommand.Parameters.AddWithValue("@CompanyID", lngCompanyID)

					' Initialise data adapter
					ldadData = New SqlDataAdapter(lcmdCommand)

					Using ldadData
						' Initialise DataSet and fill from data adapter
						ldsReturn = New DataSet
						' Fill names the result table xAddresses, with the eight columns selected
						' above in that order, so callers must look the rows up under that name.
						ldadData.Fill(ldsReturn, "xAddresses")
					End Using
				End Using
				lcnDB.Close()
			End Using
		Catch ex As Exception
			' Connection, SQL and fill errors all reach the caller as an ApplicationException
			' carrying the method name and the original exception; unlike the lookups,
			' ThreadAbortException gets no separate handler here.
			Throw New ApplicationException("clsDbxAddresses.GetAddressesByCompanyID: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
		End Try
		' Return the DataSet object
		Return ldsReturn

	End Function

#End Region

#Region " Strongly typed DataTable "
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Strongly typed DataTable for table "xAddresses"
	''' </summary>
	''' -----------------------------------------------------------------------------
	Friend Class clsDtxAddresses
		Inherits TypedTableBase(Of clsDrxAddresses)

		''' <summary>
		''' These fields hold the DataColumn objects: InitClass creates them, InitVars binds them
		''' again by name, and the typed row properties read them through the public Column
		''' properties.
		''' </summary>
		Private m_dcAddressID As DataColumn
		Private m_dcAddressLine1 As DataColumn
		Private m_dcAddressLine2 As DataColumn
		Private m_dcSuburbID As DataColumn
		Private m_dcStateID As DataColumn
		Private m_dcAddressTypeID As DataColumn
		Private m_dcPostcodeID As DataColumn
		Private m_dcCountryID As DataColumn
		Private m_dcCompanyID As DataColumn

		''' <summary>
		''' Typed forms of the base row events, raised from the On overrides below after the base
		''' event has run.
		''' </summary>
		Public Event xAddressesRowChanging As xAddressesRowChangeEventHandler
		Public Event xAddressesRowChanged As xAddressesRowChangeEventHandler
		Public Event xAddressesRowDeleting As xAddressesRowChangeEventHandler
		Public Event xAddressesRowDeleted As xAddressesRowChangeEventHandler

		Public Delegate Sub xAddressesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxAddressesRowChangeEventArgs)

		''' <summary>
		''' BeginInit and EndInit bracket InitClass, so the nine columns are added as one
		''' initialisation step.
		''' </summary>
		Public Sub New()
			Me.TableName = "xAddresses"
			Me.BeginInit()
			Me.InitClass()
			Me.EndInit()
		End Sub

		''' <summary>
		''' Copies only table-level settings and neither adds columns nor sets the column fields, so
		''' InitVars must run once columns exist. table.DataSet must not be Nothing, because each
		''' comparison reads it.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			Me.TableName = table.TableName
			' CaseSensitive, Locale and Namespace are copied only where the source table differs
			' from its DataSet, so settings the source only inherits are not fixed on this table.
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

		''' <summary>
		''' The base constructor restores the table from serialized data, and InitVars then binds
		''' the column fields to the restored columns by name.
		''' </summary>
		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			Me.InitVars()
		End Sub

		Public ReadOnly Property AddressIDColumn() As DataColumn
			Get
				Return m_dcAddressID
			End Get
		End Property

		Public ReadOnly Property AddressLine1Column() As DataColumn
			Get
				Return m_dcAddressLine1
			End Get
		End Property

		Public ReadOnly Property AddressLine2Column() As DataColumn
			Get
				Return m_dcAddressLine2
			End Get
		End Property

		Public ReadOnly Property SuburbIDColumn() As DataColumn
			Get
				Return m_dcSuburbID
			End Get
		End Property

		Public ReadOnly Property StateIDColumn() As DataColumn
			Get
				Return m_dcStateID
			End Get
		End Property

		Public ReadOnly Property AddressTypeIDColumn() As DataColumn
			Get
				Return m_dcAddressTypeID
			End Get
		End Property

		Public ReadOnly Property PostcodeIDColumn() As DataColumn
			Get
				Return m_dcPostcodeID
			End Get
		End Property

		Public ReadOnly Property CountryIDColumn() As DataColumn
			Get
				Return m_dcCountryID
			End Get
		End Property

		Public ReadOnly Property CompanyIDColumn() As DataColumn
			Get
				Return m_dcCompanyID
			End Get
		End Property

		''' <summary>
		''' Counts every row in the collection, including rows marked Deleted.
		''' </summary>
		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' The index runs from 0 to Count - 1; the cast holds because NewRowFromBuilder creates
		''' every row as a clsDrxAddresses.
		''' </summary>
		Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrxAddresses
			Get
				Return CType(Me.Rows(index), clsDrxAddresses)
			End Get
		End Property

		Public Sub AddxAddressesRow(ByVal row As clsDrxAddresses)
			Me.Rows.Add(row)
		End Sub

		Public Function AddxAddressesRow(ByVal AddressID As Long, ByVal AddressLine1 As String, ByVal AddressLine2 As String, _
				ByVal SuburbID As Long, ByVal StateID As Long, ByVal AddressTypeID As Long, ByVal PostcodeID As Long, _
				ByVal CountryID As Long, ByVal CompanyID As Long) As clsDrxAddresses
			Dim ldrNew As clsDrxAddresses = CType(Me.NewRow(), clsDrxAddresses)
			' Values must follow the column order set in InitClass: AddressID, AddressLine1,
			' AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID.
			' Any other order puts values in the wrong columns or fails type conversion.
			Dim larrValues() As Object = New Object() {AddressID, AddressLine1, AddressLine2, SuburbID, StateID, AddressTypeID, PostcodeID, CountryID, CompanyID}
			ldrNew.ItemArray = larrValues
			' Rows.Add checks each column's AllowDBNull = False, so a row left with a null cell is
			' rejected here.
			Me.Rows.Add(ldrNew)
			Return ldrNew
		End Function

		Public Overrides Function Clone() As DataTable
			' InitVars binds the column fields again, by name, to the clone's own columns.
			Dim ldtClone As clsDtxAddresses = CType(MyBase.Clone(), clsDtxAddresses)
			ldtClone.InitVars()
			Return ldtClone
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			' The base class calls this whenever it needs a new, empty table of this type, for
			' example during Clone.
			Return New clsDtxAddresses
		End Function

		''' <summary>
		''' Columns(name) returns Nothing for an unknown name, so the FieldName constants must match
		''' the column names given in InitClass.
		''' </summary>
		Friend Sub InitVars()
			m_dcAddressID = Me.Columns(FieldNameAddressID)
			m_dcAddressLine1 = Me.Columns(FieldNameAddressLine1)
			m_dcAddressLine2 = Me.Columns(FieldNameAddressLine2)
			m_dcSuburbID = Me.Columns(FieldNameSuburbID)
			m_dcStateID = Me.Columns(FieldNameStateID)
			m_dcAddressTypeID = Me.Columns(FieldNameAddressTypeID)
			m_dcPostcodeID = Me.Columns(FieldNamePostcodeID)
			m_dcCountryID = Me.Columns(FieldNameCountryID)
			m_dcCompanyID = Me.Columns(FieldNameCompanyID)
		End Sub

		''' <summary>
		''' Every column is non-nullable and mapped as an XML element; the IDs are Long and the two
		''' address lines are String.
		''' </summary>
		Private Sub InitClass()
			m_dcAddressID = New DataColumn(FieldNameAddressID, GetType(Long), Nothing, MappingType.Element)
			m_dcAddressID.AllowDBNull = False
			Me.Columns.Add(m_dcAddressID)
			m_dcAddressLine1 = New DataColumn(FieldNameAddressLine1, GetType(String), Nothing, MappingType.Element)
			m_dcAddressLine1.AllowDBNull = False
			Me.Columns.Add(m_dcAddressLine1)
			m_dcAddressLine2 = New DataColumn(FieldNameAddressLine2, GetType(String), Nothing, MappingType.Element)
			m_dcAddressLine2.AllowDBNull = False
			Me.Columns.Add(m_dcAddressLine2)
			m_dcSuburbID = New DataColumn(FieldNameSuburbID, GetType(Long), Nothing, MappingType.Element)
			m_dcSuburbID.AllowDBNull = False
			Me.Columns.Add(m_dcSuburbID)
			m_dcStateID = New DataColumn(FieldNameStateID, GetType(Long), Nothing, MappingType.Element)
			m_dcStateID.AllowDBNull = False
			Me.Columns.Add(m_dcStateID)
			m_dcAddressTypeID = New DataColumn(FieldNameAddressTypeID, GetType(Long), Nothing, MappingType.Element)
			m_dcAddressTypeID.AllowDBNull = False
			Me.Columns.Add(m_dcAddressTypeID)
			m_dcPostcodeID = New DataColumn(FieldNamePostcodeID, GetType(Long), Nothing, MappingType.Element)
			m_dcPostcodeID.AllowDBNull = False
			Me.Columns.Add(m_dcPostcodeID)
			m_dcCountryID = New DataColumn(FieldNameCountryID, GetType(Long), Nothing, MappingType.Element)
			m_dcCountryID.AllowDBNull = False
			Me.Columns.Add(m_dcCountryID)
			m_dcCompanyID = New DataColumn(FieldNameCompanyID, GetType(Long), Nothing, MappingType.Element)
			m_dcCompanyID.AllowDBNull = False
			Me.Columns.Add(m_dcCompanyID)
		End Sub

		Public Function NewxAddressesRow() As clsDrxAddresses
			' The new row stays detached until it is passed to AddxAddressesRow.
			Return CType(Me.NewRow(), clsDrxAddresses)
		End Function

		''' <summary>
		''' The base class calls this for each new row, which is what makes all rows of this table
		''' clsDrxAddresses.
		''' </summary>
		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			Return New clsDrxAddresses(builder)
		End Function

		Protected Overrides Function GetRowType() As Type
			Return GetType(clsDrxAddresses)
		End Function

		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanged(e)
			' xAddressesRowChangedEvent is the backing delegate VB creates for the event; testing
			' it avoids building the event arguments when no handler is attached.
			If Not xAddressesRowChangedEvent Is Nothing Then
				RaiseEvent xAddressesRowChanged(Me, New clsDtxAddressesRowChangeEventArgs(CType(e.Row, clsDrxAddresses), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			If Not xAddressesRowChangingEvent Is Nothing Then
				RaiseEvent xAddressesRowChanging(Me, New clsDtxAddressesRowChangeEventArgs(CType(e.Row, clsDrxAddresses), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			If Not xAddressesRowDeletedEvent Is Nothing Then
				RaiseEvent xAddressesRowDeleted(Me, New clsDtxAddressesRowChangeEventArgs(CType(e.Row, clsDrxAddresses), e.Action))
			End If
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			If Not xAddressesRowDeletingEvent Is Nothing Then
				RaiseEvent xAddressesRowDeleting(Me, New clsDtxAddressesRowChangeEventArgs(CType(e.Row, clsDrxAddresses), e.Action))
			End If
		End Sub

		''' <summary>
		''' Rows.Remove takes the row out at once, unlike DataRow.Delete, so no Deleted row is left
		''' behind for a later database update.
		''' </summary>
		Public Sub RemovexAddressesRow(ByVal row As clsDrxAddresses)
			Me.Rows.Remove(row)
		End Sub
	End Class
#End Region

End Class
