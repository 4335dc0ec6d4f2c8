Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqItem

#Region "GetDataTable"

#Region "Read permission"

#Region "No filter"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="aspParams">
    ''' Array containing SQL Server "where" parameters in the form:
    ''' new SqlClient.SqlParameter("@fieldname", value)
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtqItem

        ' Builds "SELECT ... FROM [qItem]" plus one "[column] = @column" condition per parameter,
        ' joined with AND. The rows are returned in a new typed table. When nothing matches, the
        ' table is empty, not Nothing.
        Try
            'initialize the sql command parameter list
            Dim lstParams As New List(Of String)
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            'loop through the parameters and add them to our list with an "AND" operator
            For Each spParam As SqlClient.SqlParameter In aspParams
                ' Without the leading '@', the placeholder half of the condition would be read as
                ' a second column name rather than a parameter. This exception is raised inside
                ' the Try, so callers receive it wrapped again in the outer ApplicationException.
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & _
                  spParam.ParameterName)
                ' The parameter name does double duty. With its '@' trimmed it becomes the
                ' bracketed column name, and as it stands it becomes the placeholder, so
                ' "@ItemCode" yields "[ItemCode] = @ItemCode". Trim removes every leading and
                ' trailing '@', so "@@ItemCode" also maps to [ItemCode]. The name must therefore
                ' be a column of qItem. An unknown name fails at SQL Server and reaches the caller
                ' wrapped in the ApplicationException below.
                lstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                    " = " & spParam.ParameterName)
            Next
            'if there are any params, add the "where" keyword and the parameters
            If lstParams.Count > 0 Then
                ' With no parameters, no WHERE is added and every row of qItem comes back. Passing
                ' the same parameter name twice declares that variable twice in the batch, which
                ' SQL Server rejects.
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    ' The value is in seconds. 30 equals the SqlCommand default, so this only pins
                    ' that value for this query.
                    cmSelect.CommandTimeout = 30
                    ' SqlClient lets a SqlParameter belong to only one command's collection at a
                    ' time, and disposing the command does not release it. Callers must pass fresh
                    ' SqlParameter objects on each call rather than reuse ones from an earlier
                    ' query.
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dtqItem As New clsDtqItem
                        ' Fill maps result columns onto the typed table's columns by name. A
                        ' column renamed in the SELECT would be added as an extra column rather
                        ' than fill the typed one.
                        daAdapter.Fill(dtqItem)
                        ' The Using blocks also close and dispose the connection when Open or Fill
                        ' throws, so no path leaves it open.
                        cnNWind.Close()
                        Return dtqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            ' A thread abort is rethrown untouched so it is not reported as a data error by the
            ' catch below. The runtime re-raises it at the end of any catch block anyway.
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataTable: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The name of the column by which to sort the result,
    ''' followed by ASC for ascending (default) or DESC for descending.
    ''' </param>
    ''' <param name="aspParams">
    ''' Array containing SQL Server "where" parameters in the form:
    ''' new SqlClient.SqlParameter("@fieldname", value)
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtqItem

        ' Same filtering as the unsorted overload, with ORDER BY appended after any WHERE.
        ' strOrderBy is required: Nothing or an empty string throws rather than leaving the rows
        ' unsorted. The sort text is validated before the connection is opened.
        Try
            'initialize the sql command parameter list
            Dim lstParams As New List(Of String)
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            'loop through the parameters and add them to our list with an "AND" operator
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & _
                  spParam.ParameterName)
                lstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                    " = " & spParam.ParameterName)
            Next
            'if there are any params, add the "where" keyword and the parameters
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            'add order by
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dtqItem As New clsDtqItem
                        daAdapter.Fill(dtqItem)
                        cnNWind.Close()
                        Return dtqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataTable: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Like"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="aspParams">
    ''' Array containing SQL Server "like" parameters in the form:
    ''' new SqlClient.SqlParameter("@fieldname", value)
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableLike( _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtqItem

        ' String-valued parameters are matched with LIKE and all others with "=", all joined with
        ' AND. The '@' rule and the name-as-column rule are the same as for the "=" overloads.
        Try
            'initialize the sql command parameter list
            Dim lstParams As New List(Of String)
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            'loop through the parameters and add them to our list with an "AND" operator
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & _
                  spParam.ParameterName)
                ' Only String values are matched with LIKE. No wildcards are added, so callers put
                ' % or _ into the value themselves, and a string without them behaves much like
                ' equality. Every other value takes the "=" branch. A DBNull.Value parameter there
                ' gives "= NULL", which matches no rows under the default ANSI_NULLS setting.
                If TypeOf spParam.Value Is String Then
                    'build WHERE with string parameter as LIKE
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                        " = " & spParam.ParameterName)
                End If
            Next
            'if there are any params, add the "where" keyword and the parameters
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dtqItem As New clsDtqItem
                        daAdapter.Fill(dtqItem)
                        cnNWind.Close()
                        Return dtqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataTable: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The name of the column by which to sort the result,
    ''' followed by ASC for ascending (default) or DESC for descending.
    ''' </param>
    ''' <param name="aspParams">
    ''' Array containing SQL Server "like" parameters in the form:
    ''' new SqlClient.SqlParameter("@fieldname", value)
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableLikeSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDtqItem

        ' LIKE filtering as in GetDataTableLike, then ORDER BY from the validated sort text. An
        ' invalid sort text throws before any connection is made.
        Try
            'initialize the sql command parameter list
            Dim lstParams As New List(Of String)
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            'loop through the parameters and add them to our list with an "AND" operator
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & _
                  spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    'build WHERE with string parameter as LIKE
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                        " = " & spParam.ParameterName)
                End If
            Next
            'if there are any params, add the "where" keyword and the parameters
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            'add order by
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dtqItem As New clsDtqItem
                        daAdapter.Fill(dtqItem)
                        cnNWind.Close()
                        Return dtqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataTable: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

