' Reads, deletes and filters rows of the xStates table, which holds a Long StateID and a String
' StateName. Each SqlParameter's name does double duty: without its '@' it names the column, so
' "@StateName" yields the clause "[StateName] = @StateName"; the ParamStateID, ParamStateName and
' LikeParamStateName builders produce parameters in this form. The Fill methods and most Delete
' overloads run on a connection and transaction the caller supplies, while two Delete overloads
' open their own connection. The lookup functions filter a clsDtxStates already in memory instead
' of querying the server. Every database and filter method rethrows ThreadAbortException as is and
' wraps any other exception in an ApplicationException that keeps the original as its inner
' exception.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Collections.Generic

Partial Friend NotInheritable Class clsDbxStates

  ''' <summary>
  ''' Builds a WHERE clause from the parameters and fills the DataSet table "xStates" from the
  ''' result. A String value is compared with LIKE and any other value with =, so pass
  ''' LikeParamStateName for a partial match. With no parameters there is no WHERE clause and every
  ''' row is loaded.
  ''' </summary>
  Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim astrWhereFields As New List(Of String)()
      Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
      For Each spParam As SqlParameter In aspParams
        ' A name without '@' would produce a column reference that has no matching placeholder, so
        ' it is rejected before any SQL is built.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          ' Trim removes '@' from both ends, so "@StateName" becomes "[StateName] LIKE
          ' @StateName".
          astrWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          astrWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhereFields.Count > 0 Then
        ' Clauses are joined with AND, so a row must satisfy every parameter; two parameters give
        ' "WHERE [StateID] = @StateID AND [StateName] LIKE @StateName".
        strSQL += " WHERE " & Join(astrWhereFields.ToArray, " AND ")
      End If
      Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        ' The same parameter objects are attached to the command, so each placeholder written
        ' above has a value under the same name.
        cmSelect.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlDataAdapter(cmSelect)
          ' Fill adds to the "xStates" table already in the DataSet, or creates it. Rows read by
          ' an earlier call stay in the table.
          daDataAdapter.Fill(dsDataSet, "xStates")
        End Using
      End Using
    Catch exp As System.Threading.ThreadAbortException
      ' A thread abort passes through unwrapped, so it is not hidden inside an
      ' ApplicationException.
      Throw
    Catch exp As System.Exception
      ' The original exception is kept as InnerException, and its message is repeated in the new
      ' message.
      Throw New System.ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Same filtering as FillLike, with an optional ORDER BY appended after the WHERE clause.
  ''' </summary>
  Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim astrWhereFields As New List(Of String)()
      Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          astrWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
        Else
          astrWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        End If
      Next
      If astrWhereFields.Count > 0 Then
        strSQL += " WHERE " & Join(astrWhereFields.ToArray, " AND ")
      End If
      ' strOrderBy goes into the SQL text as given, so it must be a valid ORDER BY list for
      ' xStates, such as "[StateName]". An empty string leaves out ORDER BY.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " & strOrderBy
      ' ORDER BY comes after WHERE here, which is the order SQL requires. Appending it first would
      ' make the statement invalid.
      Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        cmSelect.Parameters.AddRange(aspParams)
        Using daDataAdapter As New SqlDataAdapter(cmSelect)
          daDataAdapter.Fill(dsDataSet, "xStates")
        End Using
      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Loads the single row whose StateID matches, or nothing, into the DataSet table "xStates".
  ''' </summary>
  Friend Shared Sub Fill(ByVal dsDataSet As DataSet, ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngStateID As Long)
    Try
      Dim strSQL As String = "SELECT [StateID], [StateName] FROM [xStates] WHERE [StateID] = @StateID"
      Using cmSelect As New SqlCommand(strSQL, scConnection, stTransaction)
        cmSelect.CommandTimeout = 30
        ' AddWithValue infers BigInt from the Long argument, which matches the column type that
        ' ParamStateID uses.
        cmSelect.Parameters.AddWithValue("@StateID", lngStateID)
        Using daDataAdapter As New SqlDataAdapter(cmSelect)
          daDataAdapter.Fill(dsDataSet, "xStates")
        End Using
      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.Fill: Error retrieving data from table ""xStates"": " & exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes by StateID on a connection it opens from g_strConnectionString and disposes itself. No
  ''' caller transaction is involved, so the delete takes effect on its own.
  ''' </summary>
  Friend Shared Sub Delete(ByVal lngStateID As Long)
    Try
      Dim strSQL As String = "DELETE FROM [xStates] WHERE [StateID] = @StateID"
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()
        Using cmDelete As New SqlCommand(strSQL, scConnection)
          cmDelete.CommandTimeout = 30
          cmDelete.Parameters.AddWithValue("@StateID", lngStateID)
          cmDelete.ExecuteNonQuery()
        End Using
        ' The Using block would close the connection anyway. This Close only releases it a little
        ' sooner.
        scConnection.Close()
      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.Delete: Error deleting data from table ""xStates"": " & exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the rows matching every parameter, on its own connection. Every parameter is compared
  ''' with =, including strings. With no parameters the statement has no WHERE clause and deletes
  ''' every row in xStates.
  ''' </summary>
  Friend Shared Sub Delete(ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim astrWhereFields As New List(Of String)()
      Dim strSQL As String = "DELETE FROM [xStates]"
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' The connection is opened before the names are checked, so a bad name is thrown while the
        ' connection is open. The Using block still closes it.
        scConnection.Open()
        For Each spParam As SqlParameter In aspParams
          If Not spParam.ParameterName.StartsWith("@") Then
            Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
          End If
          astrWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
        Next
        If astrWhereFields.Count > 0 Then
          strSQL += " WHERE " & Join(astrWhereFields.ToArray, " AND ")
        End If
        Using cmDelete As New SqlCommand(strSQL, scConnection)
          cmDelete.CommandTimeout = 30
          cmDelete.Parameters.AddRange(aspParams)
          cmDelete.ExecuteNonQuery()
        End Using
        scConnection.Close()
      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.Delete: Error deleting data from table ""xStates"": " & exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Uses a connection the caller supplies, which must already be open; it is neither opened nor
  ''' closed here. If that connection has a local transaction pending, use the overload that takes
  ''' the transaction, because ADO.NET refuses to run a command on it without one.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal lngStateID As Long)
    Try
      Dim strSQL As String = "DELETE FROM [xStates] WHERE [StateID] = @StateID"
      Using cmDelete As New SqlCommand(strSQL, scConnection)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddWithValue("@StateID", lngStateID)
        cmDelete.ExecuteNonQuery()
      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.Delete: Error deleting data from table ""xStates"": " & exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Equality-only filtered delete on the caller's open connection. Passing no parameters removes
  ''' all rows.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim astrWhereFields As New List(Of String)()
      Dim strSQL As String = "DELETE FROM [xStates]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        astrWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If astrWhereFields.Count > 0 Then
        strSQL += " WHERE " & Join(astrWhereFields.ToArray, " AND ")
      End If
      Using cmDelete As New SqlCommand(strSQL, scConnection)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddRange(aspParams)
        cmDelete.ExecuteNonQuery()
      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.Delete: Error deleting data from table ""xStates"": " & exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Runs the delete inside the caller's transaction, so it is committed or rolled back along with
  ''' the caller's other work. The transaction must belong to scConnection.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal lngStateID As Long)
    Try
      Dim strSQL As String = "DELETE FROM [xStates] WHERE [StateID] = @StateID"
      Using cmDelete As New SqlCommand(strSQL, scConnection, stTransaction)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddWithValue("@StateID", lngStateID)
        cmDelete.ExecuteNonQuery()
      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.Delete: Error deleting data from table ""xStates"": " & exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Filtered delete inside the caller's transaction. Each parameter adds an "= " clause joined by
  ''' AND, and an empty parameter list deletes the whole table.
  ''' </summary>
  Friend Shared Sub Delete(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As SqlParameter)
    Try
      Dim astrWhereFields As New List(Of String)()
      Dim strSQL As String = "DELETE FROM [xStates]"
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        astrWhereFields.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
      Next
      If astrWhereFields.Count > 0 Then
        strSQL += " WHERE " & Join(astrWhereFields.ToArray, " AND ")
      End If
      Using cmDelete As New SqlCommand(strSQL, scConnection, stTransaction)
        cmDelete.CommandTimeout = 30
        cmDelete.Parameters.AddRange(aspParams)
        cmDelete.ExecuteNonQuery()
      End Using
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.Delete: Error deleting data from table ""xStates"": " & exp.Message, exp)
    End Try
  End Sub

  ''' <summary>
  ''' Filters the rows of a clsDtxStates already in memory and returns the first match, or Nothing
  ''' when no row matches. Parameters become a DataTable.Select expression rather than SQL, so each
  ''' value is written into the text as a literal instead of being bound.
  ''' </summary>
  Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtxStates, ByVal ParamArray aspParams() As SqlParameter) As clsDrxStates
    Dim strFilter As New List(Of String)()
    Try
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          ' Single quotes are doubled to keep the literal intact: a value of O'Neil becomes
          ' StateName = 'O''Neil'.
          strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          ' Concatenating the Boolean writes True or False, which the filter syntax reads as
          ' Boolean literals.
          strFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
        ElseIf TypeOf spParam.Value Is DateTime Then
          ' Dates are written between # marks using invariant formatting, so the filter does not
          ' depend on the current culture's date order.
          strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          ' Any other type fails here, including a DBNull value. A Nothing value also ends up
          ' failing, because GetType cannot be called on it.
          Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      ' An empty parameter list gives an empty filter, which Select treats as matching every row,
      ' so the first row of the table is returned.
      Dim aDataRows() As clsDrxStates = CType(dtTable.Select(String.Join(" AND ", strFilter.ToArray)), clsDrxStates())
      If (aDataRows Is Nothing OrElse aDataRows.Length = 0) Then
        Return Nothing
      Else
        Return aDataRows(0)
      End If
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.LookupDataRowFromTable: Error filtering data in table ""xStates"": " & exp.Message, exp)
    End Try
  End Function

  ''' <summary>
  ''' Same filter as LookupDataRowFromTable, but every match is copied into a new clsDtxStates.
  ''' Changing the result does not change dtTable.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxStates, ByVal ParamArray aspParams() As SqlParameter) As clsDtxStates
    Dim strFilter As New List(Of String)()
    Try
      Dim dtResult As New clsDtxStates
      For Each spParam As SqlParameter In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New System.ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        If TypeOf spParam.Value Is String Then
          strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & CStr(spParam.Value).Replace("'", "''") & "'")
        ElseIf TypeOf spParam.Value Is Boolean Then
          strFilter.Add(spParam.ParameterName.Substring(1) & " = " & CBool(spParam.Value))
        ElseIf TypeOf spParam.Value Is DateTime Then
          strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) & " = #{0}#", spParam.Value))
        ElseIf IsNumeric(spParam.Value) Then
          strFilter.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) & " = {0}", spParam.Value))
        ElseIf TypeOf spParam.Value Is Guid Then
          strFilter.Add(spParam.ParameterName.Substring(1) & " = '" & spParam.Value.ToString & "'")
        Else
          Throw New System.ApplicationException("Cannot select by data type '" & spParam.Value.GetType.ToString & "' on field [" & spParam.ParameterName.Substring(1) & "]")
        End If
      Next
      Dim aDataRows() As clsDrxStates = CType(dtTable.Select(String.Join(" AND ", strFilter.ToArray)), clsDrxStates())
      If Not aDataRows Is Nothing Then
        For Each drData As clsDrxStates In aDataRows
          ' ImportRow copies the row's values and its RowState, so rows that were added or
          ' modified keep that state in the result.
          dtResult.ImportRow(drData)
        Next
      End If
      Return dtResult
    Catch exp As System.Threading.ThreadAbortException
      Throw
    Catch exp As System.Exception
      Throw New System.ApplicationException("clsDbxStates.LookupDataTableFromTable: Error filtering data in table ""xStates"": " & exp.Message, exp)
    End Try
  End Function

  Partial Friend Class clsDtxStates
    Inherits TypedTableBase(Of clsDrxStates)

    ''' <summary>
    ''' The column fields are set by InitClass for a new table and by InitVars when the columns
    ''' already exist; the column properties return these fields.
    ''' </summary>
    Private m_dcStateID As DataColumn
    Private m_dcStateName As DataColumn

    ''' <summary>
    ''' BeginInit and EndInit bracket the column setup so the table treats it as one initialization.
    ''' </summary>
    Sub New()
      MyBase.New()
      TableName = "xStates"
      BeginInit()
      InitClass()
      EndInit()
    End Sub

    ''' <summary>
    ''' Copies naming, case and locale settings from an existing table but adds no columns and
    ''' leaves the column fields unset. The table must belong to a DataSet, because that DataSet's
    ''' settings are read for comparison.
    ''' </summary>
    Friend Sub New(ByVal table As DataTable)
      TableName = table.TableName
      If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
        CaseSensitive = table.CaseSensitive
      End If
      If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
        Locale = table.Locale
      End If
      If (table.Namespace <> table.DataSet.Namespace) Then
        [Namespace] = table.Namespace
      End If
      Prefix = table.Prefix
      MinimumCapacity = table.MinimumCapacity
    End Sub

    ''' <summary>
    ''' The base constructor restores the columns from the serialized data, and InitVars then finds
    ''' them by name to set the column fields.
    ''' </summary>
    Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
      InitVars()
    End Sub

    Public ReadOnly Property StateIDColumn() As DataColumn
      Get
        Return m_dcStateID
      End Get
    End Property

    Public ReadOnly Property StateNameColumn() As DataColumn
      Get
        Return m_dcStateName
      End Get
    End Property

    Public ReadOnly Property Count() As Integer
      Get
        Return Rows.Count
      End Get
    End Property

    Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrxStates
      Get
        ' The cast succeeds because NewRowFromBuilder makes every row of this table a
        ' clsDrxStates.
        Return CType(Rows(index), clsDrxStates)
      End Get
    End Property

    Public Event xStatesRowChanging As xStatesRowChangeEventHandler
    Public Event xStatesRowChanged As xStatesRowChangeEventHandler
    Public Event xStatesRowDeleting As xStatesRowChangeEventHandler
    Public Event xStatesRowDeleted As xStatesRowChangeEventHandler

    Public Overloads Sub AddxStatesRow(ByVal row As clsDrxStates)
      Rows.Add(row)
    End Sub

    ''' <summary>
    ''' ItemArray is filled by position, so index 0 must stay StateID and index 1 StateName, the
    ''' order InitClass adds the columns in.
    ''' </summary>
    Public Overloads Function AddxStatesRow(ByVal StateID As Long, ByVal StateName As String) As clsDrxStates
      Dim drDataRow As clsDrxStates = CType(NewRow, clsDrxStates)
      Dim aobjArr(1) As Object
      aobjArr(0) = StateID
      aobjArr(1) = StateName
      drDataRow.ItemArray = aobjArr
      Rows.Add(drDataRow)
      Return drDataRow
    End Function

    ''' <summary>
    ''' After the base clone, InitVars sets the clone's column fields to its own columns, so its
    ''' column properties do not return this table's columns.
    ''' </summary>
    Public Overrides Function Clone() As DataTable
      Dim dtClone As clsDtxStates = CType(MyBase.Clone, clsDtxStates)
      dtClone.InitVars()
      Return dtClone
    End Function

    ''' <summary>
    ''' DataTable calls this when it needs a new table of the same type, so copies are also
    ''' clsDtxStates.
    ''' </summary>
    Protected Overrides Function CreateInstance() As DataTable
      Return New clsDtxStates
    End Function

    ''' <summary>
    ''' Looks up the columns by FieldNameStateID and FieldNameStateName, so those names must match
    ''' the columns in the table.
    ''' </summary>
    Friend Sub InitVars()
      m_dcStateID = Columns(FieldNameStateID)
      m_dcStateName = Columns(FieldNameStateName)
    End Sub

    ''' <summary>
    ''' Neither column allows DBNull, so the table rejects a row that has no StateID or StateName.
    ''' </summary>
    Private Sub InitClass()
      m_dcStateID = New DataColumn(FieldNameStateID, GetType(Long), Nothing, MappingType.Element)
      m_dcStateID.AllowDBNull = False
      Columns.Add(m_dcStateID)
      m_dcStateName = New DataColumn(FieldNameStateName, GetType(String), Nothing, MappingType.Element)
      m_dcStateName.AllowDBNull = False
      Columns.Add(m_dcStateName)
    End Sub

    Public Function NewxStatesRow() As clsDrxStates
      Return CType(NewRow, clsDrxStates)
    End Function

    ''' <summary>
    ''' DataTable calls this for every new row. Returning clsDrxStates here is what makes the casts
    ''' to clsDrxStates elsewhere in this class succeed.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
      Return New clsDrxStates(builder)
    End Function

  End Class

  Friend Shared Function ParamStateID(ByVal lngStateID As Long) As SqlParameter
    Dim param As New SqlParameter()
    param.ParameterName = "@StateID"
    param.SqlDbType = SqlDbType.BigInt
    param.Value = lngStateID
    Return param
  End Function

  ''' <summary>
  ''' Without wildcards, FillLike compares this value with LIKE, which behaves like equality unless
  ''' the name itself contains LIKE pattern characters.
  ''' </summary>
  Friend Shared Function ParamStateName(ByVal strStateName As String) As SqlParameter
    Dim param As New SqlParameter()
    param.ParameterName = "@StateName"
    param.SqlDbType = SqlDbType.VarChar
    param.Value = strStateName
    Return param
  End Function

  Friend Shared Function LikeParamStateName(ByVal strStateName As String) As SqlParameter
    Dim param As New SqlParameter()
    param.ParameterName = "@StateName"
    param.SqlDbType = SqlDbType.VarChar
    ' Brackets make [, % and _ in the name match literally, and the surrounding % signs make it a
    ' contains match: "a_b" becomes "%a[_]b%". A Nothing name fails on Replace.
    param.Value = "%" & strStateName.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"
    Return param
  End Function

End Class
