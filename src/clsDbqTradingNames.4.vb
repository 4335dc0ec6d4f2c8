' Reads trading-name rows from qTradingNames over a caller-supplied SqlConnection and returns them
' as one typed row, a typed data table or a typed data set. Every method builds one SELECT of the
' same four columns. That SELECT is narrowed by a TradingNameID key, by a WHERE clause generated
' from the caller's SqlParameter names, or not at all, and may be ordered by a sort string that
' must first pass SQLHelper.IsColumnList. The statement runs through a SqlDataAdapter, whose Fill
' opens a closed connection for the call and closes it again, while an open connection stays open.
' Failures other than ThreadAbortException reach the caller as an ApplicationException carrying
' the original as InnerException.
Option Explicit On
Option Strict On

Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Partial Friend NotInheritable Class clsDbqTradingNames

#Region "Get Data Row"
    ''' <summary>
    ''' Looks up one trading name by ID and returns it as a typed row, or Nothing when no row has
    ''' that ID. If several rows share the ID, only the first one the server returns is kept,
    ''' because the query has no ORDER BY. The GetDataTable overload that takes an ID runs the same
    ''' query but hands back the whole table instead.
    ''' </summary>
    Friend Shared Function GetDataRow(ByVal scConnection As SqlConnection, _
     ByVal lngTradingNameID As Long) _
     As clsDbqTradingNames.clsDrqTradingNames

        ' Starts as Nothing, so the not-found case needs no extra branch. It is replaced only when
        ' Fill produced at least one row.
        Dim drqData As clsDbqTradingNames.clsDrqTradingNames = Nothing

        Try
            Dim strSQLSelect As String
            ' The ID is bound as @TradingNameID instead of being concatenated, so the statement
            ' text is identical for every ID and the value never becomes part of the SQL.
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]" & _
                " FROM [qTradingNames]" & _
                " WHERE [TradingNameID] = @TradingNameID"

            ' The command, adapter and table are disposed on leaving their Using blocks, even when
            ' Fill throws. The CommandTimeout of 30 seconds set inside equals SqlCommand's default
            ' and limits how long Fill waits for the server.
            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                ' AddWithValue infers the SQL type from the Long, so the ID is sent as a bigint.
                ' For example, 42 is sent as the bigint 42 and compared with [TradingNameID].
                cmSelect.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)

                ' If scConnection is closed, Fill opens it and closes it again afterwards; an open
                ' connection is left open. The caller may therefore pass either.
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter
                    Using dtqData As New clsDbqTradingNames.clsDtqTradingNames
                        '---Data table

                        '---Fill the data table
                        daSelect.Fill(dtqData)

                        '---Get the first row
                        If dtqData.Rows.Count > 0 Then
                            ' CType is a cast here, not a conversion, so it depends on
                            ' clsDtqTradingNames producing rows of type clsDrqTradingNames. Any
                            ' other row type raises InvalidCastException, which the general
                            ' handler below wraps like every other failure.
                            drqData = CType( _
                                dtqData.Rows(0), _
                                clsDbqTradingNames.clsDrqTradingNames)
                        End If

                    End Using  '---data table

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataRow: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        ' Reached only when the query succeeded. A Nothing result therefore always means no
        ' matching row and never an error, since every failure leaves through the Catch blocks.
        Return drqData

    End Function
#End Region

#Region "Get Data Table"