#End Region

#Region "By PKs"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="lngItemID">The value of the primary key to use to retrieve values.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTable( _
      ByVal lngItemID As Long _
    ) As clsDtqItem

        ' Looks up rows by item key. An unknown key returns an empty table rather than raising.
        Try
            'initialize the select sql
            Dim strSQL As String = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]" & _
                " WHERE" & _
                " [ItemID] = @ItemID"

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    ' A Long value is sent to SQL Server as bigint. The key cannot be null,
                    ' because the argument is a value type.
                    cmSelect.Parameters.AddWithValue("@ItemID", lngItemID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dtqItem As New clsDtqItem
                        daAdapter.Fill(dtqItem)
                        cnNWind.Close()
                        Return dtqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataTable: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The name of the column by which to sort the result,
    ''' followed by ASC for ascending (default) or DESC for descending.
    ''' </param>
    ''' <param name="lngItemID">The value of the primary key to use to retrieve values.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataTableSort( _
      ByVal strOrderBy As String, _
      ByVal lngItemID As Long _
    ) As clsDtqItem

        ' The sort text is validated here even though the filter is a single key, so an invalid or
        ' empty sort text still throws.
        Try
            'initialize the select sql
            Dim strSQL As String = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]" & _
                " WHERE" & _
                " [ItemID] = @ItemID" & _
                " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@ItemID", lngItemID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dtqItem As New clsDtqItem
                        daAdapter.Fill(dtqItem)
                        cnNWind.Close()
                        Return dtqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataTable: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

#End Region

#Region "GetDataSet"

#Region "Read permission"

#Region "No filter"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
    ) As clsDsqItem

        ' Reads every row of qItem with no filter and no ordering, so row order is whatever SQL
        ' Server returns.
        Try
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dsqItem As New clsDsqItem
                        ' With a source table name, Fill puts the rows into the data set's table
                        ' of that name. If clsDsqItem had no table called "qItem", a new untyped
                        ' table would be created and filled instead.
                        daAdapter.Fill(dsqItem, "qItem")
                        cnNWind.Close()
                        Return dsqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataSet: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The name of the column by which to sort the result,
    ''' followed by ASC for ascending (default) or DESC for descending.
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String _
    ) As clsDsqItem

        ' Whole table, sorted. ValidatedOrderBy runs while the SQL string is built, before the
        ' connection is opened.
        Try
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem] ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dsqItem As New clsDsqItem
                        daAdapter.Fill(dsqItem, "qItem")
                        cnNWind.Close()
                        Return dsqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataSet: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="aspParams">
    ''' Array containing SQL Server "where" parameters in the form:
    ''' new SqlClient.SqlParameter("@fieldname", value)
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDsqItem

        ' Data set counterpart of the "=" filtered GetDataTable. An empty parameter list returns
        ' the whole table, and each parameter name must be "@" plus a qItem column.
        Try
            'initialize the sql command parameter list
            Dim lstParams As New List(Of String)
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            'loop through the parameters and add them to our list with an "AND" operator
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & _
                  spParam.ParameterName)
                lstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                    " = " & spParam.ParameterName)
            Next
            'if there are any params, add the "where" keyword and the parameters
            If lstParams.Count > 0 Then
                ' Conditions are joined with AND only, so one call cannot express alternatives on
                ' a column.
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    ' Fresh SqlParameter objects are needed on each call, as for the table
                    ' overloads.
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dsqItem As New clsDsqItem
                        daAdapter.Fill(dsqItem, "qItem")
                        cnNWind.Close()
                        Return dsqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataSet: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The name of the column by which to sort the result,
    ''' followed by ASC for ascending (default) or DESC for descending.
    ''' </param>
    ''' <param name="aspParams">
    ''' Array containing SQL Server "where" parameters in the form:
    ''' new SqlClient.SqlParameter("@fieldname", value)
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDsqItem

        ' "=" filtering plus ORDER BY into the typed data set. The sort text must pass
        ' ValidatedOrderBy, and failures come back wrapped in ApplicationException.
        Try
            'initialize the sql command parameter list
            Dim lstParams As New List(Of String)
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            'loop through the parameters and add them to our list with an "AND" operator
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & _
                  spParam.ParameterName)
                lstParams.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                    " = " & spParam.ParameterName)
            Next
            'if there are any params, add the "where" keyword and the parameters
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            'add order by
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dsqItem As New clsDsqItem
                        daAdapter.Fill(dsqItem, "qItem")
                        cnNWind.Close()
                        Return dsqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataSet: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

#End Region

#Region "Like"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="aspParams">
    ''' Array containing SQL Server "like" parameters in the form:
    ''' new SqlClient.SqlParameter("@fieldname", value)
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLike( _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDsqItem

        ' LIKE filtering into the typed data set. Wildcards must already be in the string values,
        ' and non-string values are compared with "=".
        Try
            'initialize the sql command parameter list
            Dim lstParams As New List(Of String)
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            'loop through the parameters and add them to our list with an "AND" operator
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & _
                  spParam.ParameterName)
                ' The branch depends on the runtime type of Value, not on SqlDbType. A number
                ' stored as a String therefore gets LIKE even if the column is numeric.
                If TypeOf spParam.Value Is String Then
                    'build WHERE with string parameter as LIKE
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                        " = " & spParam.ParameterName)
                End If
            Next
            'if there are any params, add the "where" keyword and the parameters
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dsqItem As New clsDsqItem
                        daAdapter.Fill(dsqItem, "qItem")
                        cnNWind.Close()
                        Return dsqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataSet: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The name of the column by which to sort the result,
    ''' followed by ASC for ascending (default) or DESC for descending.
    ''' </param>
    ''' <param name="aspParams">
    ''' Array containing SQL Server "like" parameters in the form:
    ''' new SqlClient.SqlParameter("@fieldname", value)
    ''' </param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetLikeSort( _
      ByVal strOrderBy As String, _
      ByVal ParamArray aspParams() As SqlClient.SqlParameter _
    ) As clsDsqItem

        ' LIKE filtering plus ORDER BY into the typed data set, with the same parameter and sort
        ' rules as the overloads above.
        Try
            'initialize the sql command parameter list
            Dim lstParams As New List(Of String)
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]"

            'loop through the parameters and add them to our list with an "AND" operator
            For Each spParam As SqlClient.SqlParameter In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
                  "Parameter name missing leading '@'. Parameter: " & _
                  spParam.ParameterName)
                If TypeOf spParam.Value Is String Then
                    'build WHERE with string parameter as LIKE
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstParams.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {CChar("@")}) & "]" & _
                        " = " & spParam.ParameterName)
                End If
            Next
            'if there are any params, add the "where" keyword and the parameters
            If lstParams.Count > 0 Then
                strSQL &= " WHERE " & Join(lstParams.ToArray(), " AND ")
            End If
            'add order by
            strSQL &= " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddRange(aspParams)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dsqItem As New clsDsqItem
                        daAdapter.Fill(dsqItem, "qItem")
                        cnNWind.Close()
                        Return dsqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataSet: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

#End Region

#Region "By PK"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="lngItemID">The value of the primary key to use to retrieve values.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSet( _
      ByVal lngItemID As Long _
    ) As clsDsqItem

        ' Key lookup filling the data set's "qItem" table. An unknown key leaves that table empty.
        Try
            'initialize the select sql
            Dim strSQL As String = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]" & _
                " WHERE" & _
                " [ItemID] = @ItemID"

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    ' Sent as bigint, as in the table overloads.
                    cmSelect.Parameters.AddWithValue("@ItemID", lngItemID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dsqItem As New clsDsqItem
                        daAdapter.Fill(dsqItem, "qItem")
                        cnNWind.Close()
                        Return dsqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataSet: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="strOrderBy">
    ''' The name of the column by which to sort the result,
    ''' followed by ASC for ascending (default) or DESC for descending.
    ''' </param>
    ''' <param name="lngItemID">The value of the primary key to use to retrieve values.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetDataSetSort( _
      ByVal strOrderBy As String, _
      ByVal lngItemID As Long _
    ) As clsDsqItem

        ' Key lookup with validated ORDER BY into the data set. An invalid sort text throws even
        ' though at most the key's rows are returned.
        Try
            'initialize the select sql
            Dim strSQL As String = _
                "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink] FROM [qItem]" & _
                " WHERE" & _
                " [ItemID] = @ItemID" & _
                " ORDER BY " & ValidatedOrderBy(strOrderBy)

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    cmSelect.Parameters.AddWithValue("@ItemID", lngItemID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dsqItem As New clsDsqItem
                        daAdapter.Fill(dsqItem, "qItem")
                        cnNWind.Close()
                        Return dsqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetDataSet: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets values from the corresponding table in the database
    ''' </summary>
    ''' <param name="lngItemID">The value of the primary key to use to retrieve values.</param>
    ''' -----------------------------------------------------------------------------
    Friend Shared Function GetRecord( _
      ByVal lngItemID As Long _
    ) As clsDsqItem

        ' Runs the same key query as GetDataSet(Long). Only the prefix of the wrapped error
        ' message differs.
        Try
            'initialize the select sql
            Dim strSQL As String = "SELECT [ItemID], [ItemCode], [ItemDescription], [ItemPrice], [ItemNote], [ItemIsActive], [CompanyID], [WarrantyID], [LeadTimeID], [ItemIsTaxable], [ItemTypeID], [ItemImage], [ItemBrochureLink]" & _
                " FROM [qItem] WHERE [ItemID] = @ItemID"

            Using cnNWind As New SqlClient.SqlConnection(g_strConnectionString)
                cnNWind.Open()
                Using cmSelect As New SqlClient.SqlCommand(strSQL, cnNWind)
                    cmSelect.CommandTimeout = 30
                    ' The key is passed as a parameter, never spliced into the SQL text.
                    cmSelect.Parameters.AddWithValue("@ItemID", lngItemID)
                    Using daAdapter As New SqlClient.SqlDataAdapter(cmSelect)
                        Dim dsqItem As New clsDsqItem
                        ' Rows go into the data set's "qItem" table. When the key is not found,
                        ' that table is empty and no exception is raised.
                        daAdapter.Fill(dsqItem, "qItem")
                        cnNWind.Close()
                        Return dsqItem
                    End Using
                End Using
            End Using

        Catch ThreadEx As System.Threading.ThreadAbortException
            Throw

        Catch ex As Exception
            'add comment to exception and rethrow
            Throw New ApplicationException( _
              "clsDbqItem.GetRecord: " & _
              "Error retrieving data from table ""qItem"": " & _
              ex.Message, ex)
        End Try
    End Function

