Option Compare Binary
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbxContacts

#Region " Data Access Methods "

#Region " GetRecord "

    ''' <summary>
    ''' Loads the contact with the given ID into a new typed dataset, in its "xContacts" table.
    ''' Naming the table makes Fill use the typed table rather than creating a default "Table". If
    ''' scConnection is closed, Fill opens it and closes it again; an open connection is left open.
    ''' An unknown ID gives an empty table, not an error.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal lngContactID As Long) _
                            As clsDsxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Get SELECT Statement.
            Dim strSelect As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                  "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                  "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID"

            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)
                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddWithValue("@ContactID", lngContactID)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
                    ' Create New Instance of Typed DataSet.
                    GetRecord = New clsDsxContacts

                    ' Fill DataSet.
                    sdaAdapter.Fill(GetRecord, "xContacts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            ' The original exception is kept as InnerException. A query that runs past the
            ' 30-second CommandTimeout arrives here as a SqlException.
            Throw New ApplicationException("clsDbxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
                                     ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDsxContacts
        ' Create Instance of Connection and Command Object.
        Try
            ' Declare Local Variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Get SELECT Statement.
            strSelect = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                        "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                        "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            ' Add Parameters to SQL Statement.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' This throw sits inside the Try, so callers get it as the wrapped
                    ' ApplicationException from the handler below, not as this message alone.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' The parameter name doubles as the column name, so "@CompanyID" becomes
                ' "[CompanyID] = @CompanyID". Trim removes every leading and trailing '@'. The
                ' rest of the name must match a column of xContacts exactly, or the server rejects
                ' the statement.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' Append WHERE Clause to SELECT Statement.
            If lstWhere.Count > 0 Then
                ' Two parameters, @CompanyID and @ContactIsActive, give "WHERE [CompanyID] =
                ' @CompanyID AND [ContactIsActive] = @ContactIsActive". With no parameters, no
                ' WHERE is added and every row is returned.
                strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddRange(aspParams)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
                    ' Create New Instance of Typed DataSet.
                    GetRecord = New clsDsxContacts

                    ' Fill DataSet.
                    sdaAdapter.Fill(GetRecord, "xContacts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    Friend Shared Function GetRecordLike(ByVal scConnection As SqlConnection, _
                                         ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDsxContacts
        ' Create Instance of Connection and Command Object.
        Try
            ' Declare Local Variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Get SELECT Statement.
            strSelect = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                        "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                        "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            ' Add Parameters to SQL Statement.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Only String values are pattern matched, so the caller puts wildcards in the
                ' value itself: "Sm%" finds values starting with Sm. A string without wildcards
                ' behaves like an equality test. Numbers, booleans, DBNull and Nothing fall
                ' through to '='.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' A DBNull value compared with '=' matches no rows under SQL Server's default
                    ' ANSI_NULLS setting.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' Append WHERE Clause to SELECT Statement.
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddRange(aspParams)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)
                    ' Create New Instance of Typed DataSet.
                    GetRecordLike = New clsDsxContacts

                    ' Fill DataSet.
                    sdaAdapter.Fill(GetRecordLike, "xContacts")
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetRecord: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

#End Region

#Region " GetDataRow "

    ''' <summary>
    ''' Returns the first row of the whole table, or Nothing when the table is empty. The command
    ''' carries stTransaction because ADO.NET refuses to run a command on a connection with a
    ''' pending local transaction unless the command is enlisted in it. Pass Nothing when no
    ''' transaction is open.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                            As clsDrxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Get SELECT Statement.
            Dim strSelect As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                  "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                  "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    ' Use Base Class' Dispose Method.
                    Using dtbTable As New clsDtxContacts

                        ' Fill DataTable.
                        sdaAdapter.Fill(dtbTable)

                        ' Because this is a DataRow function, we only return the first row.
                        If dtbTable.Rows.Count > 0 Then
                            ' There is no ORDER BY, so the server decides which row comes first.
                            GetDataRow = DirectCast(dtbTable.Rows(0), clsDrxContacts)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like the unfiltered overload, but rows must match every parameter exactly. Returns
    ''' Nothing when no row matches.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDrxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Declare Local Variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Get SELECT Statement.
            strSelect = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                        "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                        "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            ' Add Parameters to SQL Statement.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' Append WHERE Clause to SELECT Statement.
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddRange(aspParams)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    ' Use Base Class' Dispose Method.
                    Using dtbTable As New clsDtxContacts

                        ' Fill DataTable.
                        sdaAdapter.Fill(dtbTable)

                        ' Because this is a DataRow function, we only return the first row.
                        If dtbTable.Rows.Count > 0 Then
                            ' When several rows match, only one is returned and the rest are
                            ' dropped. With no ORDER BY, which one comes first is not defined.
                            GetDataRow = DirectCast(dtbTable.Rows(0), clsDrxContacts)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDataRow with parameters, except that String values use LIKE. A broad pattern
    ''' such as "%" can match many rows, yet only one comes back.
    ''' </summary>
    Friend Shared Function GetDataRowLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDrxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Declare Local Variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Get SELECT Statement.
            strSelect = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                        "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                        "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            ' Add Parameters to SQL Statement.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values get LIKE, so the caller supplies any wildcards. All other values
                ' get '='.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' Append WHERE Clause to SELECT Statement.
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddRange(aspParams)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    ' Use Base Class' Dispose Method.
                    Using dtbTable As New clsDtxContacts

                        ' Fill DataTable.
                        sdaAdapter.Fill(dtbTable)

                        ' Because this is a DataRow function, we only return the first row.
                        If dtbTable.Rows.Count > 0 Then
                            GetDataRowLike = DirectCast(dtbTable.Rows(0), clsDrxContacts)
                        End If
                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    ''' <summary>
    ''' Looks up one ID inside the caller's transaction. Returns Nothing when no contact has that
    ''' ID.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                      ByVal lngContactID As Long) _
                            As clsDrxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Get SELECT Statement.
            Dim strSelect As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                  "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                  "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID"
            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddWithValue("@ContactID", lngContactID)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    ' Use Base Class' Dispose Method.
                    Using dtbTable As New clsDtxContacts

                        ' Fill DataTable.
                        sdaAdapter.Fill(dtbTable)

                        ' Because this is a DataRow function, we only return the first row.
                        If dtbTable.Rows.Count > 0 Then
                            ' If the ID matches more than one row, only the first row returned by
                            ' the server is kept.
                            GetDataRow = DirectCast(dtbTable.Rows(0), clsDrxContacts)
                        End If

                    End Using
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataRow: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

