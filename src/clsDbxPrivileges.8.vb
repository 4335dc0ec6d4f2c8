' Deletes rows from the SQL table xPrivileges and filters in-memory copies of it. It also defines
' the typed DataTable, DataRow and event-args types that hold those rows. The Param builders
' create SqlParameters named "@" plus a column name. Delete turns each parameter into a
' parameterised WHERE test, while the two Lookup methods turn each parameter's value into a
' literal in a DataTable.Select expression. Several parameters are always combined with AND. The
' typed table finds its columns through the field-name members of clsDbxPrivileges, and its rows
' are always created as clsDrxPrivileges, which the Lookup methods rely on when they cast Select
' results.
Option Strict On
Option Explicit On
Option Compare Binary

Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Runtime.Serialization



Partial Friend NotInheritable Class clsDbxPrivileges

   Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)

      Try

         '--- local variable(s)
         Dim strSQL As String
         ' Holds one "[column] = @column" test per parameter, in parameter order, later joined
         ' with AND.
         Dim asSearch As New List(Of String)

         '--- construct the SQL delete statement, filtering using the specified parameters
         strSQL = "DELETE FROM [xPrivileges]"

         '--- loop through the parameters
         For Each p As SqlParameter In aspParams

            '--- ensure param name is prefixed with the '@' symbol
            If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

            '--- add this parameter to the WHERE clause of the SQL statement
            asSearch.Add("[" & p.ParameterName.Trim(New Char() {"@"c}) & "] = " & p.ParameterName)

         Next

         '--- add the WHERE clause to the SQL statement
         If asSearch.Count > 0 Then strSQL &= " WHERE " & Join(asSearch.ToArray, " AND ")

         '--- create the SQL command using this string
         Using cmd As New SqlCommand(strSQL, scConnection, stTransaction)

            '--- set command timeout
            cmd.CommandTimeout = 30

            '--- add params to command
            cmd.Parameters.AddRange(aspParams)

            '--- execute command
            cmd.ExecuteNonQuery()

         End Using

      Catch excThreadAbort As Threading.ThreadAbortException

         ' A thread abort is rethrown unchanged so it is not wrapped like the errors below.
         Throw

      Catch exc As Exception

         ' Every other failure, including the missing-'@' check above, is rewrapped with the table
         ' name, and the original is kept as the inner exception.
         Throw New ApplicationException("clsDbxPrivileges.Delete: Error deleting data from table ""xPrivileges"": " & exc.Message, exc)

      End Try

   End Sub

   ''' <summary>
   ''' Searches only the given in-memory table, not the database, and returns the first matching row
   ''' or Nothing. Each value becomes a literal picked by its runtime type. Strings are quoted with
   ''' embedded quotes doubled, Booleans become True/False, dates go between #...# in invariant
   ''' format, numbers use invariant format, and Guids are quoted. Strings are tested before
   ''' IsNumeric, so the value "5" gives PrivilegeDescription = '5'. A DBNull value falls through to
   ''' the unsupported-type error. With no parameters the filter is empty, Select returns all rows,
   ''' and the first row comes back.
   ''' </summary>
   Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxPrivileges, ByVal ParamArray aspParams() As SqlParameter) As clsDrxPrivileges

      '--- local variables
      Dim aryFilters As New List(Of String)

      Try

         '--- add search params
         For Each p As SqlParameter In aspParams

            '--- ensure param name is prefixed with the '@' symbol
            If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

            '--- add this as a filter using the data type
            If TypeOf p.Value Is String Then

               ' if value type is string...
               aryFilters.Add(p.ParameterName.Substring(1) & " = '" & CStr(p.Value).Replace("'", "''") & "'")

            ElseIf TypeOf p.Value Is Boolean Then

               ' if value type is boolean...
               aryFilters.Add(p.ParameterName.Substring(1) & " = " & CStr(CBool(p.Value)))

            ElseIf TypeOf p.Value Is DateTime Then

               ' if value type is date...
               aryFilters.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, p.ParameterName.Substring(1) & " = #{0}#", p.Value))

            ElseIf IsNumeric(p.Value) Then

               ' if value type is number...
               aryFilters.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, p.ParameterName.Substring(1) & " = {0}", p.Value))

            ElseIf TypeOf p.Value Is Guid Then

               ' if value type is guid...
               aryFilters.Add(p.ParameterName.Substring(1) & " = '" & p.Value.ToString() & "'")

            Else

               '--- data type not supported
               Throw New ApplicationException("Cannot select by data type '" & p.Value.GetType().ToString() & "' on field [" & p.ParameterName.Substring(1) & "]")

            End If

         Next

         '--- query for data row(s)
         Dim rows() As clsDrxPrivileges = CType(dtTable.Select(String.Join(" AND ", aryFilters.ToArray)), clsDrxPrivileges())

         ' Select gives an empty array rather than Nothing when nothing matches, so the Length
         ' test is the one that normally triggers.
         If rows Is Nothing OrElse rows.Length = 0 Then

            '--- return nothing if no data found
            Return Nothing

         Else

            '--- return first row
            Return rows(0)

         End If

      Catch excThreadAbort As Threading.ThreadAbortException

         Throw

      Catch exc As Exception

         ' Wraps any failure, including an unsupported value type or a bad column name in the
         ' filter, and keeps the original as the inner exception.
         Throw New ApplicationException("clsDbxPrivileges.LookupDataRowFromTable: Error filtering data in table ""xPrivileges"": " & exc.Message, exc)

      End Try

   End Function

   ''' <summary>
   ''' Builds the same filter expression as LookupDataRowFromTable and copies every match into a new
   ''' clsDtxPrivileges. Changes to the returned table therefore do not touch dtTable. When nothing
   ''' matches, an empty table with the three columns is returned rather than Nothing.
   ''' </summary>
   Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxPrivileges, ByVal ParamArray aspParams() As SqlParameter) As clsDtxPrivileges

      '--- local variables
      Dim aryFilters As New List(Of String)

      Try

         '--- create a new table
         Dim dtNewTable As New clsDtxPrivileges

         '--- create a filter to query for the data table
         For Each p As SqlParameter In aspParams

            '--- ensure param name is prefixed with the '@' symbol
            If Not p.ParameterName.StartsWith("@") Then Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & p.ParameterName)

            '--- add this as a filter using the data type
            If TypeOf p.Value Is String Then

               ' if value type is string...
               aryFilters.Add(p.ParameterName.Substring(1) & " = '" & CStr(p.Value).Replace("'", "''") & "'")

            ElseIf TypeOf p.Value Is Boolean Then

               ' if value type is boolean...
               aryFilters.Add(p.ParameterName.Substring(1) & " = " & CStr(CBool(p.Value)))

            ElseIf TypeOf p.Value Is DateTime Then

               ' if value type is date...
               aryFilters.Add(String.Format(CultureInfo.InvariantCulture.DateTimeFormat, p.ParameterName.Substring(1) & " = #{0}#", p.Value))

            ElseIf IsNumeric(p.Value) Then

               ' if value type is number...
               aryFilters.Add(String.Format(CultureInfo.InvariantCulture.NumberFormat, p.ParameterName.Substring(1) & " = {0}", p.Value))

            ElseIf TypeOf p.Value Is Guid Then

               ' if value type is guid...
               aryFilters.Add(p.ParameterName.Substring(1) & " = '" & p.Value.ToString() & "'")

            Else

               '--- data type not supported
               Throw New ApplicationException("Cannot select by data type '" & p.Value.GetType().ToString() & "' on field [" & p.ParameterName.Substring(1) & "]")

            End If

         Next

         '--- select the data rows using the filter
         Dim rows() As clsDrxPrivileges = CType(dtTable.Select(String.Join(" AND ", aryFilters.ToArray)), clsDrxPrivileges())

         '--- append the rows to the new table
         If rows IsNot Nothing Then

            For Each r As clsDrxPrivileges In rows

               ' ImportRow copies the row's values and row state into dtNewTable, and the source
               ' row stays in dtTable.
               dtNewTable.ImportRow(r)

            Next

         End If

         '--- return the data
         Return dtNewTable

      Catch excThreadAbort As Threading.ThreadAbortException

         Throw

      Catch exc As Exception

         Throw New ApplicationException("clsDbxPrivileges.LookupDataTableFromTable: Error filtering data in table ""xPrivileges"": " & exc.Message, exc)

      End Try

   End Function