#End Region

#End Region

#End Region

#Region "Helpers"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Checks that a sort expression consists only of column names,
    ''' each optionally followed by ASC or DESC, separated by commas.
    ''' </summary>
    ''' <param name="strOrderBy">The sort expression to check.</param>
    ''' -----------------------------------------------------------------------------
    Private Shared Function ValidatedOrderBy( _
      ByVal strOrderBy As String _
    ) As String

        ' The sort text cannot be sent as a parameter, so it is spliced into the SQL and must
        ' first match this pattern. It allows one or more names of word characters, each
        ' optionally in brackets and optionally followed by ASC or DESC in any case, separated by
        ' commas. "ItemCode DESC, [ItemPrice]" passes. An empty string, an expression such as
        ' "LEN(ItemCode)" or a dotted name does not. Names are not checked against qItem's
        ' columns, so an unknown column passes here and fails at SQL Server.
        If strOrderBy Is Nothing OrElse Not Regex.IsMatch(strOrderBy, _
          "^\s*\[?\w+\]?(\s+(ASC|DESC))?\s*(,\s*\[?\w+\]?(\s+(ASC|DESC))?\s*)*$", _
          RegexOptions.IgnoreCase) Then
            ' Every caller invokes this inside its own Try, so this ArgumentException reaches
            ' their callers wrapped in an ApplicationException.
            Throw New ArgumentException("Invalid sort expression: " & strOrderBy)
        End If
        ' The text is returned unchanged, so the caller's brackets, case and spacing go into the
        ' ORDER BY clause as given.
        Return strOrderBy
    End Function

#End Region

End Class