#End Region

#Region " GetDataTable "

    ''' <summary>
    ''' Reads every contact, unfiltered and unsorted, into a new typed table. The transaction rule
    ''' from GetDataRow applies here too.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                            As clsDtxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Get SELECT Statement.
            Dim strSelect As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                  "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                  "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"
            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    ' A fresh table is created on each call, and the caller owns it.
                    GetDataTable = New clsDtxContacts

                    ' Fill DataTable.
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    ''' <summary>
    ''' strOrderBy is spliced into the SQL as plain text, because ORDER BY cannot take a parameter.
    ''' It is checked against a column-list pattern before the concatenation, and any new use of it
    ''' must keep that order.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction) _
                            As clsDtxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Allow only column names, brackets, commas and sort directions in ORDER BY.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^(\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                ' This check runs inside the Try, so callers receive it wrapped by the handler
                ' below, with the method prefix in front of this text. The pattern admits a
                ' comma-separated list of column names, each plain, bracketed or dotted and
                ' optionally followed by ASC or DESC, so
                ' "[ContactLastName] DESC, [ContactFirstName]" passes. Any text holding a
                ' semicolon, quote, hyphen or parenthesis is refused before it reaches the
                ' statement.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Get SELECT Statement.
            Dim strSelect As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                  "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                  "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)
            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    GetDataTableSort = New clsDtxContacts

                    ' Fill DataTable.
                    sdaAdapter.Fill(GetDataTableSort)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    ''' <summary>
    ''' Exact-match filter returning all matching rows. With no parameters, it returns the whole
    ''' table.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDtxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Declare Local Variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Get SELECT Statement.
            strSelect = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                        "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                        "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            ' Add Parameters to SQL Statement.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' "@DepartmentID" becomes "[DepartmentID] = @DepartmentID". The name must match a
                ' column exactly.
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' Append WHERE Clause to SELECT Statement.
            If lstWhere.Count > 0 Then
                ' Conditions are joined with AND in argument order, so the result must satisfy all
                ' of them.
                strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddRange(aspParams)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    GetDataTable = New clsDtxContacts

                    ' Fill DataTable.
                    sdaAdapter.Fill(GetDataTable)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    ''' <summary>
    ''' Filters by exact matches, then sorts. The WHERE clause has to come before ORDER BY, which is
    ''' why the sort text is appended last.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
                                            ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDtxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Declare Local Variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Get SELECT Statement.
            strSelect = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                        "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                        "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            ' Add Parameters to SQL Statement.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
            Next spParam

            ' Append WHERE Clause to SELECT Statement.
            If lstWhere.Count > 0 Then
                ' The WHERE clause must be complete here, before ORDER BY is appended below.
                strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Allow only column names, brackets, commas and sort directions in ORDER BY.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^(\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                ' Same rule as the unfiltered sort. The check has to stay ahead of the
                ' ORDER BY concatenation that follows.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Append ORDER BY Clause to SELECT Statement.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddRange(aspParams)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    GetDataTableSort = New clsDtxContacts

                    ' Fill DataTable.
                    sdaAdapter.Fill(GetDataTableSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns every row that matches. String values are compared with LIKE and everything else
    ''' with '='.
    ''' </summary>
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDtxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Declare Local Variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Get SELECT Statement.
            strSelect = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                        "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                        "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            ' Add Parameters to SQL Statement.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' Pattern matching is chosen only by the runtime type of Value. An Integer holding
                ' digits still gets '='.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    ' DBNull or Nothing here produces "= @Name", which matches no rows under the
                    ' default ANSI_NULLS setting.
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' Append WHERE Clause to SELECT Statement.
            If lstWhere.Count > 0 Then
                ' For example, @ContactLastName = "Sm%" with @ContactIsActive = True gives "WHERE
                ' [ContactLastName] LIKE @ContactLastName AND [ContactIsActive] =
                ' @ContactIsActive".
                strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddRange(aspParams)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    GetDataTableLike = New clsDtxContacts

                    ' Fill DataTable.
                    sdaAdapter.Fill(GetDataTableLike)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    ''' <summary>
    ''' Combines the LIKE filter with a caller-supplied sort. SQL requires WHERE before ORDER BY, so
    ''' that order is kept.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
                                                ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                            ByVal ParamArray aspParams() As SqlParameter) _
                            As clsDtxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Declare Local Variables.
            Dim strSelect As String
            Dim spParam As SqlParameter
            Dim lstWhere As New List(Of String)

            ' Get SELECT Statement.
            strSelect = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                        "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                        "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts]"

            ' Add Parameters to SQL Statement.
            For Each spParam In aspParams
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & spParam.ParameterName)
                End If
                ' String values use LIKE; any wildcards come from the value the caller passes.
                If TypeOf spParam.Value Is String Then
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add("[" & spParam.ParameterName.Trim("@"c) & "] = " & spParam.ParameterName)
                End If
            Next spParam

            ' Append WHERE Clause to SELECT Statement.
            If lstWhere.Count > 0 Then
                strSelect &= " WHERE " & Join(lstWhere.ToArray, " AND ")
            End If

            ' Allow only column names, brackets, commas and sort directions in ORDER BY.
            If strOrderBy IsNot Nothing AndAlso Not Regex.IsMatch(strOrderBy, "^(\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))*(\s+(ASC|DESC))?(\s*,\s*(\[\w+\]|\w+)(\.(\[\w+\]|\w+))*(\s+(ASC|DESC))?)*)?\s*$", RegexOptions.IgnoreCase) Then
                ' Same rule as the other sort methods. It is applied after the WHERE
                ' clause is built but before any caller text is appended.
                Throw New ApplicationException("Invalid ORDER BY clause: " & strOrderBy)
            End If

            ' Append ORDER BY Clause to SELECT Statement.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSelect &= " ORDER BY " & strOrderBy

            ' Define Command
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddRange(aspParams)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    GetDataTableLikeSort = New clsDtxContacts

                    ' Fill DataTable.
                    sdaAdapter.Fill(GetDataTableLikeSort)
                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

    ''' <summary>
    ''' Table form of the ID lookup. When no contact matches, it returns an empty table rather than
    ''' Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, ByVal stTransaction As SqlTransaction, _
                                        ByVal lngContactID As Long) _
                            As clsDtxContacts
        ' Create Instance of Connection and Command Object
        Try
            ' Get SELECT Statement.
            Dim strSelect As String = "SELECT [ContactID], [ContactCode], [ContactPosition], [ContactFirstName], " & _
                  "[ContactLastName], [ContactInitials], [ContactPhone1], [ContactPhone2], [ContactMobile], [ContactFax], " & _
                  "[ContactEmail], [ContactNote], [ContactIsActive], [SalutationID], [CompanyID], [DepartmentID], [ContactPicture] FROM [xContacts] WHERE [ContactID] = @ContactID"

            ' Define Command Object
            Using scmCommand As SqlCommand = New SqlCommand(strSelect, scConnection, stTransaction)

                ' Set Command Timeout.
                scmCommand.CommandTimeout = 30

                ' Add Parameters to SQL Command.
                scmCommand.Parameters.AddWithValue("@ContactID", lngContactID)

                ' Initiate Data Adapter.
                Using sdaAdapter As SqlDataAdapter = New SqlDataAdapter(scmCommand)

                    ' A new table is created for each call and belongs to the caller.
                    GetDataTable = New clsDtxContacts

                    ' Fill DataTable.
                    sdaAdapter.Fill(GetDataTable)

                End Using
            End Using
        Catch ex As System.Threading.ThreadAbortException
            ' Do not log error.  This is standard Response.End() behavior.
            Throw
        Catch ex As Exception
            ' The inner exception holds the server or timeout error that caused the failure.
            Throw New ApplicationException("clsDbxContacts.GetDataTable: Error retrieving data from table ""xContacts"": " & _
                                           ex.Message, _
                                           ex)
        End Try
    End Function

#End Region

#End Region

End Class
