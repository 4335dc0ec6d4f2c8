' Reads rows of the xAddresses table through SqlClient into typed containers: filled
' clsDsxAddresses datasets, single clsDrxAddresses rows, or clsDtxAddresses tables. The dataset
' methods open and close their own connection from g_strConnectionString. The row and table
' methods run their query on a connection the caller passes in and leave it to the caller. The
' parameter-driven methods turn each SqlParameter into a WHERE condition on the column named by
' the parameter without its '@', joined with AND; the "Like" variants use LIKE for String values
' and '=' for others. The sort variants append ORDER BY text only after CheckAddressOrderBy
' accepts it.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAddresses

#Region "Public Static Methods for TableAdapter (xAddresses)"

#Region "Public Static Methods for xAddresses to Retrieve Data"

  ''' <summary>
  ''' Returns a new clsDsxAddresses filled with the xAddresses rows that match every given
  ''' parameter, using a connection it opens itself. String-valued parameters become LIKE tests, so
  ''' callers put any wildcards in the value; other values become equality tests. With no parameters
  ''' the WHERE clause is left off and the whole table is read.
  ''' </summary>
  Friend Shared Function GetDataSetLike(ParamArray aspParams() As SqlParameter) As clsDsxAddresses

    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      ' Collects one condition per parameter, in the order given, so the AND order follows the
      ' caller's argument order.
      Dim lstWhere As New List(Of String)

      ' Build up the command string.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses]"

      ' Build up the 'Where' clause
      ' Support only simple AND operations in the 'WHERE' clause
      For Each spParam In aspParams
        ' The parameter name serves twice, as the column name once '@' is removed and as the
        ' placeholder in the SQL, so a name without '@' cannot be used; the check runs before any
        ' connection is opened.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Add the 'Like' or '=' criteria
        If TypeOf spParam.Value Is String Then
          ' Example: a parameter "@AddressLine1" with value "12 %" yields "[AddressLine1] LIKE
          ' @AddressLine1". Trim removes '@' from both ends of the name, not just the front.
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          ' A value that is not a String, DBNull included, gets an equality test; with ANSI_NULLS
          ' on, an equality test against NULL matches no row.
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add the WHERE clause including the LIKE parameters' replacements
      If lstWhere.Count > 0 Then
        ' Example: @SuburbID = 5 and @AddressLine1 = "1%" give " WHERE [SuburbID] = @SuburbID AND
        ' [AddressLine1] LIKE @AddressLine1". Only AND is built; there is no OR or grouping.
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Create the DataSet
      Using cnDb As New SqlConnection(g_strConnectionString)
        ' Open connection
        cnDb.Open()
        Using cmSelect As New SqlCommand(strSQL, cnDb)
          ' Timeout in seconds for the SELECT; a longer query fails and is wrapped by the catch
          ' below.
          cmSelect.CommandTimeout = 30
          ' Add the parameter list
          cmSelect.Parameters.AddRange(aspParams)
          ' The adapter only wraps the command; the placeholders in strSQL are bound from the
          ' parameters just added.
          Using daSource As New SqlDataAdapter(cmSelect)
            GetDataSetLike = New clsDsxAddresses
            ' Naming the source table "xAddresses" makes Fill load the rows into the dataset's
            ' table of that name instead of a default "Table".
            daSource.Fill(GetDataSetLike, "xAddresses")
          End Using
        End Using
        ' Close connection
        cnDb.Close()
      End Using

    Catch tex As Threading.ThreadAbortException
      ' Rethrown bare so a thread abort is not turned into the ApplicationException below.
      Throw

    Catch ex As Exception
      ' Any other failure, including a bad parameter name or a failed open, is wrapped with the
      ' table name and the original message, and the original exception is kept as InnerException.
      Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataSetLike

  ''' <summary>
  ''' Filters the same way as GetDataSetLike, LIKE for strings and '=' otherwise, and also appends
  ''' an ORDER BY from strOrderBy. The order text is checked before the connection opens, so a
  ''' rejected value throws without any database call.
  ''' </summary>
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, ParamArray aspParams() As SqlParameter) As clsDsxAddresses

    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)

      ' Build up the command string.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses]"

      ' Build up the 'Where' clause
      ' Support only simple AND operations in the 'WHERE' clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Add the 'Like' or '=' criteria
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add the WHERE clause including the LIKE parameters' replacements
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' ORDER BY must follow WHERE in SQL, so it is added after the filter. CheckAddressOrderBy
      ' returns the text unchanged or throws; that exception is wrapped by this method's catch.
      strSQL &= " ORDER BY " & CheckAddressOrderBy(strOrderBy)

      ' Create the DataSet
      Using cnDb As New SqlConnection(g_strConnectionString)
        ' Open connection
        cnDb.Open()
        Using cmSelect As New SqlCommand(strSQL, cnDb)
          cmSelect.CommandTimeout = 30
          ' Add the parameter list
          cmSelect.Parameters.AddRange(aspParams)
          Using daSource As New SqlDataAdapter(cmSelect)
            GetDataSetLikeSort = New clsDsxAddresses
            daSource.Fill(GetDataSetLikeSort, "xAddresses")
          End Using
        End Using
        ' Close connection
        cnDb.Close()
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataSetLikeSort

  ''' <summary>
  ''' Loads the xAddresses rows whose AddressID equals lngAddressID into a new dataset. An ID with
  ''' no row gives a dataset whose xAddresses table is empty, not Nothing.
  ''' </summary>
  Friend Shared Function GetDataSet(ByVal lngAddressID As Long) As clsDsxAddresses

    Try

      ' The SQL never varies, so it is a constant; only the ID travels, as the @AddressID
      ' parameter.
      Const strSQL As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
                               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
                               "FROM [xAddresses] " &
                               "WHERE [AddressID] = @AddressID"

      ' Create the DataSet
      Using cnDb As New SqlConnection(g_strConnectionString)
        ' Open connection
        cnDb.Open()
        Using cmSelect As New SqlCommand(strSQL, cnDb)
          cmSelect.CommandTimeout = 30
          ' AddWithValue infers the SQL type from the Long argument, so @AddressID is sent as
          ' bigint.
          cmSelect.Parameters.AddWithValue("@AddressID", lngAddressID)
          Using daSource As New SqlDataAdapter(cmSelect)
            GetDataSet = New clsDsxAddresses
            daSource.Fill(GetDataSet, "xAddresses")
          End Using
        End Using
        ' Close connection
        cnDb.Close()
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataSet

  ''' <summary>
  ''' Works like GetDataSet(Long) with an ORDER BY added. The order text is the first argument, and
  ''' the ID is the second.
  ''' </summary>
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal lngAddressID As Long) As clsDsxAddresses

    Try

      Dim strSQL As String

      ' The order text is checked while this string is built inside the Try, so a rejected value
      ' surfaces as this method's ApplicationException before a connection is opened.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
                         "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses] " &
               "WHERE [AddressID] = @AddressID " &
               "ORDER BY " & CheckAddressOrderBy(strOrderBy)

      ' Create the DataSet
      Using cnDb As New SqlConnection(g_strConnectionString)
        ' Open connection
        cnDb.Open()
        Using cmSelect As New SqlCommand(strSQL, cnDb)
          cmSelect.CommandTimeout = 30
          cmSelect.Parameters.AddWithValue("@AddressID", lngAddressID)
          Using daSource As New SqlDataAdapter(cmSelect)
            GetDataSetSort = New clsDsxAddresses
            daSource.Fill(GetDataSetSort, "xAddresses")
          End Using
        End Using
        ' Close connection
        cnDb.Close()
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataSet: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataSetSort

  ''' <summary>
  ''' Runs the same query and returns the same kind of dataset as GetDataSet(Long); only the text of
  ''' the wrapping error differs.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal lngAddressID As Long) As clsDsxAddresses

    Try

      Const strSQL As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
                               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
                               "FROM [xAddresses] " &
                               "WHERE [AddressID] = @AddressID"

      ' Create the DataSet
      Using cnDb As New SqlConnection(g_strConnectionString)
        ' Open connection
        cnDb.Open()
        Using cmSelect As New SqlCommand(strSQL, cnDb)
          cmSelect.CommandTimeout = 30
          cmSelect.Parameters.AddWithValue("@AddressID", lngAddressID)
          Using daSource As New SqlDataAdapter(cmSelect)
            GetRecord = New clsDsxAddresses
            daSource.Fill(GetRecord, "xAddresses")
          End Using
        End Using
        ' Close connection
        cnDb.Close()
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetRecord: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetRecord

  ''' <summary>
  ''' Exact-match counterpart of GetDataSetLike: every parameter becomes an '=' test whatever its
  ''' type, so a string value containing '%' is compared literally. With no parameters every row is
  ''' returned.
  ''' </summary>
  Friend Shared Function GetRecord(ParamArray aspParams() As SqlParameter) As clsDsxAddresses

    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)

      ' Build up the command string.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses]"

      ' Build up the 'Where' clause
      ' Support only simple AND operations in the 'WHERE' clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Add the 'Equals' criteria
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add the WHERE clause including the '=' parameters' replacements
      If lstWhere.Count > 0 Then
        ' Example: @CountryID = 1 and @StateID = 3 give " WHERE [CountryID] = @CountryID AND
        ' [StateID] = @StateID".
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Create the DataSet
      Using cnDb As New SqlConnection(g_strConnectionString)
        ' Open connection
        cnDb.Open()
        Using cmSelect As New SqlCommand(strSQL, cnDb)
          cmSelect.CommandTimeout = 30
          ' Add the parameter list
          cmSelect.Parameters.AddRange(aspParams)
          Using daSource As New SqlDataAdapter(cmSelect)
            GetRecord = New clsDsxAddresses
            ' The rows go into the dataset's xAddresses table, the same one the other dataset
            ' methods fill.
            daSource.Fill(GetRecord, "xAddresses")
          End Using
        End Using
        ' Close connection
        cnDb.Close()
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetRecord: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetRecord

  ''' <summary>
  ''' Builds the same query as GetDataSetLike, LIKE for String values and '=' for others, and
  ''' reports failures under the GetRecord name.
  ''' </summary>
  Friend Shared Function GetRecordLike(ParamArray aspParams() As SqlParameter) As clsDsxAddresses

    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)

      ' Build up the command string.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses]"

      ' Build up the 'Where' clause
      ' Support only simple AND operations in the 'WHERE' clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Add the 'Like' or '=' criteria
        If TypeOf spParam.Value Is String Then
          ' A String value such as "%Street%" matches any AddressLine value containing that text
          ' when the parameter is named "@AddressLine1" or "@AddressLine2".
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add the WHERE clause including the LIKE parameters' replacements
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Create the DataSet
      Using cnDb As New SqlConnection(g_strConnectionString)
        ' Open connection
        cnDb.Open()
        Using cmSelect As New SqlCommand(strSQL, cnDb)
          cmSelect.CommandTimeout = 30
          ' Add the parameter list
          cmSelect.Parameters.AddRange(aspParams)
          Using daSource As New SqlDataAdapter(cmSelect)
            GetRecordLike = New clsDsxAddresses
            daSource.Fill(GetRecordLike, "xAddresses")
          End Using
        End Using
        ' Close connection
        cnDb.Close()
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetRecord: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetRecordLike

#End Region

#Region "Public Static Methods for xAddresses to Create a DataRow for clsDsxAddresses"

  '
  ' DataRow Selection Methods (xAddresses)
  ' ------
  ' These methods return at most, one DataRow. You should use the Filled clsDsxAddresses
  ' with those DataRow Selection methods returning a DataTable or which you expect
  ' multiple DataRows to be returned.
  '

  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDbxAddresses.clsDrxAddresses

    ' Reads the whole table on the caller's connection and keeps only the first row. With no ORDER
    ' BY, the server decides which row comes first. On an empty table the return value stays
    ' Nothing.
    Try

      Dim strSQL As String

      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
                      "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses]"

      ' The caller owns scConnection; this method does not open, close or dispose it, and only
      ' hands it to the command.
      Using cmSelect As New SqlCommand(strSQL, scConnection)
        cmSelect.CommandTimeout = 30
        Using daSource As New SqlDataAdapter(cmSelect)
          Using atSource As New clsDtxAddresses
            ' Filling the typed table directly, rather than a dataset, puts the rows straight into
            ' clsDtxAddresses.
            daSource.Fill(atSource)

            If atSource.Rows.Count > 0 Then
              ' The cast requires each row of clsDtxAddresses to be a clsDrxAddresses. Any rows
              ' after the first are dropped.
              GetDataRow = DirectCast(atSource.Rows(0), clsDrxAddresses)
            End If
          End Using
        End Using
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataRow

  ''' <summary>
  ''' Returns the first row whose columns equal every parameter's value, or Nothing when none match.
  ''' The filter is built exactly as in GetRecord(ParamArray), and the query runs on the caller's
  ''' connection.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbxAddresses.clsDrxAddresses

    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)

      ' Build up the command string.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses]"

      ' Build up the 'Where' clause
      ' Support only simple AND operations in the 'WHERE' clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Add the 'Equals' criteria
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add the WHERE clause including the '=' parameters' replacements
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using cmSelect As New SqlCommand(strSQL, scConnection)
        cmSelect.CommandTimeout = 30
        ' The caller's parameter objects are placed in this command's collection, so their names
        ' must match the placeholders built into strSQL above.
        cmSelect.Parameters.AddRange(aspParams)
        Using daSource As New SqlDataAdapter(cmSelect)
          Using atSource As New clsDtxAddresses
            daSource.Fill(atSource)

            If atSource.Rows.Count > 0 Then
              ' When the filter matches several rows, only the one the server returns first comes
              ' back.
              GetDataRow = DirectCast(atSource.Rows(0), clsDrxAddresses)
            End If
          End Using
        End Using
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataRow

  ''' <summary>
  ''' Single-row lookup that uses LIKE for String values and '=' for others. A pattern such as "1%"
  ''' can match many rows, but only the first one returned is kept; with no match the result is
  ''' Nothing.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbxAddresses.clsDrxAddresses

    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)

      ' Build up the command string.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses]"

      ' Build up the 'Where' clause
      ' Support only simple AND operations in the 'WHERE' clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Add the 'Like' or '=' criteria
        If TypeOf spParam.Value Is String Then
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] LIKE " & spParam.ParameterName)
        Else
          lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
        End If
      Next

      ' Add the WHERE clause including the LIKE parameters' replacements
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      Using cmSelect As New SqlCommand(strSQL, scConnection)
        cmSelect.CommandTimeout = 30
        cmSelect.Parameters.AddRange(aspParams)
        Using daSource As New SqlDataAdapter(cmSelect)
          Using atSource As New clsDtxAddresses
            daSource.Fill(atSource)

            If atSource.Rows.Count > 0 Then
              ' The row comes from a table that is local to this method, so the caller gets the
              ' row object alone, not a loaded dataset.
              GetDataRowLike = DirectCast(atSource.Rows(0), clsDrxAddresses)
            End If
          End Using
        End Using
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataRowLike

  ''' <summary>
  ''' Looks up one address by ID on the caller's connection. It returns the matching row, or Nothing
  ''' when no row has that AddressID.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal lngAddressID As Long) As clsDbxAddresses.clsDrxAddresses

    Try

      Const strSQL As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
                                      "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
                               "FROM [xAddresses] " &
                               "WHERE [AddressID] = @AddressID"

      Using cmSelect As New SqlCommand(strSQL, scConnection)
        cmSelect.CommandTimeout = 30
        ' As in GetDataSet(Long), the Long goes in as a bigint parameter rather than as text in
        ' the SQL.
        cmSelect.Parameters.AddWithValue("@AddressID", lngAddressID)
        Using daSource As New SqlDataAdapter(cmSelect)
          Using atSource As New clsDtxAddresses
            daSource.Fill(atSource)

            If atSource.Rows.Count > 0 Then
              GetDataRow = DirectCast(atSource.Rows(0), clsDrxAddresses)
            End If
          End Using
        End Using
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataRow: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataRow

