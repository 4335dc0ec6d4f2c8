Option Strict On
Option Explicit On

Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbqWarranty

#Region "Methods"

  ''' <summary>
  ''' Get a dataset filled with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table. Sort the result.
  ''' </summary>
  ''' <param name="strOrderBy">The sort clause'g rules.</param>
  ''' <param name="scConnection">The SQL connection to use.</param>
  ''' <param name="stTransaction">The SQL transaction to use (or nothing).</param>
  ''' <param name="aspParams">Search parameters (to build a WHERE clause).</param>
  ''' <returns>A typed dataset of records. If none are selected it returns a typed dataset with no records.</returns>
  ''' <remarks>
  ''' Written 1/22/2015 to work around the VS2010 Table Adapter bug that doesn't create a good "GetData..." method
  ''' when no parameters are used or only fields not found in the sort clause are searched on.
  ''' </remarks>
  Friend Shared Function GetDataSetLikeSort(strOrderBy As String _
                                            , scConnection As SqlConnection _
                                            , stTransaction As SqlTransaction _
                                            , ParamArray aspParams As SqlParameter()) As clsDsqWarranty
    ' Builds one WHERE term per parameter, joined with AND, then appends strOrderBy. With no
    ' parameters, every row is returned, sorted. strOrderBy is inserted as SQL text, not as a
    ' parameter, so it must be a valid sort list over qWarranty's columns, such as
    ' "[WarrantyDescription] ASC". For Nothing or a blank string ORDER BY is left out.
    Dim lstParamStrings As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String

    ' Two parameters, a String @WarrantyDescription and a Boolean @WarrantyIsActive, give " WHERE
    ' [WarrantyDescription] LIKE @WarrantyDescription AND [WarrantyIsActive] = @WarrantyIsActive".
    Try
      ' Create default List of search strings array 
      lstParamStrings = New List(Of String)
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Add select parameters
      For Each spParam In aspParams
        ' Throw an exception if the parameter name doesn't start with the expected leading '@'.
        If Not spParam.ParameterName.StartsWith("@") Then
          ' This exception is raised inside the Try, so the general Catch below wraps it in a
          ' second ApplicationException; callers find this message in InnerException.
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Build parameters
        If TypeOf spParam.Value Is String Then
          ' The column name is the parameter name with '@' trimmed, so "@WarrantyDescription"
          ' holding "Ext%" becomes "[WarrantyDescription] LIKE @WarrantyDescription". Parameter
          ' names must therefore match qWarranty column names. A String value always gets LIKE, so
          ' the caller supplies any % or _ wildcards; without them only whole values match.
          lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          ' Every value that is not a String gets "=", including Nothing and DBNull.Value. "=
          ' NULL" matches no rows under the default ANSI_NULLS ON setting, so a NULL column cannot
          ' be found this way.
          lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' Add WHERE clause if there is one
      If lstParamStrings.Count > 0 Then _
        strSQL &= " WHERE " & Join(lstParamStrings.ToArray, " AND ")
      ' Add ORDER BY
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
      ' Create command
      Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set command parameter(s)
        cmdTemp.CommandTimeout = 30
        ' Add parameters
        cmdTemp.Parameters.AddRange(aspParams)
        ' Fill opens scConnection if it is closed and closes it again afterwards. An open
        ' connection is left open, which lets the read run inside the caller's transaction.
        Using adpTemp As New SqlDataAdapter(cmdTemp)
          ' A new dataset is made for every call, and failures throw. The function returns this
          ' object or an exception, never Nothing, and an empty result has no rows.
          GetDataSetLikeSort = New clsDsqWarranty
          ' If the dataset already has a table named "qWarranty", the rows go there; otherwise
          ' Fill adds a table with that name.
          adpTemp.Fill(GetDataSetLikeSort, "qWarranty")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      ' The ThreadAbortException handler above must stay before this one, because the first
      ' matching Catch wins and this one would otherwise wrap it. Everything else reaches the
      ' caller as ApplicationException, with the original SqlException or other error in
      ' InnerException.
      Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Get a dataset filled with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table.
  ''' </summary>
  ''' <param name="scConnection">The SQL connection to use.</param>
  ''' <param name="stTransaction">The SQL transaction to use (or nothing).</param>
  ''' <param name="lngWarrantyID">key field of type long</param>
  ''' <returns>A typed dataset of records. If none are selected it returns a typed dataset with no records.</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetDataSet(scConnection As SqlConnection _
                                    , stTransaction As SqlTransaction _
                                    , lngWarrantyID As Long _
                                    ) As clsDsqWarranty
    Dim strSQL As String

    ' stTransaction must be the transaction active on scConnection, or Nothing when there is none.
    ' SqlClient rejects a command on a connection with a pending local transaction unless the
    ' command carries that transaction.
    Try
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID"
      ' Create command
      Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set command parameter(s)
        cmdTemp.CommandTimeout = 30
        ' AddWithValue infers bigint from the Long. An ID with no matching row gives an empty
        ' table, not an error.
        cmdTemp.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
        Using adpTemp As New SqlDataAdapter(cmdTemp)
          GetDataSet = New clsDsqWarranty
          adpTemp.Fill(GetDataSet, "qWarranty")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.GetDataSet: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Get a recordset filled with the selected records.
  ''' </summary>
  ''' <param name="scConnection">The SQL connection to use.</param>
  ''' <param name="stTransaction">The SQL transaction to use (or nothing).</param>
  ''' <param name="lngWarrantyID">key field of type long</param>
  ''' <returns>A typed data table of records. If none are selected it returns a typed data table with no records.</returns>
  ''' <remarks></remarks>
  Friend Shared Function GetRecord(scConnection As SqlConnection _
                                   , stTransaction As SqlTransaction _
                                   , lngWarrantyID As Long _
                                   ) As clsDsqWarranty
    ' Same query, same parameter and same result as GetDataSet(scConnection, stTransaction,
    ' lngWarrantyID), so a change to one belongs in both.
    Dim strSQL As String

    Try
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID"
      ' Create command
      Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set command parameter(s)
        cmdTemp.CommandTimeout = 30
        cmdTemp.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
        Using adpTemp As New SqlDataAdapter(cmdTemp)
          GetRecord = New clsDsqWarranty
          adpTemp.Fill(GetRecord, "qWarranty")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.GetRecord: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Function
  Friend Shared Function GetRecord(scConnection As SqlConnection _
                                   , stTransaction As SqlTransaction _
                                   , ParamArray aspParams As SqlParameter()) As clsDsqWarranty
    Dim lstParamStrings As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String

    Try
      ' Create default List of search strings array 
      lstParamStrings = New List(Of String)
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Add select parameters
      For Each spParam In aspParams
        ' Throw an exception if the parameter name doesn't start with the expected leading '@'.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Build parameters
        lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      ' Add WHERE clause if there is one
      If lstParamStrings.Count > 0 Then _
        strSQL &= " WHERE " & Join(lstParamStrings.ToArray, " AND ")
      ' Create command
      Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set command parameter(s)
        cmdTemp.CommandTimeout = 30
        ' Add parameters
        cmdTemp.Parameters.AddRange(aspParams)
        Using adpTemp As New SqlDataAdapter(cmdTemp)
          GetRecord = New clsDsqWarranty
          adpTemp.Fill(GetRecord, "qWarranty")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.GetRecord: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Get a recordset filled with the selected records.
  ''' </summary>
  ''' <param name="scConnection">The SQL connection to use.</param>
  ''' <param name="stTransaction">The SQL transaction to use (or nothing).</param>
  ''' <returns>A typed data table of records. If none are selected it returns a typed data table with no records.</returns>
  Friend Shared Function GetRecordLike(scConnection As SqlConnection, stTransaction As SqlTransaction, ParamArray aspParams As SqlParameter()) As clsDsqWarranty
    ' Same WHERE rules as GetDataSetLikeSort, but without ORDER BY, so row order is whatever the
    ' server returns.
    Dim lstParamStrings As List(Of String)
    Dim spParam As SqlParameter
    Dim strSQL As String

    Try
      ' Create default List of search strings array 
      lstParamStrings = New List(Of String)
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Add select parameters
      For Each spParam In aspParams
        ' Throw an exception if the parameter name doesn't start with the expected leading '@'.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Build parameters
        If TypeOf spParam.Value Is String Then
          lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' Add WHERE clause if there is one
      If lstParamStrings.Count > 0 Then _
        strSQL &= " WHERE " & Join(lstParamStrings.ToArray, " AND ")
      ' Create command
      Using cmdTemp As New SqlCommand(strSQL, scConnection, stTransaction)
        ' Set command parameter(s)
        cmdTemp.CommandTimeout = 30
        ' Add parameters
        cmdTemp.Parameters.AddRange(aspParams)
        Using adpTemp As New SqlDataAdapter(cmdTemp)
          GetRecordLike = New clsDsqWarranty
          adpTemp.Fill(GetRecordLike, "qWarranty")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.GetRecord: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Function

  ''' <summary>
  ''' Load a dataset with all the records. This dataset has a different name to reinforce the fact that it
  ''' comes from a query and not from a table. This dataset is not sorted.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <remarks></remarks>
  Friend Shared Sub Fill(dsDataSet As DataSet)

    ' Opens its own connection from g_strConnectionString with no transaction, so it cannot join a
    ' transaction the caller holds elsewhere. Rows are added to dsDataSet without clearing it. A
    ' second call duplicates rows unless the table has a primary key, in which case rows with the
    ' same key are updated.
    Try
      ' Create query string
      Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Open a connection
      Using cnSQL As New SqlConnection(mdlDeclarations.g_strConnectionString)
        ' The connection is opened here, so Fill leaves it open, and the Close and Using below
        ' release it.
        cnSQL.Open()
        ' Create command
        Using cmdTemp As New SqlCommand(strSQL, cnSQL)
          ' The timeout is in seconds. A longer run raises a SqlException that is wrapped below.
          cmdTemp.CommandTimeout = 30
          Using adpTemp As New SqlDataAdapter(cmdTemp)
            adpTemp.Fill(dsDataSet, "qWarranty")
          End Using
        End Using
        ' Close covers the normal path; the Using block still closes the connection when Fill
        ' throws.
        cnSQL.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with all the records. This dataset has a different name to reinforce the fact that it
  ''' comes from a query and not from a table. Sort the result.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="strOrderBy">The sort clause'g rules (supplied using IntelliSense).</param>
  ''' <remarks></remarks>
  Friend Shared Sub FillSort(dsDataSet As DataSet _
                             , strOrderBy As String _
                             )

    ' Rows arrive in the ORDER BY order but are appended to whatever dsDataSet already holds, so
    ' an already-filled table is not sorted as a whole. strOrderBy is SQL text, and for Nothing or
    ' a blank string ORDER BY is left out.
    Try
      ' Create query string
      Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] " _
        & If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)
      ' Open a connection
      Using cnSQL As New SqlConnection(mdlDeclarations.g_strConnectionString)
        cnSQL.Open()
        ' Create command
        Using cmdTemp As New SqlCommand(strSQL, cnSQL)
          cmdTemp.CommandTimeout = 30
          Using adpTemp As New SqlDataAdapter(cmdTemp)
            adpTemp.Fill(dsDataSet, "qWarranty")
          End Using
        End Using
        cnSQL.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table. This dataset is not sorted.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="aspParams">Whatever parameters are needed to select records.</param>
  ''' <remarks></remarks>
  Friend Shared Sub Fill(dsDataSet As DataSet _
                         , ParamArray aspParams As SqlParameter() _
                         )
    ' Exact-match search with the same rules as the GetRecord overload that takes parameters. With
    ' no parameters, it loads every row.
    Dim spParam As SqlParameter
    Dim lstParamStrings As List(Of String)
    Dim strSQL As String

    Try
      ' Create default List of search strings array 
      lstParamStrings = New List(Of String)
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Add select parameters
      For Each spParam In aspParams
        ' Throw an exception if the parameter name doesn't start with the expected leading '@'.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Build parameters
        lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      ' Add WHERE clause if there is one
      If lstParamStrings.Count > 0 Then _
        strSQL &= " WHERE " & Join(lstParamStrings.ToArray, " AND ")
      ' Open a connection
      Using cnSQL As New SqlConnection(mdlDeclarations.g_strConnectionString)
        cnSQL.Open()
        ' Create command
        Using cmdTemp As New SqlCommand(strSQL, cnSQL)
          cmdTemp.CommandTimeout = 30
          ' A SqlParameter can belong to only one SqlParameterCollection. Adding one that is still
          ' in another command's collection throws ArgumentException, so each call needs its own
          ' parameter objects.
          cmdTemp.Parameters.AddRange(aspParams)
          Using adpTemp As New SqlDataAdapter(cmdTemp)
            adpTemp.Fill(dsDataSet, "qWarranty")
          End Using
        End Using
        cnSQL.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table. Sort the result.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="strOrderBy">The sort clause'g rules (supplied using IntelliSense).</param>
  ''' <param name="aspParams">Whatever parameters are needed to select records.</param>
  ''' <remarks></remarks>
  Friend Shared Sub FillSort(dsDataSet As DataSet _
                             , strOrderBy As String _
                             , ParamArray aspParams As SqlParameter() _
                             )
    Dim spParam As SqlParameter
    Dim lstParamStrings As List(Of String)
    Dim strSQL As String

    ' Exact matches joined with AND, then the raw strOrderBy text. Rows are appended to existing
    ' contents, not merged into one sorted order.
    Try
      ' Create default List of search strings array 
      lstParamStrings = New List(Of String)
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Add select parameters
      For Each spParam In aspParams
        ' Throw an exception if the parameter name doesn't start with the expected leading '@'.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Build parameters
        lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      ' Add WHERE clause if there is one
      If lstParamStrings.Count > 0 Then _
        strSQL &= " WHERE " & Join(lstParamStrings.ToArray, " AND ")
      ' Add ORDER BY clause
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
      ' Open a connection
      Using cnSQL As New SqlConnection(mdlDeclarations.g_strConnectionString)
        cnSQL.Open()
        ' Create command
        Using cmdTemp As New SqlCommand(strSQL, cnSQL)
          cmdTemp.CommandTimeout = 30
          ' Each call needs new SqlParameter objects, because a parameter still held by another
          ' command's collection cannot be added here.
          cmdTemp.Parameters.AddRange(aspParams)
          Using adpTemp As New SqlDataAdapter(cmdTemp)
            adpTemp.Fill(dsDataSet, "qWarranty")
          End Using
        End Using
        cnSQL.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table. This dataset is not sorted.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="aspParams">Whatever parameters are needed to select records (like).</param>
  ''' <remarks></remarks>
  Friend Shared Sub FillLike(dsDataSet As DataSet _
                             , ParamArray aspParams As SqlParameter() _
                             )
    Dim spParam As SqlParameter
    Dim lstParamStrings As List(Of String)
    Dim strSQL As String

    ' String values use LIKE and other values use "=", as in GetDataSetLikeSort. Wildcards come
    ' from the caller's values, and no parameters means all rows.
    Try
      ' Create default List of search strings array 
      lstParamStrings = New List(Of String)
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Add select parameters
      For Each spParam In aspParams
        ' Throw an exception if the parameter name doesn't start with the expected leading '@'.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Build parameters
        If TypeOf spParam.Value Is String Then
          lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' Add WHERE clause if there is one
      If lstParamStrings.Count > 0 Then _
        strSQL &= " WHERE " & Join(lstParamStrings.ToArray, " AND ")
      ' Open a connection
      Using cnSQL As New SqlConnection(mdlDeclarations.g_strConnectionString)
        cnSQL.Open()
        ' Create command
        Using cmdTemp As New SqlCommand(strSQL, cnSQL)
          cmdTemp.CommandTimeout = 30
          ' The same SqlParameter objects cannot be passed to a second call while they remain in
          ' this command's collection.
          cmdTemp.Parameters.AddRange(aspParams)
          Using adpTemp As New SqlDataAdapter(cmdTemp)
            adpTemp.Fill(dsDataSet, "qWarranty")
          End Using
        End Using
        cnSQL.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table. Sort the result.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="strOrderBy">The sort clause'g rules (supplied using IntelliSense).</param>
  ''' <param name="aspParams">Whatever parameters are needed to select records (like).</param>
  ''' <remarks></remarks>
  Friend Shared Sub FillLikeSort(dsDataSet As DataSet _
                                 , strOrderBy As String _
                                 , ParamArray aspParams As SqlParameter() _
                                 )
    Dim spParam As SqlParameter
    Dim lstParamStrings As List(Of String)
    Dim strSQL As String

    ' LIKE for String values, "=" for the rest, then the raw strOrderBy text. This is the
    ' connection-owning counterpart of GetDataSetLikeSort, but it loads into the caller's dataset
    ' instead of a new one.
    Try
      ' Create default List of search strings array 
      lstParamStrings = New List(Of String)
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Add select parameters
      For Each spParam In aspParams
        ' Throw an exception if the parameter name doesn't start with the expected leading '@'.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Build parameters
        If TypeOf spParam.Value Is String Then
          lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] LIKE " & spParam.ParameterName)
        Else
          lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
        End If
      Next
      ' Add WHERE clause if there is one
      If lstParamStrings.Count > 0 Then _
        strSQL &= " WHERE " & Join(lstParamStrings.ToArray, " AND ")
      ' Add ORDER BY
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
      ' Open a connection
      Using cnSQL As New SqlConnection(mdlDeclarations.g_strConnectionString)
        cnSQL.Open()
        ' Create command
        Using cmdTemp As New SqlCommand(strSQL, cnSQL)
          cmdTemp.CommandTimeout = 30
          ' Each call needs new SqlParameter objects for the same reason as in the other search
          ' methods.
          cmdTemp.Parameters.AddRange(aspParams)
          Using adpTemp As New SqlDataAdapter(cmdTemp)
            adpTemp.Fill(dsDataSet, "qWarranty")
          End Using
        End Using
        cnSQL.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="lngWarrantyID">A long parameter. This parameter is part of the key.</param>
  ''' <remarks></remarks>
  Friend Shared Sub Fill(dsDataSet As DataSet _
                         , lngWarrantyID As Long _
                         )
    Dim strSQL As String

    ' Key lookup on its own connection. A missing ID adds no rows and raises no error.
    Try
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID"
      ' Open a connection
      Using cnSQL As New SqlConnection(mdlDeclarations.g_strConnectionString)
        cnSQL.Open()
        ' Create command
        Using cmdTemp As New SqlCommand(strSQL, cnSQL)
          cmdTemp.CommandTimeout = 30
          ' The Long is sent as bigint. The name "@WarrantyID" must match the placeholder in
          ' strSQL.
          cmdTemp.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
          Using adpTemp As New SqlDataAdapter(cmdTemp)
            adpTemp.Fill(dsDataSet, "qWarranty")
          End Using
        End Using
        cnSQL.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="strOrderBy">The sort clause'g rules (supplied using IntelliSense).</param>
  ''' <param name="lngWarrantyID">A long parameter. This parameter is part of the key.</param>
  ''' <remarks></remarks>
  Friend Shared Sub FillSort(dsDataSet As DataSet _
                             , strOrderBy As String _
                             , lngWarrantyID As Long _
                             )
    Dim strSQL As String

    ' The key filter is parameterized, but strOrderBy is joined as SQL text after it, so it must
    ' be a valid sort list.
    Try
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] " _
        & "FROM [qWarranty] WHERE [WarrantyID] = @WarrantyID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
      ' Open a connection
      Using cnSQL As New SqlConnection(mdlDeclarations.g_strConnectionString)
        cnSQL.Open()
        ' Create command
        Using cmdTemp As New SqlCommand(strSQL, cnSQL)
          cmdTemp.CommandTimeout = 30
          cmdTemp.Parameters.AddWithValue("@WarrantyID", lngWarrantyID)
          Using adpTemp As New SqlDataAdapter(cmdTemp)
            adpTemp.Fill(dsDataSet, "qWarranty")
          End Using
        End Using
        cnSQL.Close()
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with all the records. This dataset has a different name to reinforce the fact that it
  ''' comes from a query and not from a table. This dataset is not sorted.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="scConnection">The SQL connection to use.</param>
  ''' <remarks></remarks>
  Friend Shared Sub Fill(dsDataSet As DataSet _
                         , scConnection As SqlConnection _
                         )

    ' Uses the caller's connection but no transaction. If that connection has a pending
    ' transaction, SqlClient throws InvalidOperationException, which is wrapped below. A closed
    ' connection is opened and closed again by Fill.
    Try
      ' Create query string
      Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Create command
      Using cmdTemp As New SqlCommand(strSQL, scConnection)
        cmdTemp.CommandTimeout = 30
        Using adpTemp As New SqlDataAdapter(cmdTemp)
          adpTemp.Fill(dsDataSet, "qWarranty")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with all the records. This dataset has a different name to reinforce the fact that it
  ''' comes from a query and not from a table. Sort the result.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="strOrderBy">The sort clause'g rules (supplied using IntelliSense).</param>
  ''' <param name="scConnection">The SQL connection to use.</param>
  ''' <remarks></remarks>
  Friend Shared Sub FillSort(dsDataSet As DataSet _
                             , strOrderBy As String _
                             , scConnection As SqlConnection _
                             )

    ' Caller's connection, no transaction, raw strOrderBy. Rows are appended to dsDataSet, so
    ' earlier rows keep their place ahead of the newly sorted ones.
    Try
      ' Create query string
      Dim strSQL As String = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty] " _
        & If(String.IsNullOrWhiteSpace(strOrderBy), "", "ORDER BY " & strOrderBy)
      ' Create command
      Using cmdTemp As New SqlCommand(strSQL, scConnection)
        cmdTemp.CommandTimeout = 30
        Using adpTemp As New SqlDataAdapter(cmdTemp)
          adpTemp.Fill(dsDataSet, "qWarranty")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table. This dataset is not sorted.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="scConnection">The SQL connection to use.</param>
  ''' <param name="aspParams">Whatever parameters are needed to select records.</param>
  ''' <remarks></remarks>
  Friend Shared Sub Fill(dsDataSet As DataSet _
                         , scConnection As SqlConnection _
                         , ParamArray aspParams As SqlParameter() _
                         )
    Dim spParam As SqlParameter
    Dim lstParamStrings As List(Of String)
    Dim strSQL As String

    ' Exact-match search on the caller's connection without a transaction. Parameter names map to
    ' columns by dropping the '@'.
    Try
      ' Create default List of search strings array 
      lstParamStrings = New List(Of String)
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Add select parameters
      For Each spParam In aspParams
        ' Throw an exception if the parameter name doesn't start with the expected leading '@'.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Build parameters
        lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      ' Add WHERE clause if there is one
      If lstParamStrings.Count > 0 Then _
        strSQL &= " WHERE " & Join(lstParamStrings.ToArray, " AND ")
      ' Create command
      Using cmdTemp As New SqlCommand(strSQL, scConnection)
        cmdTemp.CommandTimeout = 30
        ' Each call needs new SqlParameter objects, because one parameter cannot sit in two
        ' commands' collections.
        cmdTemp.Parameters.AddRange(aspParams)
        Using adpTemp As New SqlDataAdapter(cmdTemp)
          adpTemp.Fill(dsDataSet, "qWarranty")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Load a dataset with the selected records. This dataset has a different name to reinforce the fact that 
  ''' it comes from a query and not from a table. Sort the result.
  ''' </summary>
  ''' <param name="dsDataSet">The dataset (supplied in Typed form).</param>
  ''' <param name="strOrderBy">The sort clause'g rules (supplied using IntelliSense).</param>
  ''' <param name="scConnection">The SQL connection to use.</param>
  ''' <param name="aspParams">Whatever parameters are needed to select records.</param>
  ''' <remarks></remarks>
  Friend Shared Sub FillSort(dsDataSet As DataSet _
                             , strOrderBy As String _
                             , scConnection As SqlConnection _
                             , ParamArray aspParams As SqlParameter() _
                             )
    Dim spParam As SqlParameter
    Dim lstParamStrings As List(Of String)
    Dim strSQL As String

    ' Exact matches joined with AND, then strOrderBy as SQL text, on the caller's connection with
    ' no transaction.
    Try
      ' Create default List of search strings array 
      lstParamStrings = New List(Of String)
      ' Create default SQL with no WHERE or SORT clause
      strSQL = "SELECT [WarrantyID], [WarrantyDescription], [WarrantyIsActive] FROM [qWarranty]"
      ' Add select parameters
      For Each spParam In aspParams
        ' Throw an exception if the parameter name doesn't start with the expected leading '@'.
        If Not spParam.ParameterName.StartsWith("@") Then
          Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
        End If
        ' Build parameters
        lstParamStrings.Add("[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "] = " & spParam.ParameterName)
      Next
      ' Add WHERE clause if there is one
      If lstParamStrings.Count > 0 Then _
        strSQL &= " WHERE " & Join(lstParamStrings.ToArray, " AND ")
      ' Add ORDER BY clause
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL &= " ORDER BY " & strOrderBy
      ' Create command
      Using cmdTemp As New SqlCommand(strSQL, scConnection)
        cmdTemp.CommandTimeout = 30
        ' Each call needs new SqlParameter objects, because one parameter cannot sit in two
        ' commands' collections.
        cmdTemp.Parameters.AddRange(aspParams)
        Using adpTemp As New SqlDataAdapter(cmdTemp)
          adpTemp.Fill(dsDataSet, "qWarranty")
        End Using
      End Using

    Catch ex As Threading.ThreadAbortException
      ' Ignore internal .Net Exception resulting from Response.Redirect and similar statements.
      Throw

    Catch ex As Exception
      ' The '@' check above also ends up here, so its message reaches callers as InnerException.
      Throw New ApplicationException("clsDbqWarranty.Fill: Error retrieving data from table ""qWarranty"": " & ex.Message, ex)
    End Try
  End Sub

#End Region

End Class
