' Builds and runs read-only SELECT queries over the three columns UserContactID, ContactID and
' UserID of qUserContact. The rows come back as the typed table clsDtqUserContact, the typed
' dataset clsDsqUserContact, or a single typed row clsDrqUserContact. Each method composes its SQL
' text, puts it on a 30-second SqlCommand bound to the caller's connection, and lets a
' SqlDataAdapter fill a result object created for that call, so calls share no state. Filters come
' either from one Int64 key bound as @UserContactID or from caller-supplied SqlParameters whose
' names double as column names. The Like variants turn string-valued parameters into LIKE tests,
' the Sort variants append an ORDER BY clause, and failures other than thread aborts are rethrown
' as ApplicationException with the original as inner exception.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqUserContact

#Region "Table Search Methods"

  ' GetDataTableLike()
  Friend Shared Function GetDataTableLike(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbqUserContact.clsDtqUserContact

    ' The Try also covers the parameter-name check. A name without '@' therefore reaches the
    ' caller as an ApplicationException whose InnerException carries the "missing leading '@'"
    ' message, not as that exception directly. The outer message then reads as the fixed prefix
    ' followed by that inner text.
    Try

      Dim strSQL As String
      Dim sparamTemp As SqlClient.SqlParameter
      Dim lstrConditions As New List(Of String)

      ' No ORDER BY is added here, so the row order of the returned table is whatever SQL Server
      ' produces. Use GetDataTableLikeSort when callers depend on order.
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
      For Each sparamTemp In aspParams
        ' Each parameter name doubles as a column name: "@UserID" yields the column [UserID] and
        ' stays the placeholder @UserID. The name must therefore match a column of qUserContact,
        ' or the server rejects the statement and the error is wrapped below. Trim("@"c) strips
        ' '@' from both ends of the name.
        If (Not sparamTemp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparamTemp.ParameterName)
        End If
        ' Only a value of type String selects LIKE, so any wildcards must sit in the value itself.
        ' For example, Value "%an%" on "@UserID" gives "[UserID] LIKE @UserID". Any other value
        ' type, including Nothing or DBNull, gives an equality test, so Value 5 on "@ContactID"
        ' gives "[ContactID] = @ContactID".
        If (TypeOf sparamTemp.Value Is String) Then
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] LIKE " & sparamTemp.ParameterName)
        Else
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] = " & sparamTemp.ParameterName)
        End If
      Next
      ' Conditions are joined with AND, so every parameter must hold for a row to be returned. Two
      ' parameters, @ContactID = 5 and @UserID = "7%", give " WHERE [ContactID] = @ContactID AND
      ' [UserID] LIKE @UserID". With an empty parameter array no WHERE is added and the whole view
      ' is returned.
      If (lstrConditions.Count > 0) Then
        strSQL &= " WHERE " & Join(lstrConditions.ToArray(), " AND ")
      End If
      ' Disposing the command and adapter at the end of the Using blocks leaves scConnection
      ' itself to the caller. The adapter's Fill opens the connection for the read if it is closed
      ' and closes it afterwards, but leaves an already open connection open.
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' The caller's own SqlParameter objects are added to this command's collection. ADO.NET
        ' lets a SqlParameter belong to only one parameter collection at a time, so callers should
        ' build new parameter objects for each call instead of reusing ones already passed here.
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataTableLike = New clsDbqUserContact.clsDtqUserContact()
          ' Fill adds one typed row per result row to the table created just above. When nothing
          ' matches, an empty table is returned rather than Nothing.
          sdaAdapter.Fill(GetDataTableLike)
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      ' A ThreadAbortException is rethrown as it is, so the general handler below never wraps it.
      Throw

    Catch ex As Exception
      ' Any other failure, whether a SQL error, a timeout after the 30 seconds set above, or the
      ' parameter-name check, becomes an ApplicationException. It carries the fixed prefix text
      ' plus the original message and keeps the original as InnerException for callers that need
      ' the SqlException details.
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ' GetDataTableLikeSort()
  Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDbqUserContact.clsDtqUserContact

    Try

      Dim strSQL As String
      Dim sparamTemp As SqlClient.SqlParameter
      Dim lstrConditions As New List(Of String)

      ' The filter building is the same as in GetDataTableLike. The ORDER BY clause is appended
      ' only after the WHERE clause is complete, because SQL requires it to follow WHERE.
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
      For Each sparamTemp In aspParams
        If (Not sparamTemp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparamTemp.ParameterName)
        End If
        If (TypeOf sparamTemp.Value Is String) Then
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] LIKE " & sparamTemp.ParameterName)
        Else
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] = " & sparamTemp.ParameterName)
        End If
      Next
      If (lstrConditions.Count > 0) Then
        strSQL &= " WHERE " & Join(lstrConditions.ToArray(), " AND ")
      End If
      ' strOrderBy is added as SQL text, not as a parameter, so it must be a valid ORDER BY list
      ' such as "[UserID] DESC". For Nothing or a blank string ORDER BY is left out.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' A new table is created on every call, so results of repeated calls never share rows.
          GetDataTableLikeSort = New clsDbqUserContact.clsDtqUserContact()
          sdaAdapter.Fill(GetDataTableLikeSort)
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function