#Region "Get Data Table - All"
    ''' <summary>
    ''' Returns every row of qTradingNames in a new typed table, unfiltered and in whatever order
    ''' the server sends them. An empty source gives an empty table, not Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection) _
     As clsDbqTradingNames.clsDtqTradingNames

        ' Needs no initial value: the only way to reach the Return passes through the assignment
        ' inside Try, and every other path throws.
        Dim dtqData As clsDbqTradingNames.clsDtqTradingNames

        Try
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            ' No parameters are added, because the statement has no placeholders.
            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30

                ' The table is created inside the adapter's block, so it exists only once both
                ' command and adapter were built. Fill adds the rows and returns a count that is
                ' discarded here, so callers read the table's Rows instead.
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dtqData = New clsDtqTradingNames
                    '---Data table

                    '---Fill the data table
                    daSelect.Fill(dtqData)

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataTable: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        ' Unlike GetDataRow's work table, this table is not disposed here. It passes to the
        ' caller, who owns and disposes it.
        Return dtqData

    End Function
    ''' <summary>
    ''' Same as the unfiltered GetDataTable, but with an optional ORDER BY. Because strOrderBy is
    ''' concatenated into the statement rather than bound as a parameter, its validation has to
    ''' happen before the SQL text is built.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection) _
     As clsDbqTradingNames.clsDtqTradingNames

        Dim dtqData As clsDbqTradingNames.clsDtqTradingNames

        ' A rejected sort string raises ApplicationException inside this Try, so the general
        ' handler below wraps it again. The caller then sees "clsDbqTradingNames.GetDataTable:
        ' Error retrieving data from table "qTradingNames": Invalid sort order: ..." and the inner
        ' exception holds the bare message.
        Try
            ' The pattern admits only a comma-separated list of column names, each optionally
            ' followed by ASC or DESC, such as "[CompanyID] DESC, TradingNameCode". Other words,
            ' quotes, semicolons, parentheses, dashes and equals signs are rejected. Appending ""
            ' turns Nothing into an empty string, so a null argument reaches the match instead of
            ' raising NullReferenceException; for it, as for a blank string, ORDER BY is left out.
            If Not SQLHelper.IsColumnList(strOrderBy & "") Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            Dim strSQLSelect As String
            ' For example, "[CompanyID] DESC" yields "... FROM [qTradingNames] ORDER BY
            ' [CompanyID] DESC". IsNullOrWhiteSpace stops an accepted blank string from leaving a
            ' dangling " ORDER BY ".
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dtqData = New clsDtqTradingNames
                    '---Data table

                    '---Fill the data table
                    daSelect.Fill(dtqData)

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataTable: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        ' Reached only after a successful Fill. The rows come in the requested order, because Fill
        ' appends them as they are read.
        Return dtqData

    End Function
#End Region

#Region "Get Data Table - Parameters"
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDbqTradingNames.clsDtqTradingNames

        Dim dtqData As clsDbqTradingNames.clsDtqTradingNames

        Try
            ' Holds one condition per parameter, in the order the parameters were passed.
            Dim lstWhere As New List(Of String)
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            ' A name without a leading @ stops the whole call before any SQL is sent, and the
            ' handler below wraps that exception like any other. An explicit Nothing in place of
            ' the array makes For Each throw, which is also wrapped.
            For Each spParam As SqlParameter In aspParams
                '---Loop through parameters

                If Not spParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                ' Trim strips @ from both ends of the name, and the bracketed column is compared
                ' with the parameter itself. For example, "@CompanyID" becomes "[CompanyID] =
                ' @CompanyID".
                lstWhere.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                    " = " & spParam.ParameterName)

            Next  '---loop through parameters

            ' For example, @CompanyID and @TradingNameCode give " WHERE [CompanyID] = @CompanyID
            ' AND [TradingNameCode] = @TradingNameCode". With no parameters the WHERE is left off,
            ' so the statement stays valid.
            If lstWhere.Count > 0 Then _
            strSQLSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                ' The caller's own SqlParameter objects are attached, so each placeholder above
                ' finds its value by name. A SqlParameter can belong to only one parameter
                ' collection, so pass new instances to each call instead of reusing them.
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dtqData = New clsDtqTradingNames
                    '---Data table

                    '---Fill the data table
                    daSelect.Fill(dtqData)

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataTable: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dtqData

    End Function
    ''' <summary>
    ''' Combines the parameter filter of GetDataTable with the optional ORDER BY of
    ''' GetDataTableSort. The WHERE is built before the sort string is checked, so a parameter name
    ''' without @ is reported ahead of a bad sort string.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDbqTradingNames.clsDtqTradingNames

        Dim dtqData As clsDbqTradingNames.clsDtqTradingNames

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam As SqlParameter In aspParams
                '---Loop through parameters

                If Not spParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                lstWhere.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                    " = " & spParam.ParameterName)

            Next  '---loop through parameters

            If lstWhere.Count > 0 Then _
            strSQLSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' This is the same check as in GetDataTableSort, and Nothing is checked as an empty
            ' string. A rejection is rewrapped below with the prefix
            ' "clsDbqTradingNames.GetDataTable: ".
            If Not SQLHelper.IsColumnList(strOrderBy & "") Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' ORDER BY always comes after any WHERE. For example: "... WHERE [CompanyID] =
            ' @CompanyID ORDER BY TradingNameCode".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLSelect += " ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                ' As in the unsorted overload, these SqlParameter instances now belong to this
                ' command's collection and cannot be added to another.
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dtqData = New clsDtqTradingNames
                    '---Data table

                    '---Fill the data table
                    daSelect.Fill(dtqData)

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataTable: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dtqData

    End Function
#End Region

#Region "Get Data Table - Parameters Like"
    Friend Shared Function GetDataTableLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDbqTradingNames.clsDtqTradingNames

        Dim dtqData As clsDbqTradingNames.clsDtqTradingNames

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam As SqlParameter In aspParams
                '---Loop through parameters

                If Not spParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                ' The choice rests on the runtime type of Value, not on DbType. A number held as a
                ' String therefore also gets LIKE, and Nothing or DBNull.Value falls to the =
                ' branch.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " = " & spParam.ParameterName)
                End If

            Next  '---loop through parameters

            ' Conditions of both kinds are joined with AND. For example: "[CompanyID] = @CompanyID
            ' AND [TradingNameDescription] LIKE @TradingNameDescription".
            If lstWhere.Count > 0 Then _
            strSQLSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                ' The values, wildcards included, travel as parameters. Only column names and
                ' placeholders appear in the SQL text.
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dtqData = New clsDtqTradingNames
                    '---Data table

                    '---Fill the data table
                    daSelect.Fill(dtqData)

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataTable: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dtqData

    End Function
    ''' <summary>
    ''' The LIKE filtering of GetDataTableLike followed by an optional ORDER BY. As in the other
    ''' sorted parameter variants, the filter is finished before the sort check runs.
    ''' </summary>
    Friend Shared Function GetDataTableLikeSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDbqTradingNames.clsDtqTradingNames

        Dim dtqData As clsDbqTradingNames.clsDtqTradingNames

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam As SqlParameter In aspParams
                '---Loop through parameters

                If Not spParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                ' String values choose LIKE and all other values choose =, exactly as in
                ' GetDataTableLike.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " = " & spParam.ParameterName)
                End If

            Next  '---loop through parameters

            If lstWhere.Count > 0 Then _
            strSQLSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Runs only once the WHERE text exists, so a malformed parameter name is reported
            ' first. Nothing is checked as an empty string.
            If Not SQLHelper.IsColumnList(strOrderBy & "") Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' For example, "TradingNameDescription ASC" is appended after the WHERE as " ORDER BY
            ' TradingNameDescription ASC".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLSelect += " ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dtqData = New clsDtqTradingNames
                    '---Data table

                    '---Fill the data table
                    daSelect.Fill(dtqData)

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataTable: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dtqData

    End Function
#End Region

#Region "Get Data Table - Keys"
    ''' <summary>
    ''' Runs the same keyed query as GetDataRow but returns the whole typed table. When the ID is
    ''' absent, the table has zero rows rather than the result being Nothing.
    ''' </summary>
    Friend Shared Function GetDataTable(ByVal scConnection As SqlConnection, _
     ByVal lngTradingNameID As Long) _
     As clsDbqTradingNames.clsDtqTradingNames

        Dim dtqData As clsDbqTradingNames.clsDtqTradingNames

        Try
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]" & _
                " FROM [qTradingNames]" & _
                " WHERE [TradingNameID] = @TradingNameID"

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                ' The only parameter is created here from the Long, so there is no caller name to
                ' check for a leading @.
                cmSelect.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dtqData = New clsDtqTradingNames
                    '---Data table

                    '---Fill the data table
                    daSelect.Fill(dtqData)

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataTable: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dtqData

    End Function
    ''' <summary>
    ''' A keyed lookup with an optional ORDER BY. The sort string is validated before the statement
    ''' is assembled, because it is concatenated into it.
    ''' </summary>
    Friend Shared Function GetDataTableSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal lngTradingNameID As Long) _
     As clsDbqTradingNames.clsDtqTradingNames

        Dim dtqData As clsDbqTradingNames.clsDtqTradingNames

        Try
            If Not SQLHelper.IsColumnList(strOrderBy & "") Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            Dim strSQLSelect As String
            ' For example, ID 5 with "TradingNameCode" gives "... WHERE [TradingNameID] =
            ' @TradingNameID ORDER BY TradingNameCode", with @TradingNameID bound to 5.
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]" & _
                " FROM [qTradingNames]" & _
                " WHERE [TradingNameID] = @TradingNameID" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dtqData = New clsDtqTradingNames
                    '---Data table

                    '---Fill the data table
                    daSelect.Fill(dtqData)

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataTable: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dtqData

    End Function
#End Region

#End Region

#Region "Get Data Set"

#Region "Get Data Set - All"
    ''' <summary>
    ''' Returns all rows inside a new typed data set rather than as a bare table. Their order is
    ''' whatever the server sends.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection) _
     As clsDsqTradingNames

        Dim dsqData As clsDsqTradingNames

        Try
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30

                ' Fill with a table name writes into the data set table of that name, creating one
                ' if the set has none. Callers read the rows from Tables("qTradingNames").
                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dsqData = New clsDsqTradingNames
                    '---Data set

                    '---Fill the data set
                    daSelect.Fill(dsqData, "qTradingNames")

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataSet: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        ' Returned undisposed, together with the table inside it. The caller owns both.
        Return dsqData

    End Function
    ''' <summary>
    ''' All rows into the data set, ordered by strOrderBy after the same sort check.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection) _
     As clsDsqTradingNames

        Dim dsqData As clsDsqTradingNames

        Try
            ' Validated first, before any SQL is assembled. A rejection is rewrapped below with
            ' the prefix "clsDbqTradingNames.GetDataSet: ".
            If Not SQLHelper.IsColumnList(strOrderBy & "") Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            Dim strSQLSelect As String
            ' For example, "[TradingNameCode]" yields "... FROM [qTradingNames] ORDER BY
            ' [TradingNameCode]"; an accepted blank string adds nothing.
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]" & If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dsqData = New clsDsqTradingNames
                    '---Data set

                    '---Fill the data set
                    daSelect.Fill(dsqData, "qTradingNames")

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataSet: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dsqData

    End Function