#End Region

#Region "Public Static Methods for xAddresses to Create a DataTable for clsDsxAddresses"

  '
  ' DataTable Selection Methods (xAddresses)
  ' ---------------------------
  ' All of these methods return a DataTable that need to be filled. This can be
  ' accomplished by creating a filled clsDsxAddresses and copying the DataTable
  ' to it using the .Merge method.
  '

  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) As clsDbxAddresses.clsDtxAddresses

    ' Returns every xAddresses row in a new clsDtxAddresses, read on the caller's connection. An
    ' empty table gives an empty clsDtxAddresses, not Nothing.
    Try

      Const strSQL As String = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
                                      "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
                               "FROM [xAddresses]"

      ' Create the DataTable
      Using cmSelect As New SqlCommand(strSQL, scConnection)
        cmSelect.CommandTimeout = 30
        Using daSource As New SqlDataAdapter(cmSelect)
          GetDataTable = New clsDtxAddresses
          ' Fill without a table name loads straight into the typed table passed in.
          daSource.Fill(GetDataTable)
        End Using
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataTable

  ''' <summary>
  ''' Whole-table read sorted by strOrderBy; the order text comes before the connection in the
  ''' argument list.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection) As clsDbxAddresses.clsDtxAddresses

    Try

      Dim strSQL As String

      ' CheckAddressOrderBy runs while this string is built, so a rejected order throws before the
      ' command is created.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
                      "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses] " &
               "ORDER BY " & CheckAddressOrderBy(strOrderBy)

      ' Create the DataTable
      Using cmSelect As New SqlCommand(strSQL, scConnection)
        cmSelect.CommandTimeout = 30
        Using daSource As New SqlDataAdapter(cmSelect)
          GetDataTableSort = New clsDtxAddresses
          daSource.Fill(GetDataTableSort)
        End Using
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataTableSort

  ''' <summary>
  ''' Returns every row whose columns equal all of the parameter values, each as an '=' test even
  ''' for strings, on the caller's connection. With no parameters this is the same as
  ''' GetDataTable(scConnection).
  ''' </summary>
  Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbxAddresses.clsDtxAddresses

    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)

      ' Build up the command string.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses]"

      ' Build up the 'Where' clause
      ' Support only simple AND operations in the 'WHERE' clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Add the '=' criteria
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add the WHERE clause including the '=' parameters' replacements
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Create the DataTable
      Using cmSelect As New SqlCommand(strSQL, scConnection)
        cmSelect.CommandTimeout = 30
        ' The SQL names placeholders exactly as the parameters are named, so the parameters must
        ' be added before Fill runs.
        cmSelect.Parameters.AddRange(aspParams)
        Using daSource As New SqlDataAdapter(cmSelect)
          GetDataTable = New clsDtxAddresses
          daSource.Fill(GetDataTable)
        End Using
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataTable

  ''' <summary>
  ''' Equality filter as in GetDataTable(scConnection, params) followed by a checked ORDER BY; it
  ''' returns a new clsDtxAddresses.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlConnection, ParamArray aspParams() As SqlParameter) As clsDbxAddresses.clsDtxAddresses

    Try

      Dim strSQL As String
      Dim spParam As SqlParameter
      Dim lstWhere As New List(Of String)

      ' Build up the command string.
      strSQL = "SELECT [AddressID], [AddressLine1], [AddressLine2], [SuburbID], [StateID], " &
               "[AddressTypeID], [PostcodeID], [CountryID], [CompanyID] " &
               "FROM [xAddresses]"

      ' Build up the 'Where' clause
      ' Support only simple AND operations in the 'WHERE' clause
      For Each spParam In aspParams
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Add the '=' criteria
        lstWhere.Add("[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "] = " & spParam.ParameterName)
      Next

      ' Add the WHERE clause including the '=' parameters' replacements
      If lstWhere.Count > 0 Then
        strSQL &= " WHERE " & Join(lstWhere.ToArray, " AND ")
      End If

      ' Example: strOrderBy "SuburbID, AddressLine1 DESC" gives " ORDER BY SuburbID, AddressLine1
      ' DESC" after any WHERE clause.
      strSQL &= " ORDER BY " & CheckAddressOrderBy(strOrderBy)

      ' Create the DataTable
      Using cmSelect As New SqlCommand(strSQL, scConnection)
        cmSelect.CommandTimeout = 30
        cmSelect.Parameters.AddRange(aspParams)
        Using daSource As New SqlDataAdapter(cmSelect)
          GetDataTableSort = New clsDtxAddresses
          ' The rows arrive in the requested order in the typed table, which the caller can merge
          ' into a filled clsDsxAddresses.
          daSource.Fill(GetDataTableSort)
        End Using
      End Using

    Catch tex As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbxAddresses.GetDataTable: Error retrieving data from table ""xAddresses"": " & ex.Message, ex)
    End Try

  End Function  ' GetDataTableSort

#End Region

  ' Accept only column names with an optional ASC/DESC, separated by commas.
  Private Shared Function CheckAddressOrderBy(ByVal strOrderBy As String) As String

    ' Each comma-separated item must be one or more word characters, dots or square brackets,
    ' optionally followed by whitespace and ASC or DESC in any case. For example, "[SuburbID]
    ' desc, AddressLine1" passes, while "AddressID;" and an empty string fail, because ';' is
    ' outside the class and at least one name character is required.
    If strOrderBy Is Nothing OrElse
       Not Regex.IsMatch(strOrderBy, "^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase) Then
      ' Nothing is rejected here as well. The message shows the offending text, and the calling
      ' method wraps it in its own ApplicationException.
      Throw New ApplicationException("Invalid sort order: " & strOrderBy)
    End If

    ' The accepted text is returned unchanged, including its spacing and brackets, and is joined
    ' into the SQL as is.
    Return strOrderBy

  End Function  ' CheckAddressOrderBy

#End Region

End Class
