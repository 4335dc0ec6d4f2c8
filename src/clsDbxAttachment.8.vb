' Handles the xAttachment table, both in SQL Server and in memory. Delete turns SqlParameters into
' a parameterised DELETE. The two lookup functions turn the same kind of parameters into a
' DataTable.Select expression over a typed table. The Param factories build parameters whose names
' are "@" plus a column name, and Delete and the lookups strip that "@" back off to get the
' column, so each parameter name must match a column. The typed table creates its rows through
' NewRowFromBuilder, and every cast to clsDrxAttachment in the file depends on that.
Imports System.Data.SqlClient
Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbxAttachment

#Region "Delete Functions"

	Friend Shared Sub Delete(scConnection As SqlConnection, stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

		Try
			Dim strDeleteSQL As String
			Dim slParams As New List(Of String)

			strDeleteSQL = "DELETE FROM [xAttachment]"
			For Each p In aspParams
				' The name serves twice, once as the placeholder and once, after trimming, as the
				' column name. Trim("@"c) removes "@" from both ends.
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				slParams.Add("[" & p.ParameterName.Trim("@"c) & "] = " & p.ParameterName)
			Next

			If slParams.Count > 0 Then strDeleteSQL = strDeleteSQL & " WHERE " & Join(slParams.ToArray, " AND ")

			Using sqlCommand As New SqlCommand(strDeleteSQL, scConnection, stTransaction)
				sqlCommand.CommandTimeout = 30
				' Values go to the server as typed parameters and never into the SQL text. Only
				' the names shape the statement.
				sqlCommand.Parameters.AddRange(aspParams)
				sqlCommand.ExecuteNonQuery()
			End Using
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.Delete: Error deleting data from table ""xAttachment"": " & ex.Message, ex)
		End Try

	End Sub
#End Region

#Region "Filter Functions"
	''' <summary>
	''' Returns the first row that matches every parameter, or Nothing if none does. Other matches
	''' are ignored. With no parameters the filter is an empty string, which Select treats as
	''' matching every row.
	''' </summary>
	Friend Shared Function LookupDataRowFromTable(dtTable As clsDtxAttachment, ByVal ParamArray aspParams() As SqlParameter) As clsDrxAttachment
		Dim sFilter As New List(Of String)

		Try
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				' String is tested before IsNumeric, so a string such as "12" stays quoted instead
				' of becoming a number. Single quotes are doubled, so "a'b.txt" becomes
				' AttachmentFileName = 'a''b.txt'.
				If TypeOf (p.Value) Is String Then
					sFilter.Add(p.ParameterName.Substring(1) & " = '" & CType(p.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf (p.Value) Is Boolean Then
					' Concatenation renders the Boolean as True or False, which the expression
					' syntax accepts unquoted.
					sFilter.Add(p.ParameterName.Substring(1) & " = " & CType(p.Value, Boolean))
				ElseIf TypeOf (p.Value) Is DateTime Then
					' Dates are written in invariant format inside # delimiters, so the current
					' culture cannot change how the filter parses.
					sFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, p.ParameterName.Substring(1) & " = #{0}#", p.Value))
				ElseIf IsNumeric(p.Value) Then
					sFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, p.ParameterName.Substring(1) & " = {0}", p.Value))
				ElseIf TypeOf (p.Value) Is Guid Then
					sFilter.Add(p.ParameterName.Substring(1) & " = '" & p.Value.ToString & "'")
				Else
					' DBNull falls through to this branch and gets this message. A Nothing value
					' fails on GetType, and the catch below wraps that error.
					Throw New ApplicationException("Cannot select by data type '" & p.Value.GetType.ToString & "' on field [" & p.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim drResults() As clsDrxAttachment = dtTable.Select(String.Join(" AND ", sFilter.ToArray))

			If drResults Is Nothing OrElse drResults.Length = 0 Then
				Return Nothing
			Else
				Return drResults(0)
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.LookupDataRowFromTable: Error filtering data in table ""xAttachment"": " & ex.Message, ex)
		End Try
	End Function

	''' <summary>
	''' Uses the same filter rules as LookupDataRowFromTable, but copies every match into a new
	''' clsDtxAttachment. The source table is not modified. If nothing matches, the result is an
	''' empty table that still has all four columns.
	''' </summary>
	Friend Shared Function LookupDataTableFromTable(dtTable As clsDtxAttachment, ParamArray aspParams() As SqlParameter) As clsDtxAttachment
		Dim sFilter As New List(Of String)
		Dim dtResult As clsDtxAttachment

		Try
			dtResult = New clsDtxAttachment
			For Each p In aspParams
				If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)
				If TypeOf (p.Value) Is String Then
					sFilter.Add(p.ParameterName.Substring(1) & " = '" & CType(p.Value, String).Replace("'", "''") & "'")
				ElseIf TypeOf (p.Value) Is Boolean Then
					sFilter.Add(p.ParameterName.Substring(1) & " = " & CType(p.Value, Boolean))
				ElseIf TypeOf (p.Value) Is DateTime Then
					sFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, p.ParameterName.Substring(1) & " = #{0}#", p.Value))
				ElseIf IsNumeric(p.Value) Then
					sFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, p.ParameterName.Substring(1) & " = {0}", p.Value))
				ElseIf TypeOf (p.Value) Is Guid Then
					sFilter.Add(p.ParameterName.Substring(1) & " = '" & p.Value.ToString & "'")
				Else
					Throw New ApplicationException("Cannot select by data type '" & p.Value.GetType.ToString & "' on field [" & p.ParameterName.Substring(1) & "]")
				End If
			Next
			Dim drResults() As clsDrxAttachment = dtTable.Select(String.Join(" AND ", sFilter.ToArray))

			If drResults IsNot Nothing Then
				For Each dr As clsDrxAttachment In drResults
					' ImportRow copies the values and the row state into dtResult, leaving the
					' original row in dtTable.
					dtResult.ImportRow(dr)
				Next
			End If
		Catch ex As System.Threading.ThreadAbortException
			Throw
		Catch ex As Exception
			Throw New ApplicationException("clsDbxAttachment.LookupDataTableFromTable: Error filtering data in table ""xAttachment"": " & ex.Message, ex)
		End Try

		Return dtResult

	End Function