#End Region

#Region "Get Data Set - Parameters"
    ''' <summary>
    ''' The data-set counterpart of the parameter overload of GetDataTable. It adds one equality per
    ''' SqlParameter, takes the column from the name without its @, and joins the conditions with
    ''' AND.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDsqTradingNames

        Dim dsqData As clsDsqTradingNames

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            ' Each name is checked for a leading @ before it shapes the SQL, and the first bad
            ' name ends the call.
            For Each spParam As SqlParameter In aspParams
                '---Loop through parameters

                If Not spParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                lstWhere.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                    " = " & spParam.ParameterName)

            Next  '---loop through parameters

            ' With no parameters the WHERE is omitted, so every row is loaded.
            If lstWhere.Count > 0 Then _
            strSQLSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                ' The placeholders generated above are bound to these caller-supplied objects,
                ' which then cannot be added to another command's collection.
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dsqData = New clsDsqTradingNames
                    '---Data set

                    '---Fill the data set
                    daSelect.Fill(dsqData, "qTradingNames")

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataSet: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dsqData

    End Function
    ''' <summary>
    ''' A parameter filter plus an optional ORDER BY, with results in the data set. The sort check
    ''' comes only after the WHERE is built.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDsqTradingNames

        Dim dsqData As clsDsqTradingNames

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam As SqlParameter In aspParams
                '---Loop through parameters

                If Not spParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                lstWhere.Add( _
                    "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                    " = " & spParam.ParameterName)

            Next  '---loop through parameters

            If lstWhere.Count > 0 Then _
            strSQLSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' Checked once the WHERE text exists, with Nothing passed as an empty string. A
            ' rejection is rewrapped with the GetDataSet prefix.
            If Not SQLHelper.IsColumnList(strOrderBy & "") Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' For example: "... WHERE [CompanyID] = @CompanyID ORDER BY [TradingNameCode] DESC".
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLSelect += " ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dsqData = New clsDsqTradingNames
                    '---Data set

                    '---Fill the data set
                    daSelect.Fill(dsqData, "qTradingNames")

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataSet: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dsqData

    End Function
#End Region

#Region "Get Data Set - Parameters Like"
    ''' <summary>
    ''' The data-set version of GetDataTableLike. String values use LIKE with caller-supplied
    ''' wildcards, and all other values use =.
    ''' </summary>
    Friend Shared Function GetDataSetLike(ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDsqTradingNames

        Dim dsqData As clsDsqTradingNames

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam As SqlParameter In aspParams
                '---Loop through parameters

                If Not spParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                ' Decided for each parameter from the runtime type of Value. For example, a Long
                ' @CompanyID gives =, while a String @TradingNameCode gives LIKE.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " = " & spParam.ParameterName)
                End If

            Next  '---loop through parameters

            If lstWhere.Count > 0 Then _
            strSQLSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                ' Wildcards such as % and _ stay inside the parameter values and are interpreted
                ' by LIKE on the server.
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dsqData = New clsDsqTradingNames
                    '---Data set

                    '---Fill the data set
                    daSelect.Fill(dsqData, "qTradingNames")

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataSet: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dsqData

    End Function
    ''' <summary>
    ''' LIKE filtering into the data set, with an optional sort appended after the WHERE.
    ''' </summary>
    Friend Shared Function GetDataSetLikeSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, _
     ByVal ParamArray aspParams() As SqlParameter) _
     As clsDsqTradingNames

        Dim dsqData As clsDsqTradingNames

        Try
            Dim lstWhere As New List(Of String)
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode] FROM [qTradingNames]"

            For Each spParam As SqlParameter In aspParams
                '---Loop through parameters

                If Not spParam.ParameterName.StartsWith("@") Then _
                Throw New ApplicationException( _
                    "Parameter name missing leading '@'. " & _
                    "Parameter: " & spParam.ParameterName)
                ' The same per-parameter choice as GetDataSetLike: String values get LIKE, all
                ' others get =.
                If TypeOf (spParam.Value) Is String Then
                    lstWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " LIKE " & spParam.ParameterName)
                Else
                    lstWhere.Add( _
                        "[" & spParam.ParameterName.Trim(New Char() {"@"c}) & "]" & _
                        " = " & spParam.ParameterName)
                End If

            Next  '---loop through parameters

            If lstWhere.Count > 0 Then _
            strSQLSelect += " WHERE " & Join(lstWhere.ToArray, " AND ")

            ' The same sort check as the other sorted variants. Nothing passes as an empty
            ' string.
            If Not SQLHelper.IsColumnList(strOrderBy & "") Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            ' For example, " ORDER BY [TradingNameCode] DESC" follows the LIKE and = conditions.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQLSelect += " ORDER BY " & strOrderBy

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddRange(aspParams)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dsqData = New clsDsqTradingNames
                    '---Data set

                    '---Fill the data set
                    daSelect.Fill(dsqData, "qTradingNames")

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataSet: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dsqData

    End Function
