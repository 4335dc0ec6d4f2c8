' Reads rows of the xAttachment table from SQL Server into typed ADO.NET containers: a data table,
' a data set holding a table named "xAttachment", or a single data row. Every query selects the
' same four columns. The variants differ only in the WHERE clause and the sort. The WHERE is
' either a fixed AttachmentID match or is built from the names of SqlParameter objects the caller
' passes. Any ORDER BY text goes through CheckOrderBy first. The data table and data set methods
' open and dispose their own connection from g_strConnectionString, while the data row methods run
' on a connection the caller owns and return only the first row or Nothing. Each method rethrows
' ThreadAbortException as it is and wraps any other failure in an ApplicationException that keeps
' the original as its inner exception.
Option Explicit On 
Option Infer Off
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxAttachment

  ' Allows only column names, brackets, commas, dots and sort keywords in an ORDER BY clause
  Private Shared Function CheckOrderBy(ByVal strOrderBy As String) As String
    ' The pattern admits only a comma-separated list of column names, each optionally followed
    ' by ASC or DESC. So "[AttachmentFileName] DESC, AttachmentID" passes, while a semicolon,
    ' quote, dash, parenthesis or further word throws. Nothing and the empty string both pass
    ' unchanged, and the callers then leave out ORDER BY.
    If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^\s*(?:(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?(?:\s*,\s*(?:\[[\w\s\.]+\]|\w+)(?:\.(?:\[[\w\s\.]+\]|\w+))*(?:\s+(?:ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then _
        Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)

    ' A whitespace-only string also matches, because the whole column list in the pattern is
    ' optional, but every caller in this class tests IsNullOrWhiteSpace before calling, so blank
    ' text never arrives here from them.
    Return strOrderBy
  End Function

  ''' <summary>
  ''' Returns a typed data table, not a data set, holding the rows for one AttachmentID, with an
  ''' optional checked sort applied to those rows.
  ''' </summary>
  Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, ByVal lngAttachmentID As Long) As clsDtxAttachment

    ' Building the SQL happens inside this Try, so an ORDER BY rejected by CheckOrderBy is wrapped
    ' by the general Catch below, with the CheckOrderBy message included in the new message.
    Try
      ' Build SQL query
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        ' The connection is opened here and stays open for the Fill; the Using blocks dispose the
        ' adapter, command and connection when the Return leaves them or when an exception passes
        ' through.
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          ' After thirty seconds the command fails with a timeout error, which the Catch below
          ' wraps like any other failure.
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            ' A new typed table is created on each call, so no rows are shared between calls.
            Dim dtxAttachment As New clsDtxAttachment
            ' Fill(DataTable) loads the result rows straight into the typed table; an ID that
            ' matches nothing leaves the table empty instead of raising an error.
            sdaAdapter.Fill(dtxAttachment)

            Return dtxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      ' Re-raised unchanged, so a thread abort is not turned into an ApplicationException by the
      ' general handler below.
      Throw
    Catch eException As Exception
      ' Any other failure, whether from the connection, the SQL text or the sort check, becomes an
      ' ApplicationException whose message joins a method prefix, the table name and the original
      ' message (for example ending in "Invalid ORDER BY clause: x;y"), with the original kept as
      ' InnerException.
      Throw New ApplicationException("clsDbxAttachment.GetDataTable: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

#Region " GetDataSet "

  ' SELECT * FROM xAttachment
  Friend Shared Function GetDataSet() As clsDsxAttachment
    ' Loads every row of the table, unfiltered and in whatever order the server returns them, into
    ' a new typed data set.
    Try
      ' Build SQL query
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            ' The source table name "xAttachment" decides which DataTable in the data set receives
            ' the rows, because the adapter fills the table of that name; a different string would
            ' send the rows to a different table.
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ' SELECT * FROM xAttachment ORDER BY...
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String) As clsDsxAttachment
    ' Runs the same full-table read as GetDataSet(), adding an ORDER BY only when strOrderBy
    ' contains non-blank text.
    Try
      ' Build SQL query
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]" & _
          If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            ' The rows reach the data set's "xAttachment" table in the order the server returned
            ' them under the sort clause.
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ' SELECT * FROM xAttachment WHERE...
  Friend Shared Function GetDataSet(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
    ' Filters by equality on one column per parameter, and the parameter's own name picks the
    ' column, so callers choose both the column and the value through the SqlParameter objects.
    Try
      ' Build SQL query
      Dim aSql As New List(Of String)
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      ' With no parameters the ParamArray is an empty array, the loop does nothing, and the query
      ' returns the whole table.
      For Each sp As SqlParameter In aspParams
        ' A name without the leading "@" is refused before any SQL is built, because the same name
        ' is also written into the command text as the placeholder.
        If Not sp.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                sp.ParameterName)

        ' The name, with "@" trimmed off, goes into the SQL text as the bracketed column name, so
        ' it must match an xAttachment column: "@ForeignID" yields "[ForeignID] = @ForeignID".
        aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp

      ' WHERE is added only for a non-empty list; a parameter whose value is DBNull gives "=
      ' @name", which under SQL Server's default ANSI_NULLS setting matches no row, including rows
      ' whose column is NULL.
      If aSql.Count > 0 Then
        ' The conditions are joined with AND, so a row must match every parameter: "@ForeignID" =
        ' 7 and "@AttachmentTypeID" = 2 give " WHERE [ForeignID] = @ForeignID AND
        ' [AttachmentTypeID] = @AttachmentTypeID".
        strSql &= " WHERE " & Join(aSql.ToArray, " AND ")
      End If

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        ' The same SqlParameter objects whose names went into the WHERE text are attached to this
        ' command below; AddRange throws if one of them is still held by another command's
        ' parameter collection, and the Catch then wraps that error.
        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddRange(aspParams)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            ' Unmatched filters leave the "xAttachment" table empty; the data set is returned
            ' either way.
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ' SELECT * FROM xAttachment WHERE... ORDER BY...
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
    ' Combines the equality filter built from the parameters with an optional checked sort.
    Try
      ' Build SQL query
      Dim aSql As New List(Of String)
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                sp.ParameterName)

        aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp

      If aSql.Count > 0 Then
        ' With both parameters and a sort, the text reads "SELECT ... WHERE ... AND ... ORDER BY
        ' ...".
        strSql &= " WHERE " & Join(aSql.ToArray, " AND ")
      End If
      ' ORDER BY has to follow WHERE in SQL, so this step stays after the WHERE is appended; a
      ' blank strOrderBy skips both the clause and the CheckOrderBy call.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddRange(aspParams)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ' SELECT * FROM xAttachment WHERE... (Allows LIKE when value is string)
  Friend Shared Function GetDataSetLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
    ' Works like GetDataSet with parameters, except that a parameter whose value is a String is
    ' compared with LIKE, so the caller can put wildcards in the value.
    Try
      ' Build SQL query
      Dim aSql As New List(Of String)
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                sp.ParameterName)

        ' The test is on the runtime type of Value: a String chooses LIKE, while numbers, dates,
        ' DBNull and Nothing fall through to "=". For "@AttachmentFileName" = "%.pdf" and
        ' "@ForeignID" = 7, the WHERE becomes "[AttachmentFileName] LIKE @AttachmentFileName AND
        ' [ForeignID] = @ForeignID".
        If TypeOf sp.Value Is String Then
          ' The wildcards come from the value itself: "%" matches any run of characters and "_"
          ' matches any single character, so an underscore in the value matches more than a
          ' literal underscore unless the caller writes it as "[_]".
          aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp

      If aSql.Count > 0 Then
        ' Every condition must hold, so LIKE and equality tests narrow the result together.
        strSql &= " WHERE " & Join(aSql.ToArray, " AND ")
      End If

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddRange(aspParams)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ' SELECT * FROM xAttachment WHERE...  ORDER BY... (Allows LIKE when value is string)
  Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
                                            ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
    ' Applies the same LIKE-or-equality filter as GetDataSetLike, followed by an optional checked
    ' sort.
    Try
      ' Build SQL query
      Dim aSql As New List(Of String)
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                sp.ParameterName)

        If TypeOf sp.Value Is String Then
          aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp

      If aSql.Count > 0 Then
        strSql &= " WHERE " & Join(aSql.ToArray, " AND ")
      End If
      ' Appended after the WHERE, giving "SELECT ... WHERE ... ORDER BY ..."; blank text leaves
      ' the rows unsorted.
      If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSql &= " ORDER BY " & CheckOrderBy(strOrderBy)

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddRange(aspParams)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ' SELECT * FROM xAttachment WHERE [AttachmentID] = @AttachmentID
  Friend Shared Function GetDataSet(ByVal lngAttachmentID As Long) As clsDsxAttachment
    ' Reads the rows with the given AttachmentID into a new typed data set.
    Try
      ' Build SQL query
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        ' AddWithValue infers the parameter type from the Long argument, which maps to bigint.
        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ' SELECT * FROM xAttachment WHERE [AttachmentID] = @AttachmentID ORDER BY...
  Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
                                        ByVal lngAttachmentID As Long) As clsDsxAttachment
    ' One AttachmentID with a checked sort clause.
    Try
      ' Build SQL query
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID" & _
          If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & CheckOrderBy(strOrderBy))

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            ' The matching rows go into the data set's "xAttachment" table in the order set by the
            ' sort clause, if there is one.
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataSet: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