#End Region

#Region "Table GetDataTable Methods"

  ' GetDataTable()
  ' get dataset with primary key
  Friend Shared Function GetDataTable(ByVal scConnection As SqlClient.SqlConnection, ByVal lngUserContactID As Int64) As clsDbqUserContact.clsDtqUserContact

    ' Looks up by the key column only. The Int64 is bound as @UserContactID, so the table holds
    ' the rows whose UserContactID equals it, and it is empty for an unknown key.
    Try

      Dim strSQL As String

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact] " & _
          "WHERE [UserContactID] = @UserContactID"

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' parameters
        scmCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          ' The typed table is created inside the Using so that a failing Fill leaves no
          ' half-built result. The exception path below then replaces the return value with an
          ' exception.
          GetDataTable = New clsDbqUserContact.clsDtqUserContact()
          sdaAdapter.Fill(GetDataTable)
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function


  ' GetDataTableSort()
  ' get dataset with primary key
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal lngUserContactID As Int64) As clsDbqUserContact.clsDtqUserContact

    Try

      ' The ORDER BY is appended after the key filter in the same string expression. A blank or
      ' Nothing strOrderBy adds an empty string, which leaves exactly the statement GetDataTable
      ' runs.
      Dim strSQL As String

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact] " & _
          "WHERE [UserContactID] = @UserContactID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' parameters
        scmCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataTableSort = New clsDbqUserContact.clsDtqUserContact()
          sdaAdapter.Fill(GetDataTableSort)
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataTable: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function


#End Region