#End Region

#Region "Get Data Set - Keys"
    ''' <summary>
    ''' A keyed lookup that returns a data set. A set comes back even when no row has the ID, so
    ''' only the row count tells the cases apart.
    ''' </summary>
    Friend Shared Function GetDataSet(ByVal scConnection As SqlConnection, _
     ByVal lngTradingNameID As Long) _
     As clsDsqTradingNames

        Dim dsqData As clsDsqTradingNames

        Try
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]" & _
                " FROM [qTradingNames]" & _
                " WHERE [TradingNameID] = @TradingNameID"

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                ' The Long key is sent as a bigint parameter, never as SQL text.
                cmSelect.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dsqData = New clsDsqTradingNames
                    '---Data set

                    '---Fill the data set
                    daSelect.Fill(dsqData, "qTradingNames")

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataSet: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dsqData

    End Function
    ''' <summary>
    ''' A keyed lookup with an optional ORDER BY into the data set. The sort string is validated
    ''' before the statement is assembled.
    ''' </summary>
    Friend Shared Function GetDataSetSort(ByVal strOrderBy As String, _
     ByVal scConnection As SqlConnection, ByVal lngTradingNameID As Long) _
     As clsDsqTradingNames

        Dim dsqData As clsDsqTradingNames

        Try
            If Not SQLHelper.IsColumnList(strOrderBy & "") Then _
            Throw New ApplicationException("Invalid sort order: " & strOrderBy)

            Dim strSQLSelect As String
            ' For example, ID 5 with "TradingNameDescription" gives "... WHERE [TradingNameID] =
            ' @TradingNameID ORDER BY TradingNameDescription".
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]" & _
                " FROM [qTradingNames]" & _
                " WHERE [TradingNameID] = @TradingNameID" & _
                If(String.IsNullOrWhiteSpace(strOrderBy), "", " ORDER BY " & strOrderBy)

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                cmSelect.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dsqData = New clsDsqTradingNames
                    '---Data set

                    '---Fill the data set
                    daSelect.Fill(dsqData, "qTradingNames")

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetDataSet: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        Return dsqData

    End Function