#End Region  ' GetDataSet

  ''' <summary>
  ''' Runs the same query as GetDataSet(Long) and returns the same kind of data set, holding every
  ''' row with that AttachmentID rather than a single record object.
  ''' </summary>
  Friend Shared Function GetRecord(ByVal lngAttachmentID As Long) As clsDsxAttachment
    Try
      ' Build SQL query
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            ' An unknown ID leaves the "xAttachment" table with zero rows; the data set is still
            ' returned, never Nothing.
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetRecord: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ' SELECT * FROM xAttachment WHERE...
  Friend Shared Function GetRecord(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
    ' Uses the same equality filter built from the parameters as GetDataSet, with GetRecord as the
    ' prefix of its error message.
    Try
      ' Build SQL query
      Dim aSql As New List(Of String)
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                sp.ParameterName)

        ' Each parameter yields one equality test, so a parameter for a column that xAttachment
        ' lacks makes the server reject the statement, and the Catch wraps that error.
        aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp

      If aSql.Count > 0 Then
        strSql &= " WHERE " & Join(aSql.ToArray, " AND ")
      End If

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddRange(aspParams)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetRecord: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ''' <summary>
  ''' Uses the same LIKE-or-equality filter as GetDataSetLike, with no sort.
  ''' </summary>
  Friend Shared Function GetRecordLike(ByVal ParamArray aspParams() As SqlParameter) As clsDsxAttachment
    Try
      ' Build SQL query
      Dim aSql As New List(Of String)
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                sp.ParameterName)

        ' String values use LIKE and all other values use "=", as in the other Like methods.
        If TypeOf sp.Value Is String Then
          aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If

      Next sp

      If aSql.Count > 0 Then
        strSql &= " WHERE " & Join(aSql.ToArray, " AND ")
      End If

      ' Set up connection and command object
      Using scConnection As New SqlConnection(g_strConnectionString)
        scConnection.Open()

        Using scmdCommand As New SqlCommand(strSql, scConnection)
          scmdCommand.CommandTimeout = 30

          ' Provide parameters
          scmdCommand.Parameters.AddRange(aspParams)

          ' Set up dataAdapter and dataTable objects
          Using sdaAdapter As New SqlDataAdapter(scmdCommand)
            Dim dsxAttachment As New clsDsxAttachment
            sdaAdapter.Fill(dsxAttachment, "xAttachment")

            Return dsxAttachment
          End Using
        End Using

        scConnection.Close()
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetRecord: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try
  End Function

  ''' <summary>
  ''' Returns the first row of the whole table, or Nothing when the table is empty, using the
  ''' caller's connection, which this method never opens or closes directly.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection) As clsDrxAttachment

    ' Starts as Nothing, so an empty result returns Nothing instead of throwing.
    Dim drxAttachment As clsDrxAttachment = Nothing

    Try
      ' Build SQL query
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      ' Set up connection and command object
      Using scmdCommand As New SqlCommand(strSql, scConnection)
        scmdCommand.CommandTimeout = 30

        ' Set up dataAdapter and dataRow objects
        Using sdaAdapter As New SqlDataAdapter(scmdCommand)
          Using dtaAdapter As New clsDtxAttachment
            ' Fill opens the caller's connection if it is closed and closes it again afterwards; a
            ' connection that is already open is left open, so its lifetime stays with the caller.
            sdaAdapter.Fill(dtaAdapter)

            ' With no ORDER BY, the first row is whichever row the server returns first; should
            ' Rows(0) not be a clsDrxAttachment, the cast throws and the Catch wraps it.
            If dtaAdapter.Rows.Count > 0 Then drxAttachment = CType(dtaAdapter.Rows(0), clsDrxAttachment)
          End Using
        End Using
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataRow: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try

    ' The method returns after the Try, so the found path and the no-row path leave through the
    ' same exit.
    Return drxAttachment
  End Function

  ''' <summary>
  ''' Returns the first row that matches every parameter by equality, or Nothing, running on the
  ''' caller's connection.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal ParamArray aspParams() As SqlParameter) As clsDrxAttachment

    Dim drxAttachment As clsDrxAttachment = Nothing

    Try
      ' Build SQL query
      Dim aSql As New List(Of String)
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                sp.ParameterName)

        aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
      Next sp

      If aSql.Count > 0 Then
        strSql &= " WHERE " & Join(aSql.ToArray, " AND ")
      End If

      ' Set up connection and command object
      Using scmdCommand As New SqlCommand(strSql, scConnection)
        scmdCommand.CommandTimeout = 30

        ' Provide parameters
        scmdCommand.Parameters.AddRange(aspParams)

        ' Set up dataAdapter and dataRow objects
        Using sdaAdapter As New SqlDataAdapter(scmdCommand)
          Using dtaAdapter As New clsDtxAttachment
            ' As in the other GetDataRow methods, Fill opens and closes the connection only if the
            ' caller passed it closed.
            sdaAdapter.Fill(dtaAdapter)

            ' Only Rows(0) is kept; any further matching rows are fetched into the table but not
            ' returned.
            If dtaAdapter.Rows.Count > 0 Then drxAttachment = CType(dtaAdapter.Rows(0), clsDrxAttachment)
          End Using
        End Using
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataRow: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try

    Return drxAttachment
  End Function

  ''' <summary>
  ''' The LIKE-or-equality form of GetDataRow: string values use LIKE, and the first matching row or
  ''' Nothing comes back.
  ''' </summary>
  Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, _
                                        ByVal ParamArray aspParams() As SqlParameter) As clsDrxAttachment
    Dim drxAtachment As clsDrxAttachment = Nothing

    Try
      ' Build SQL query
      Dim aSql As New List(Of String)
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment]"

      For Each sp As SqlParameter In aspParams
        If Not sp.ParameterName.StartsWith("@") Then _
            Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & _
                sp.ParameterName)

        ' For example, "@AttachmentFileName" = "report%" matches every file name starting with
        ' "report", and only the first such row is returned.
        If TypeOf sp.Value Is String Then
          aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] LIKE " & sp.ParameterName)
        Else
          aSql.Add("[" & sp.ParameterName.Trim("@"c) & "] = " & sp.ParameterName)
        End If
      Next sp

      If aSql.Count > 0 Then
        strSql &= " WHERE " & Join(aSql.ToArray, " AND ")
      End If

      ' Set up connection and command object
      Using scmdCommand As New SqlCommand(strSql, scConnection)
        scmdCommand.CommandTimeout = 30

        ' Provide parameters
        scmdCommand.Parameters.AddRange(aspParams)

        ' Set up dataAdapter and dataRow objects
        Using sdaAdapter As New SqlDataAdapter(scmdCommand)
          Using dtaAdapter As New clsDtxAttachment
            sdaAdapter.Fill(dtaAdapter)

            If dtaAdapter.Rows.Count > 0 Then drxAtachment = CType(dtaAdapter.Rows(0), clsDrxAttachment)
          End Using
        End Using
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataRow: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try

    Return drxAtachment
  End Function

  ''' <summary>
  ''' Looks up one AttachmentID on the caller's connection and returns its first row, or Nothing.
  ''' </summary>
  Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
                                    ByVal lngAttachmentID As Long) As clsDrxAttachment

    Dim drxAtachment As clsDrxAttachment = Nothing

    Try
      ' Build SQL query
      Dim strSql As String = "SELECT [AttachmentID], [ForeignID], [AttachmentFileName], [AttachmentTypeID] FROM [xAttachment] WHERE [AttachmentID] = @AttachmentID"

      ' Set up connection and command object
      Using scmdCommand As New SqlCommand(strSql, scConnection)
        scmdCommand.CommandTimeout = 30

        ' Provide parameters
        scmdCommand.Parameters.AddWithValue("@AttachmentID", lngAttachmentID)

        ' Set up dataAdapter and dataRow objects
        Using sdaAdapter As New SqlDataAdapter(scmdCommand)
          Using dtaAdapter As New clsDtxAttachment
            ' Runs on the caller's connection, opening and closing it only if it arrived closed.
            sdaAdapter.Fill(dtaAdapter)

            ' An unknown ID yields zero rows, so Nothing comes back rather than an exception.
            If dtaAdapter.Rows.Count > 0 Then drxAtachment = CType(dtaAdapter.Rows(0), clsDrxAttachment)
          End Using
        End Using
      End Using

    Catch eThreadAbort As System.Threading.ThreadAbortException
      Throw
    Catch eException As Exception
      Throw New ApplicationException("clsDbxAttachment.GetDataRow: " & _
          "Error retrieving data from table ""xAttachment"": " & _
          eException.Message, eException)
    End Try

    Return drxAtachment
  End Function

End Class