#End Region

#Region "Table Functions"
	''' <summary>
	''' A typed table with four columns, none of which allows nulls. The m_dc fields cache the
	''' columns so that row properties can index by DataColumn instead of by name.
	''' </summary>
	Friend Class clsDtxAttachment
		Inherits TypedTableBase(Of clsDrxAttachment)

		Private m_dcAttachmentID As DataColumn
		Private m_dcForeignID As DataColumn
		Private m_dcAttachmentFileName As DataColumn
		Private m_dcAttachmentTypeID As DataColumn

		Public Sub New()
			MyBase.New
			TableName = "xAttachment"
			' InitClass runs between BeginInit and EndInit, so the columns are added as one
			' initialisation step.
			BeginInit
			InitClass
			EndInit
		End Sub

		''' <summary>
		''' Copies only table-level settings such as name, case sensitivity, locale, namespace,
		''' prefix and capacity, and adds no columns. It reads table.DataSet, so the source table
		''' must belong to a DataSet.
		''' </summary>
		Friend Sub New(ByVal table As DataTable)
			MyBase.New
			TableName = table.TableName
			If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
				CaseSensitive = table.CaseSensitive
			End If
			If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
				Locale = table.Locale
			End If
			If (table.Namespace <> table.DataSet.Namespace) Then
				Me.Namespace = table.Namespace
			End If
			Prefix = table.Prefix
			MinimumCapacity = table.MinimumCapacity
		End Sub

		Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
			MyBase.New(info, context)
			' The columns come from the serialized data, so the fields are re-bound to them
			' instead of being created anew.
			InitVars
		End Sub

		Public ReadOnly Property AttachmentIDColumn() As DataColumn
			Get
				Return m_dcAttachmentID
			End Get
		End Property

		Public ReadOnly Property ForeignIDColumn() As DataColumn
			Get
				Return m_dcForeignID
			End Get
		End Property

		Public ReadOnly Property AttachmentFileNameColumn() As DataColumn
			Get
				Return m_dcAttachmentFileName
			End Get
		End Property

		Public ReadOnly Property AttachmentTypeIDColumn() As DataColumn
			Get
				Return m_dcAttachmentTypeID
			End Get
		End Property

		Public ReadOnly Property Count() As Integer
			Get
				Return Me.Rows.Count
			End Get
		End Property

		''' <summary>
		''' The cast holds because NewRowFromBuilder makes every row a clsDrxAttachment.
		''' </summary>
		Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxAttachment
			Get
				Return CType(Me.Rows(index), clsDrxAttachment)
			End Get
		End Property

		Public Event xAttachmentRowChanging As xAttachmentRowChangeEventHandler

		Public Event xAttachmentRowChanged As xAttachmentRowChangeEventHandler

		Public Event xAttachmentRowDeleting As xAttachmentRowChangeEventHandler

		Public Event xAttachmentRowDeleted As xAttachmentRowChangeEventHandler

		Public Overloads Sub AddxAttachmentRow(ByVal row As clsDrxAttachment)
			Me.Rows.Add(row)
		End Sub

		Public Overloads Function AddxAttachmentRow(ByVal AttachmentID As Long, ByVal ForeignID As Short, ByVal AttachmentFileName As String, ByVal AttachmentTypeID As Long) As clsDrxAttachment
			Dim rowDrxAttachment As clsDrxAttachment = CType(Me.NewRow, clsDrxAttachment)

			' The array order must match the column order set in InitClass, because ItemArray
			' assigns values by position. For example, (7, 3, "a.txt", 2) sets AttachmentID=7,
			' ForeignID=3, AttachmentFileName="a.txt" and AttachmentTypeID=2.
			Dim columnValuesArray() As Object = New Object() {AttachmentID, ForeignID, AttachmentFileName, AttachmentTypeID}
			rowDrxAttachment.ItemArray = columnValuesArray
			Me.Rows.Add(rowDrxAttachment)
			Return rowDrxAttachment
		End Function

		Public Overrides Function Clone() As DataTable
			' The base Clone copies the columns. InitVars then points the fields at the clone's
			' own columns, so the clone's accessors stop referring to the original table's
			' columns.
			Dim cln As clsDtxAttachment = CType(MyBase.Clone, clsDtxAttachment)
			cln.InitVars
			Return cln
		End Function

		Protected Overrides Function CreateInstance() As DataTable
			' The base class calls this when it needs a new table of the same kind, such as during
			' Clone, so copies remain clsDtxAttachment.
			Return New clsDtxAttachment
		End Function

		''' <summary>
		''' Looks up each column by its field-name constant. A column that is absent leaves its
		''' field as Nothing.
		''' </summary>
		Friend Sub InitVars()
			m_dcAttachmentID = Me.Columns(FieldNameAttachmentID)
			m_dcForeignID = Me.Columns(FieldNameForeignID)
			m_dcAttachmentFileName = Me.Columns(FieldNameAttachmentFileName)
			m_dcAttachmentTypeID = Me.Columns(FieldNameAttachmentTypeID)
		End Sub

		Private Sub InitClass()
			m_dcAttachmentID = New DataColumn(FieldNameAttachmentID, GetType(Long), Nothing, System.Data.MappingType.Element)
			' Because none of the columns allows nulls, a row added without a value in every
			' column fails with NoNullAllowedException.
			m_dcAttachmentID.AllowDBNull = False
			Me.Columns.Add(m_dcAttachmentID)

			m_dcForeignID = New DataColumn(FieldNameForeignID, GetType(System.Int16), Nothing, System.Data.MappingType.Element)
			m_dcForeignID.AllowDBNull = False
			Me.Columns.Add(m_dcForeignID)

			m_dcAttachmentFileName = New DataColumn(FieldNameAttachmentFileName, GetType(System.String), Nothing, System.Data.MappingType.Element)
			m_dcAttachmentFileName.AllowDBNull = False
			Me.Columns.Add(m_dcAttachmentFileName)

			m_dcAttachmentTypeID = New DataColumn(FieldNameAttachmentTypeID, GetType(Long), Nothing, System.Data.MappingType.Element)
			m_dcAttachmentTypeID.AllowDBNull = False
			Me.Columns.Add(m_dcAttachmentTypeID)
		End Sub

		Public Function NewxAttachmentRow() As clsDrxAttachment
			Return CType(Me.NewRow, clsDrxAttachment)
		End Function

		Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
			' This override makes NewRow and NewxAttachmentRow produce the typed row class.
			Return New clsDrxAttachment(builder)
		End Function

		Protected Overrides Function GetRowType() As System.Type
			Return GetType(clsDrxAttachment)
		End Function

		Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
			' The base handler runs first, then the typed event is raised with the row already
			' cast.
			MyBase.OnRowChanged(e)
			RaiseEvent xAttachmentRowChanged(Me, New clsDtxAttachmentRowChangeEventArgs(CType(e.Row, clsDrxAttachment), e.Action))
		End Sub

		Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowChanging(e)
			RaiseEvent xAttachmentRowChanging(Me, New clsDtxAttachmentRowChangeEventArgs(CType(e.Row, clsDrxAttachment), e.Action))
		End Sub

		Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleted(e)
			RaiseEvent xAttachmentRowDeleted(Me, New clsDtxAttachmentRowChangeEventArgs(CType(e.Row, clsDrxAttachment), e.Action))
		End Sub

		Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
			MyBase.OnRowDeleting(e)
			RaiseEvent xAttachmentRowDeleting(Me, New clsDtxAttachmentRowChangeEventArgs(CType(e.Row, clsDrxAttachment), e.Action))
		End Sub

		Public Sub RemovexAttachmentRow(ByVal row As clsDrxAttachment)
			Me.Rows.Remove(row)
		End Sub

		Public Delegate Sub xAttachmentRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxAttachmentRowChangeEventArgs)

	End Class

	''' <summary>
	''' Typed accessors over a row. The owning table is cached when the row is built so that each
	''' property can reach the column objects.
	''' </summary>
	Friend Class clsDrxAttachment
		Inherits DataRow

		Private m_dtxAttachment As clsDtxAttachment

		Friend Sub New(ByVal rb As DataRowBuilder)
			MyBase.New(rb)
			m_dtxAttachment = CType(Me.Table, clsDtxAttachment)
		End Sub

		Public Property AttachmentID() As Long
			Get
				' A row from NewxAttachmentRow holds DBNull until it is assigned, so reading a
				' property before setting it throws InvalidCastException.
				Return CType(Me(m_dtxAttachment.AttachmentIDColumn), Long)
			End Get
			Set(ByVal value As Long)
				Me(m_dtxAttachment.AttachmentIDColumn) = value
			End Set
		End Property

		Public Property ForeignID() As Short
			Get
				Return CType(Me(m_dtxAttachment.ForeignIDColumn), Short)
			End Get
			Set(ByVal value As Short)
				Me(m_dtxAttachment.ForeignIDColumn) = value
			End Set
		End Property

		Public Property AttachmentFileName() As String
			Get
				Return CType(Me(m_dtxAttachment.AttachmentFileNameColumn), String)
			End Get
			Set(ByVal value As String)
				Me(m_dtxAttachment.AttachmentFileNameColumn) = value
			End Set
		End Property

		Public Property AttachmentTypeID() As Long
			Get
				Return CType(Me(m_dtxAttachment.AttachmentTypeIDColumn), Long)
			End Get
			Set(ByVal value As Long)
				Me(m_dtxAttachment.AttachmentTypeIDColumn) = value
			End Set
		End Property

	End Class

	''' <summary>
	''' Carries the typed row and the DataRowAction to handlers of the four table events.
	''' </summary>
	Friend Class clsDtxAttachmentRowChangeEventArgs
		Inherits EventArgs

		Private eventRow As clsDrxAttachment
		Private eventAction As DataRowAction

		Public Sub New(ByVal row As clsDrxAttachment, ByVal action As DataRowAction)
			MyBase.New
			eventRow = row
			eventAction = action
		End Sub

		Public ReadOnly Property Row() As clsDrxAttachment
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

#Region "Param Functions"

	Friend Shared Function ParamAttachmentID(lngAttachmentID As Long) As SqlParameter
		Return New SqlParameter With {
			.ParameterName = "@AttachmentID",
			.SqlDbType = SqlDbType.BigInt,
			.Value = lngAttachmentID
		}
	End Function

	Friend Shared Function ParamForeignID(shtForeignID As Short) As SqlParameter
		Return New SqlParameter With {
			.ParameterName = "@ForeignID",
			.SqlDbType = SqlDbType.SmallInt,
			.Value = shtForeignID
		}
	End Function

	Friend Shared Function ParamAttachmentFileName(strAttachmentFileName As String) As SqlParameter
		Return New SqlParameter With {
			.ParameterName = "@AttachmentFileName",
			.SqlDbType = SqlDbType.VarChar,
			.Value = strAttachmentFileName
		}
	End Function

	Friend Shared Function LikeParamAttachmentFileName(strAttachmentFileName As String) As SqlParameter
		' Escapes the SQL Server LIKE wildcards by bracketing them, then wraps the result in % for
		' a contains match. For example, "5%_a[1" becomes "%5[%][_]a[[]1%". "[" is replaced first
		' so the brackets added by the later replacements are not escaped again. The argument must
		' not be Nothing, because Replace is called on it.
		Return New SqlParameter With {
			.ParameterName = "@AttachmentFileName",
			.SqlDbType = SqlDbType.VarChar,
			.Value = "%" & strAttachmentFileName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
		}
	End Function

	Friend Shared Function ParamAttachmentTypeID(lngAttachmentTypeID As Long) As SqlParameter
		Return New SqlParameter With {
			.ParameterName = "@AttachmentTypeID",
			.SqlDbType = SqlDbType.BigInt,
			.Value = lngAttachmentTypeID
		}
	End Function

#End Region

End Class