#End Region

#End Region

#Region "Get Record"
    ''' <summary>
    ''' Runs exactly the keyed query of GetDataSet(scConnection, lngTradingNameID) and fills the
    ''' same kind of data set. Only the method name in the wrapped error message differs.
    ''' </summary>
    Friend Shared Function GetRecord(ByVal scConnection As SqlConnection, _
     ByVal lngTradingNameID As Long) _
     As clsDsqTradingNames

        Dim dsqData As clsDsqTradingNames

        Try
            Dim strSQLSelect As String
            strSQLSelect = "SELECT [TradingNameID], [TradingNameDescription], [CompanyID], [TradingNameCode]" & _
                " FROM [qTradingNames]" & _
                " WHERE [TradingNameID] = @TradingNameID"

            Using cmSelect As New SqlCommand(strSQLSelect, scConnection)
                '---Select command
                cmSelect.CommandTimeout = 30
                ' Every row matching the ID is loaded; no row count is checked here.
                cmSelect.Parameters.AddWithValue("@TradingNameID", lngTradingNameID)

                Using daSelect As New SqlDataAdapter(cmSelect)
                    '---Data adapter

                    dsqData = New clsDsqTradingNames
                    '---Data set

                    '---Fill the data set
                    daSelect.Fill(dsqData, "qTradingNames")

                End Using  '---data adapter

            End Using  '---select command

        Catch exThread As System.Threading.ThreadAbortException
            '---Do not trap or throw ThreadAbortException

            Throw

        Catch ex As Exception
            '---Some error occured while selecting data

            Throw New ApplicationException( _
                "clsDbqTradingNames.GetRecord: " & _
                "Error retrieving data from table ""qTradingNames"": " & _
                ex.Message, ex)

        End Try

        ' Returned undisposed. An absent ID yields a set without trading-name rows rather than
        ' Nothing.
        Return dsqData

    End Function
#End Region

End Class