#Region "Table GetDataSet Methods"

  ' GetDataSet()
  ' get all
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection) As clsDsqUserContact

    ' Reads the whole of qUserContact with no WHERE clause, so both the result size and the time
    ' against the 30-second timeout grow with the view.
    Try

      Dim strSQL As String

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact]"

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSet = New clsDsqUserContact()
          ' The rows go into the dataset table named "qUserContact". Fill uses a table of that
          ' name if the dataset already has one, and creates it otherwise.
          sdaAdapter.Fill(GetDataSet, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ' GetDataSetSort()
  ' get all
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection) As clsDsqUserContact

    ' Runs the same unfiltered read as GetDataSet, followed by the optional ORDER BY. With Nothing
    ' or a blank strOrderBy the statement is identical to GetDataSet's.
    Try

      Dim strSQL As String

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSetSort = New clsDsqUserContact()
          sdaAdapter.Fill(GetDataSetSort, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

#End Region


  ' GetDataSet() 
  ' get dataset by parameter
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqUserContact

    ' Builds the same AND-joined column filter as the Like methods, but without the String test.
    ' An empty parameter array therefore returns every row of the view.
    Try

      Dim strSQL As String
      Dim sparamTemp As SqlClient.SqlParameter
      Dim lstrConditions As New List(Of String)

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact]"

      For Each sparamTemp In aspParams
        If (Not sparamTemp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparamTemp.ParameterName)
        End If
        ' Every parameter becomes an equality test whatever its type. A String value such as
        ' "%an%" is compared as literal text here, not as a pattern; use GetDataSetLike for
        ' pattern matching.
        lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] = " & sparamTemp.ParameterName)
      Next

      If (lstrConditions.Count > 0) Then
        strSQL &= " WHERE " & Join(lstrConditions.ToArray(), " AND ")
      End If

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' parameters
        scmCommand.Parameters.AddRange(aspParams)
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSet = New clsDsqUserContact()
          sdaAdapter.Fill(GetDataSet, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ' GetDataSetSort() 
  ' get dataset by parameter
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqUserContact
    Try

      Dim strSQL As String
      Dim sparamTemp As SqlClient.SqlParameter
      Dim lstrConditions As New List(Of String)

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact]"

      For Each sparamTemp In aspParams
        If (Not sparamTemp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparamTemp.ParameterName)
        End If
        ' Filtering is equality-only, as in the ParamArray GetDataSet above. The ORDER BY below is
        ' added only after the WHERE clause is complete.
        lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] = " & sparamTemp.ParameterName)
      Next

      If (lstrConditions.Count > 0) Then
        strSQL &= " WHERE " & Join(lstrConditions.ToArray(), " AND ")
      End If

      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' parameters
        scmCommand.Parameters.AddRange(aspParams)
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSetSort = New clsDsqUserContact()
          sdaAdapter.Fill(GetDataSetSort, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ' GetDataSetLike()
  ' get DataSet where parameter like
  Friend Shared Function GetDataSetLike(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqUserContact

    Try

      Dim strSQL As String
      Dim sparamTemp As SqlClient.SqlParameter
      Dim lstrConditions As New List(Of String)

      strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
      For Each sparamTemp In aspParams
        If (Not sparamTemp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparamTemp.ParameterName)
        End If
        ' String values select LIKE and all other values select equality, just as in
        ' GetDataTableLike. The only difference is that the rows land in the dataset's
        ' "qUserContact" table instead of a standalone typed table.
        If (TypeOf sparamTemp.Value Is String) Then
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] LIKE " & sparamTemp.ParameterName)
        Else
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] = " & sparamTemp.ParameterName)
        End If
      Next
      If (lstrConditions.Count > 0) Then
        strSQL &= " WHERE " & Join(lstrConditions.ToArray(), " AND ")
      End If
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSetLike = New clsDsqUserContact()
          sdaAdapter.Fill(GetDataSetLike, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ' GetDataSetLikeSort()
  ' get DataSet where parameter like
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
      ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqUserContact

    Try

      Dim strSQL As String
      Dim sparamTemp As SqlClient.SqlParameter
      Dim lstrConditions As New List(Of String)

      strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
      For Each sparamTemp In aspParams
        If (Not sparamTemp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparamTemp.ParameterName)
        End If
        If (TypeOf sparamTemp.Value Is String) Then
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] LIKE " & sparamTemp.ParameterName)
        Else
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] = " & sparamTemp.ParameterName)
        End If
      Next
      If (lstrConditions.Count > 0) Then
        strSQL &= " WHERE " & Join(lstrConditions.ToArray(), " AND ")
      End If
      ' This is appended after the WHERE clause has been built from the parameters, so sorting
      ' applies to the filtered rows only.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSetLikeSort = New clsDsqUserContact()
          sdaAdapter.Fill(GetDataSetLikeSort, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function


  ' GetDataSet() 
  Friend Shared Function GetDataSet(ByVal scConnection As SqlClient.SqlConnection, ByVal lngUserContactID As Int64) As clsDsqUserContact

    ' Returns the rows GetDataTable returns for the same key, but wrapped in a clsDsqUserContact
    ' with the rows in its "qUserContact" table.
    Try

      Dim strSQL As String

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact] " & _
          "WHERE [UserContactID] = @UserContactID"

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' parameters
        scmCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSet = New clsDsqUserContact()
          sdaAdapter.Fill(GetDataSet, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ' GetDataSetSort() 
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, ByVal scConnection As SqlClient.SqlConnection, ByVal lngUserContactID As Int64) As clsDsqUserContact

    ' Combines the key filter with the optional ORDER BY. For Nothing or a blank strOrderBy the
    ' statement matches the key overload of GetDataSet exactly.
    Try

      Dim strSQL As String

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact] " & _
          "WHERE [UserContactID] = @UserContactID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' parameters
        scmCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetDataSetSort = New clsDsqUserContact()
          sdaAdapter.Fill(GetDataSetSort, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataSet: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function


  ' overloaded GetRecord
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, ByVal lngUserContactID As Int64) As clsDsqUserContact

    ' Runs the same statement as the key overload of GetDataSet. Despite its name it returns a
    ' dataset holding every row whose UserContactID equals the key, which is empty when nothing
    ' matches.
    Try

      Dim strSQL As String

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact] " & _
          "WHERE [UserContactID] = @UserContactID"

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' parameters
        scmCommand.Parameters.AddWithValue("@UserContactID", lngUserContactID)
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetRecord = New clsDsqUserContact()
          sdaAdapter.Fill(GetRecord, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetRecord: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ' GetRecord() 
  ' get dataset of single record by parameter
  Friend Shared Function GetRecord(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDsqUserContact

    Try

      Dim strSQL As String
      Dim sparamTemp As SqlClient.SqlParameter
      Dim lstrConditions As New List(Of String)

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " & _
          "FROM [qUserContact]"

      For Each sparamTemp In aspParams
        If (Not sparamTemp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparamTemp.ParameterName)
        End If
        ' Nothing limits the result to one row. Equality on a non-key column such as @UserID can
        ' match many rows, and Fill puts all of them into the dataset.
        lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] = " & sparamTemp.ParameterName)
      Next

      If (lstrConditions.Count > 0) Then
        strSQL &= " WHERE " & Join(lstrConditions.ToArray(), " AND ")
      End If

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        ' parameters
        scmCommand.Parameters.AddRange(aspParams)
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetRecord = New clsDsqUserContact()
          sdaAdapter.Fill(GetRecord, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetRecord: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ' GetRecordLike()
  ' get dataset of single record by parameter
  Friend Shared Function GetRecordLike(ByVal scConnection As SqlClient.SqlConnection, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter) As clsDsqUserContact
    Try

      Dim strSQL As String
      Dim sparamTemp As SqlClient.SqlParameter
      Dim lstrConditions As New List(Of String)

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] FROM [qUserContact]"
      For Each sparamTemp In aspParams
        If (Not sparamTemp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparamTemp.ParameterName)
        End If
        ' String values are matched as patterns, so even a value without wildcards can match
        ' several rows. As in GetRecord, every match is filled into the dataset rather than just
        ' one record.
        If (TypeOf sparamTemp.Value Is String) Then
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] LIKE " & sparamTemp.ParameterName)
        Else
          lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] = " & sparamTemp.ParameterName)
        End If
      Next
      If (lstrConditions.Count > 0) Then
        strSQL &= " WHERE " & Join(lstrConditions.ToArray(), " AND ")
      End If
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection)
        scmCommand.CommandTimeout = 30
        scmCommand.Parameters.AddRange(aspParams)
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          GetRecordLike = New clsDsqUserContact()
          sdaAdapter.Fill(GetRecordLike, "qUserContact")
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetRecord: " & _
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function


  ' GetDataRow() 
  ' get datarow of record
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection,
      ByVal stTransaction As SqlClient.SqlTransaction) As clsDbqUserContact.clsDrqUserContact

    ' initialize return value
    GetDataRow = Nothing

    ' Reads the whole view and keeps only its first row, or returns the Nothing set above when the
    ' view is empty. With no ORDER BY, SQL Server decides which row comes first, so repeated calls
    ' need not return the same row.
    Try

      Dim strSQL As String

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " &
          "FROM [qUserContact]"

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        ' The transaction is attached to the command because SqlClient requires it whenever the
        ' connection has a pending local transaction. Passing Nothing works when there is none.
        scmCommand.CommandTimeout = 30
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          Using dtqUserContact As New clsDbqUserContact.clsDtqUserContact()
            sdaAdapter.Fill(dtqUserContact)
            If (dtqUserContact.Rows.Count > 0) Then
              ' DirectCast succeeds only if the typed table creates clsDrqUserContact rows.
              ' Disposing the table at the end of the Using does not clear its rows, so the
              ' returned row keeps its values and its link to the table.
              GetDataRow = DirectCast(dtqUserContact.Rows(0), clsDbqUserContact.clsDrqUserContact)
            End If
          End Using
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataRow: " &
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

  ' GetDataRow() 
  ' get datarow of record by parameter
  Friend Shared Function GetDataRow(ByVal scConnection As SqlClient.SqlConnection,
      ByVal stTransaction As SqlClient.SqlTransaction, ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) As clsDbqUserContact.clsDrqUserContact

    ' initialize return value
    GetDataRow = Nothing

    ' Filters with equality only, joined by AND, and keeps the first matching row. When several
    ' rows match, the others are still read from the server and then dropped.
    Try

      Dim strSQL As String
      Dim sparamTemp As SqlClient.SqlParameter
      Dim lstrConditions As New List(Of String)

      ' create the SQL
      strSQL = "SELECT [UserContactID], [ContactID], [UserID] " &
          "FROM [qUserContact]"

      For Each sparamTemp In aspParams
        If (Not sparamTemp.ParameterName.StartsWith("@")) Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & sparamTemp.ParameterName)
        End If
        ' A String value is compared literally here, unlike in GetRecordLike, so "%" in a value is
        ' not a wildcard.
        lstrConditions.Add("[" & sparamTemp.ParameterName.Trim("@"c) & "] = " & sparamTemp.ParameterName)
      Next

      If (lstrConditions.Count > 0) Then
        strSQL &= " WHERE " & Join(lstrConditions.ToArray(), " AND ")
      End If

      ' create and configure the command
      Using scmCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
        scmCommand.CommandTimeout = 30
        ' parameters
        scmCommand.Parameters.AddRange(aspParams)
        ' create and configure the adapter
        Using sdaAdapter As New SqlClient.SqlDataAdapter(scmCommand)
          Using dtqUserContact As New clsDbqUserContact.clsDtqUserContact()
            sdaAdapter.Fill(dtqUserContact)
            If (dtqUserContact.Rows.Count > 0) Then
              ' When nothing matches, the Nothing assigned before the Try is returned. Callers
              ' must therefore check for Nothing before reading fields of the row.
              GetDataRow = DirectCast(dtqUserContact.Rows(0), clsDbqUserContact.clsDrqUserContact)
            End If
          End Using
        End Using
      End Using

    Catch tae As Threading.ThreadAbortException
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqUserContact.GetDataRow: " &
          "Error retrieving data from table ""qUserContact"": " & ex.Message, ex)

    End Try

  End Function

End Class