#Region " Param Builders "

   ''' <summary>
   ''' Each builder names its parameter "@" plus the column name, which Delete and the Lookup
   ''' methods strip back off to find the column.
   ''' </summary>
   Friend Shared Function ParamPrivilegeID(ByVal lngPrivilegeID As Long) As SqlParameter
      Return New SqlParameter With {.ParameterName = "@PrivilegeID", .SqlDbType = SqlDbType.BigInt, .Value = lngPrivilegeID}
   End Function

   Friend Shared Function ParamPrivilegeLevel(ByVal intPrivilegeLevel As Integer) As SqlParameter
      Return New SqlParameter With {.ParameterName = "@PrivilegeLevel", .SqlDbType = SqlDbType.Int, .Value = intPrivilegeLevel}
   End Function

   Friend Shared Function ParamPrivilegeDescription(ByVal strPrivilegeDescription As String) As SqlParameter
      Return New SqlParameter With {.ParameterName = "@PrivilegeDescription", .SqlDbType = SqlDbType.VarChar, .Value = strPrivilegeDescription}
   End Function

   Friend Shared Function LikeParamPrivilegeDescription(ByVal strPrivilegeDescription As String) As SqlParameter
      ' Escapes the SQL LIKE wildcards and wraps the text in % for a contains match, so "50%_a"
      ' becomes "%50[%][_]a%". "[" is replaced first so the brackets added by the later replaces
      ' are not escaped again. A Nothing description throws NullReferenceException.
      Return New SqlParameter With {.ParameterName = "@PrivilegeDescription", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strPrivilegeDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
   End Function

#End Region


   ''' <summary>
   ''' Typed table of three non-null columns (Int64, Int32, String) whose rows are created as
   ''' clsDrxPrivileges, with typed events mirroring the base row events.
   ''' </summary>
   Friend Class clsDtxPrivileges
      Inherits System.Data.TypedTableBase(Of clsDrxPrivileges)

      ''' <summary>
      ''' These cached column references are set by InitClass for a new table and by InitVars when
      ''' the columns already exist, as after Clone or deserialisation.
      ''' </summary>
      Private m_dcPrivilegeID As System.Data.DataColumn

      Private m_dcPrivilegeLevel As System.Data.DataColumn

      Private m_dcPrivilegeDescription As System.Data.DataColumn

      ''' <summary>
      ''' Builds the three columns inside BeginInit/EndInit, so the table is usable straight away.
      ''' </summary>
      Public Sub New()
         MyBase.New()
         Me.TableName = "xPrivileges"
         Me.BeginInit()
         Me.InitClass()
         Me.EndInit()
      End Sub

      ''' <summary>
      ''' Copies only table-level settings, not columns or rows, and does not call InitClass or
      ''' InitVars, so the column fields stay Nothing. CaseSensitive, Locale and Namespace are
      ''' copied only when they differ from the source's DataSet, so table must belong to a DataSet.
      ''' </summary>
      Friend Sub New(ByVal table As System.Data.DataTable)
         MyBase.New()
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
      ''' The base constructor restores the serialised columns, and InitVars then rebinds the cached
      ''' fields to them by name.
      ''' </summary>
      Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
         MyBase.New(info, context)
         Me.InitVars()
      End Sub

      Public ReadOnly Property PrivilegeIDColumn() As System.Data.DataColumn
         Get
            Return Me.m_dcPrivilegeID
         End Get
      End Property

      Public ReadOnly Property PrivilegeLevelColumn() As System.Data.DataColumn
         Get
            Return Me.m_dcPrivilegeLevel
         End Get
      End Property

      Public ReadOnly Property PrivilegeDescriptionColumn() As System.Data.DataColumn
         Get
            Return Me.m_dcPrivilegeDescription
         End Get
      End Property

      Public ReadOnly Property Count() As Integer
         Get
            Return Me.Rows.Count()
         End Get
      End Property

      ''' <summary>
      ''' Casts the row at index. An index out of range throws from the Rows collection.
      ''' </summary>
      Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrxPrivileges
         Get
            Return CType(Me.Rows(index), clsDrxPrivileges)
         End Get
      End Property

      ''' <summary>
      ''' These typed events are raised by the OnRow overrides below, only when a handler is
      ''' attached.
      ''' </summary>
      Public Event xPrivilegesRowChanging As xPrivilegesRowChangeEventHandler

      Public Event xPrivilegesRowChanged As xPrivilegesRowChangeEventHandler

      Public Event xPrivilegesRowDeleting As xPrivilegesRowChangeEventHandler

      Public Event xPrivilegesRowDeleted As xPrivilegesRowChangeEventHandler

      Public Overloads Sub AddxPrivilegesRow(ByVal row As clsDrxPrivileges)
         Me.Rows.Add(row)
      End Sub

      ''' <summary>
      ''' The value array must follow the column order set in InitClass (ID, Level, Description),
      ''' because ItemArray assigns by position. Adding the row checks the non-null constraints.
      ''' </summary>
      Public Overloads Function AddxPrivilegesRow(ByVal PrivilegeID As Long, ByVal PrivilegeLevel As Integer, ByVal PrivilegeDescription As String) As clsDrxPrivileges
         Dim rowxPrivilegesRow As clsDrxPrivileges = CType(Me.NewRow, clsDrxPrivileges)
         Dim columnValuesArray() As Object = New Object() {PrivilegeID, PrivilegeLevel, PrivilegeDescription}
         rowxPrivilegesRow.ItemArray = columnValuesArray
         Me.Rows.Add(rowxPrivilegesRow)
         Return rowxPrivilegesRow
      End Function

      ''' <summary>
      ''' InitVars rebinds the cached fields to the clone's own columns by name, so the clone's
      ''' column properties do not point at this table's columns.
      ''' </summary>
      Public Overrides Function Clone() As System.Data.DataTable
         Dim cln As clsDtxPrivileges = CType(MyBase.Clone, clsDtxPrivileges)
         cln.InitVars()
         Return cln
      End Function

      Protected Overrides Function CreateInstance() As System.Data.DataTable
         Return New clsDtxPrivileges()
      End Function

      ''' <summary>
      ''' Looks each column up by name. A column that is not found leaves its field Nothing, and
      ''' later row property access fails.
      ''' </summary>
      Friend Sub InitVars()
         Me.m_dcPrivilegeID = MyBase.Columns(clsDbxPrivileges.FieldNamePrivilegeID)
         Me.m_dcPrivilegeLevel = MyBase.Columns(clsDbxPrivileges.FieldNamePrivilegeLevel)
         Me.m_dcPrivilegeDescription = MyBase.Columns(clsDbxPrivileges.FieldNamePrivilegeDescription)
      End Sub

      ''' <summary>
      ''' The order columns are added here fixes the ItemArray order used by AddxPrivilegesRow.
      ''' Because AllowDBNull is False, adding a row that lacks any of the three values throws.
      ''' </summary>
      Private Sub InitClass()
         Me.m_dcPrivilegeID = New System.Data.DataColumn(clsDbxPrivileges.FieldNamePrivilegeID, GetType(System.Int64), Nothing, System.Data.MappingType.Element)
         Me.m_dcPrivilegeID.AllowDBNull = False
         MyBase.Columns.Add(Me.m_dcPrivilegeID)
         Me.m_dcPrivilegeLevel = New System.Data.DataColumn(clsDbxPrivileges.FieldNamePrivilegeLevel, GetType(System.Int32), Nothing, System.Data.MappingType.Element)
         Me.m_dcPrivilegeLevel.AllowDBNull = False
         MyBase.Columns.Add(Me.m_dcPrivilegeLevel)
         Me.m_dcPrivilegeDescription = New System.Data.DataColumn(clsDbxPrivileges.FieldNamePrivilegeDescription, GetType(System.String), Nothing, System.Data.MappingType.Element)
         Me.m_dcPrivilegeDescription.AllowDBNull = False
         MyBase.Columns.Add(Me.m_dcPrivilegeDescription)
      End Sub

      Public Function NewxPrivilegesRow() As clsDrxPrivileges
         Return CType(Me.NewRow, clsDrxPrivileges)
      End Function

      ''' <summary>
      ''' Makes NewRow, and so NewxPrivilegesRow and AddxPrivilegesRow, produce clsDrxPrivileges,
      ''' which the CType casts in this class depend on.
      ''' </summary>
      Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
         Return New clsDrxPrivileges(builder)
      End Function

      ''' <summary>
      ''' Select builds its result array with this row type, which lets the Lookup methods cast the
      ''' result to clsDrxPrivileges().
      ''' </summary>
      Protected Overrides Function GetRowType() As System.Type
         Return GetType(clsDrxPrivileges)
      End Function

      ''' <summary>
      ''' Base handling runs first, then the typed event is raised with the row cast to
      ''' clsDrxPrivileges. The three overrides below follow the same pattern.
      ''' </summary>
      Protected Overrides Sub OnRowChanged(ByVal e As System.Data.DataRowChangeEventArgs)
         MyBase.OnRowChanged(e)
         If (Not (Me.xPrivilegesRowChangedEvent) Is Nothing) Then
            RaiseEvent xPrivilegesRowChanged(Me, New clsDtxPrivilegesRowChangeEventArgs(CType(e.Row, clsDrxPrivileges), e.Action))
         End If
      End Sub

      Protected Overrides Sub OnRowChanging(ByVal e As System.Data.DataRowChangeEventArgs)
         MyBase.OnRowChanging(e)
         If (Not (Me.xPrivilegesRowChangingEvent) Is Nothing) Then
            RaiseEvent xPrivilegesRowChanging(Me, New clsDtxPrivilegesRowChangeEventArgs(CType(e.Row, clsDrxPrivileges), e.Action))
         End If
      End Sub

      Protected Overrides Sub OnRowDeleted(ByVal e As System.Data.DataRowChangeEventArgs)
         MyBase.OnRowDeleted(e)
         If (Not (Me.xPrivilegesRowDeletedEvent) Is Nothing) Then
            RaiseEvent xPrivilegesRowDeleted(Me, New clsDtxPrivilegesRowChangeEventArgs(CType(e.Row, clsDrxPrivileges), e.Action))
         End If
      End Sub

      Protected Overrides Sub OnRowDeleting(ByVal e As System.Data.DataRowChangeEventArgs)
         MyBase.OnRowDeleting(e)
         If (Not (Me.xPrivilegesRowDeletingEvent) Is Nothing) Then
            RaiseEvent xPrivilegesRowDeleting(Me, New clsDtxPrivilegesRowChangeEventArgs(CType(e.Row, clsDrxPrivileges), e.Action))
         End If
      End Sub

      Public Sub RemovexPrivilegesRow(ByVal row As clsDrxPrivileges)
         Me.Rows.Remove(row)
      End Sub

      ''' <summary>
      ''' Handler signature shared by all four typed row events.
      ''' </summary>
      Public Delegate Sub xPrivilegesRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxPrivilegesRowChangeEventArgs)

   End Class


   ''' <summary>
   ''' Typed row whose properties read and write the owning table's cached columns.
   ''' </summary>
   Friend Class clsDrxPrivileges
      Inherits System.Data.DataRow

      Private m_dtxPrivileges As clsDtxPrivileges

      Friend Sub New(ByVal rb As System.Data.DataRowBuilder)
         MyBase.New(rb)
         ' The builder has already attached the row to its table. The cast throws if that table is
         ' not a clsDtxPrivileges.
         Me.m_dtxPrivileges = CType(Me.Table, clsDtxPrivileges)
      End Sub

      Public Property PrivilegeID() As Long
         Get
            ' A fresh row from NewxPrivilegesRow holds DBNull here until set, and this cast then
            ' throws InvalidCastException. The same holds for the other two getters.
            Return CType(Me(Me.m_dtxPrivileges.PrivilegeIDColumn), Long)
         End Get
         Set(ByVal value As Long)
            Me(Me.m_dtxPrivileges.PrivilegeIDColumn) = value
         End Set
      End Property

      Public Property PrivilegeLevel() As Integer
         Get
            Return CType(Me(Me.m_dtxPrivileges.PrivilegeLevelColumn), Integer)
         End Get
         Set(ByVal value As Integer)
            Me(Me.m_dtxPrivileges.PrivilegeLevelColumn) = value
         End Set
      End Property

      Public Property PrivilegeDescription() As String
         Get
            Return CType(Me(Me.m_dtxPrivileges.PrivilegeDescriptionColumn), String)
         End Get
         Set(ByVal value As String)
            Me(Me.m_dtxPrivileges.PrivilegeDescriptionColumn) = value
         End Set
      End Property

   End Class


   ''' <summary>
   ''' Carries the changed row and its DataRowAction to the typed event handlers, and both are fixed
   ''' at construction.
   ''' </summary>
   Friend Class clsDtxPrivilegesRowChangeEventArgs
      Inherits System.EventArgs

      Private eventRow As clsDrxPrivileges

      Private eventAction As System.Data.DataRowAction

      Public Sub New(ByVal row As clsDrxPrivileges, ByVal action As System.Data.DataRowAction)
         MyBase.New()
         Me.eventRow = row
         Me.eventAction = action
      End Sub

      Public ReadOnly Property Row() As clsDrxPrivileges
         Get
            Return Me.eventRow
         End Get
      End Property

      Public ReadOnly Property Action() As System.Data.DataRowAction
         Get
            Return Me.eventAction
         End Get
      End Property

   End Class

End Class
