' Reads and deletes rows of the qQuoteItem table through ADO.NET, and filters rows already held in
' memory. Callers build SqlParameter objects with the Param and LikeParam functions. The Fill and
' Delete methods turn each parameter's name, minus its leading @, into a bracketed column
' condition, join the conditions with AND, and bind the same objects to the command. Fill methods
' load rows into the DataSet table named qQuoteItem. The Lookup functions build a DataTable.Select
' expression from the same parameters, writing their values in as literals, and search or return
' the nested typed table clsDtqQuoteItem.
Partial Friend NotInheritable Class clsDbqQuoteItem
    'This class contains the methods to load the table, select from the table, delete from the table, and insert/update the table

#Region " Fill dataset"

    Friend Shared Sub FillSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter())

        ' Any failure, including the name check below, is wrapped in an ApplicationException that
        ' keeps the original as InnerException. Thread aborts pass through unchanged.
        Try
            'Holds the sql for the command
            Dim strSQL As String
            'A reusable reference to a parameter
            Dim spParam As SqlClient.SqlParameter
            'Holds the dynamic where clause
            Dim astrWhere As New List(Of String)

            'Set the base SQL
            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"


            'Loop through the parameters and add a where for them
            For Each spParam In aspParams
                'Must starts with a @
                If Not spParam.ParameterName.StartsWith("@") Then
                    ' The name serves as both column and placeholder. Without the @, "[QuoteID] =
                    ' QuoteID" would compare the column with itself instead of with the parameter.
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Trim strips @ from both ends to form the column, so "@QuoteID" becomes
                ' "[QuoteID] = @QuoteID". The column must exist in qQuoteItem, or the server
                ' rejects the query when it runs.
                astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
            Next

            'Add the WHERE
            If astrWhere.Count > 0 Then
                ' Joining with AND means a row is loaded only when all conditions hold at once.
                strSQL = strSQL + " WHERE " + Join(astrWhere.ToArray, " AND ")
            End If
            ' ORDER BY is added even when there is no WHERE, unless strOrderBy is Nothing or blank.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " + strOrderBy
            'Create the command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                ' The adapter opens a closed connection and closes it again afterwards, so callers
                ' may pass an open or closed one. Rows go into the DataSet table qQuoteItem, which
                ' Fill creates if absent, so repeated calls add to the same table.
                scCommand.CommandTimeout = 30
                ' A SqlParameter can belong to only one command's collection. Each call therefore
                ' needs fresh parameter objects, such as those the Param functions create.
                scCommand.Parameters.AddRange(aspParams)

                'Create a data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Fill the dataset
                    sdaDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            ' Rethrown as is, so a thread abort is not reported as a data error.
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Works like FillSort without ordering, so row order is whatever the server returns. The one
    ''' difference is that a parameter whose value is a String is matched with LIKE instead of =.
    ''' </summary>
    Friend Shared Sub FillLike(ByVal dsDataSet As DataSet, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter())

        Try
            'Holds the sql for the command
            Dim strSQL As String
            'A reusable reference to a parameter
            Dim spParam As SqlClient.SqlParameter
            'Holds the dynamic where clause
            Dim astrWhere As New List(Of String)

            'Set the base SQL
            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"


            'Loop through the parameters and add a where for them
            For Each spParam In aspParams
                'Must starts with a @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' The test is on the runtime value, not on SqlDbType. ParamNotes(Nothing) yields
                ' DBNull and so falls to =. A plain string from ParamQuoteItemDescription uses
                ' LIKE without wildcards, so it acts as = unless it contains %, _ or [. Example:
                ' LikeParamNotes("a_b") with ParamQuoteID(7) gives [Notes] LIKE @Notes AND
                ' [QuoteID] = @QuoteID, with @Notes holding %a[_]b%.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next

            'Add the WHERE
            If astrWhere.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(astrWhere.ToArray, " AND ")
            End If
            'Create the command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                'Create a data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Fill the dataset
                    sdaDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Combines FillLike matching with FillSort ordering. strOrderBy is again appended as written,
    ''' unless it is Nothing or blank.
    ''' </summary>
    Friend Shared Sub FillLikeSort(ByVal dsDataSet As DataSet, _
    ByVal strOrderBy As String, _
    ByVal scConnection As SqlClient.SqlConnection, _
    ByVal stTransaction As SqlClient.SqlTransaction, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter())

        Try
            'Holds the sql for the command
            Dim strSQL As String
            'A reusable reference to a parameter
            Dim spParam As SqlClient.SqlParameter
            'Holds the dynamic where clause
            Dim astrWhere As New List(Of String)

            'Set the base SQL
            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem]"


            'Loop through the parameters and add a where for them
            For Each spParam In aspParams
                'Must starts with a @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] LIKE " + spParam.ParameterName)
                Else
                    astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                End If
            Next

            'Add the WHERE
            If astrWhere.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(astrWhere.ToArray, " AND ")
            End If
            ' ORDER BY must follow WHERE in the statement, which is why it is added only after the
            ' conditions are joined.
            If Not String.IsNullOrWhiteSpace(strOrderBy) Then strSQL += " ORDER BY " + strOrderBy
            'Create the command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                'Create a data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Fill the dataset
                    sdaDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using

        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the rows whose QuoteItemID equals lngQuoteItemID into the DataSet's qQuoteItem table.
    ''' An ID with no match adds no rows and raises no error.
    ''' </summary>
    Friend Shared Sub Fill(ByVal dsDataSet As DataSet, _
        ByVal scConnection As SqlClient.SqlConnection, _
            ByVal stTransaction As SqlClient.SqlTransaction, _
                ByVal lngQuoteItemID As Int64)
        Try
            'Holds the sql for the command
            Dim strSQL As String

            'Set the base SQL
            strSQL = "SELECT [QuoteItemID], [QuoteItemDescription], [QuoteItemPrice], [QuoteItemQty], [ItemID], [QuoteID], [QuoteSectionID], [qLeadLeadTimeID], [Notes] FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"
            'Create the command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                ' AddWithValue infers BigInt from the Int64 argument, the same type
                ' ParamQuoteItemID sets explicitly.
                scCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)

                'Create a data adapter
                Using sdaDataAdapter As New SqlClient.SqlDataAdapter(scCommand)
                    'Fill the dataset
                    sdaDataAdapter.Fill(dsDataSet, "qQuoteItem")
                End Using
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Fill: Error retrieving data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

#End Region

#Region " Delete from table"

    ''' <summary>
    ''' Opens its own connection from g_strConnectionString, so the delete is not part of any
    ''' transaction the caller holds. An ID that is not present affects zero rows and raises no
    ''' error, because the count from ExecuteNonQuery is discarded.
    ''' </summary>
    Friend Shared Sub Delete(ByVal lngQuoteItemID As Int64)
        Try
            'Holds the SQL for the command to execute
            Dim strSQL As String

            'Build the SQL
            strSQL = "DELETE FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"
            'Create a connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'Open the connection
                scConnection.Open()
                'Create the command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                    'Execute the delete command
                    scCommand.ExecuteNonQuery()
                End Using
                'Close the connection
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Delete: Error deleting data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

    Friend Shared Sub Delete(ByVal ParamArray aspParams As SqlClient.SqlParameter())

        Try
            'Holds the SQL for the command to execute
            Dim strSQL As String
            'A reusable reference to a parameter
            Dim spParam As SqlClient.SqlParameter
            'Holds the dynamic where clause
            Dim astrWhere As New List(Of String)

            'Set the base SQL
            strSQL = "DELETE FROM [qQuoteItem]"
            'Create a connection
            Using scConnection As New SqlClient.SqlConnection(g_strConnectionString)
                'Open the connection
                scConnection.Open()

                'Loop through the parameters and add a where for them
                For Each spParam In aspParams
                    'Must starts with a @
                    If Not spParam.ParameterName.StartsWith("@") Then
                        ' This check runs after the connection is opened. The Using block still
                        ' closes the connection when the exception leaves.
                        Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                    End If
                    astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
                Next
                'Add the WHERE
                If astrWhere.Count > 0 Then
                    strSQL = strSQL + " WHERE " + Join(astrWhere.ToArray, " AND ")
                End If

                'Create the command
                Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                    scCommand.CommandTimeout = 30
                    scCommand.Parameters.AddRange(aspParams)

                    'Execute the delete command
                    scCommand.ExecuteNonQuery()
                End Using
                'Close the connection
                scConnection.Close()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Delete: Error deleting data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the caller's connection, which must already be open, because ExecuteNonQuery does not
    ''' open it as the adapter in the Fill methods does. The connection is left open afterwards. If
    ''' the connection has a pending transaction, use the overload that takes it, since SqlClient
    ''' rejects a command on such a connection unless the command carries that transaction.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                                ByVal lngQuoteItemID As Int64)

        Try
            'Holds the SQL for the command to execute
            Dim strSQL As String

            'Build the SQL
            strSQL = "DELETE FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"
            'Create the command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                'Execute the delete command
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Delete: Error deleting data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Caller-connection form of the parameter delete. The connection must be open, and with no
    ''' parameters every row is deleted.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, _
                             ByVal ParamArray aspParams As SqlClient.SqlParameter())

        Try
            'Holds the SQL for the command to execute
            Dim strSQL As String
            'A reusable reference to a parameter
            Dim spParam As SqlClient.SqlParameter
            'Holds the dynamic where clause
            Dim astrWhere As New List(Of String)

            'Set the base SQL
            strSQL = "DELETE FROM [qQuoteItem]"

            'Loop through the parameters and add a where for them
            For Each spParam In aspParams
                'Must starts with a @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
            Next
            'Add the WHERE
            If astrWhere.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(astrWhere.ToArray, " AND ")
            End If

            'Create the command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                'Execute the delete command
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Delete: Error deleting data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the delete inside stTransaction, so it is undone if the caller rolls that transaction
    ''' back. The caller owns both the commit and the connection.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
        ByVal lngQuoteItemID As Int64)

        Try
            'Holds the SQL for the command to execute
            Dim strSQL As String

            'Build the SQL
            strSQL = "DELETE FROM [qQuoteItem] WHERE [QuoteItemID] = @QuoteItemID"
            'Create the command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddWithValue("@QuoteItemID", lngQuoteItemID)
                'Execute the delete command
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Delete: Error deleting data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Transaction-bound form of the parameter delete. Several deletes and Fill calls can share one
    ''' stTransaction so they commit or roll back together.
    ''' </summary>
    Friend Shared Sub Delete(ByVal scConnection As SqlClient.SqlConnection, ByVal stTransaction As SqlClient.SqlTransaction, _
                             ByVal ParamArray aspParams As SqlClient.SqlParameter())

        Try
            'Holds the SQL for the command to execute
            Dim strSQL As String
            'A reusable reference to a parameter
            Dim spParam As SqlClient.SqlParameter
            'Holds the dynamic where clause
            Dim astrWhere As New List(Of String)

            'Set the base SQL
            strSQL = "DELETE FROM [qQuoteItem]"

            'Loop through the parameters and add a where for them
            For Each spParam In aspParams
                'Must starts with a @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                astrWhere.Add("[" + spParam.ParameterName.Trim(New Char() {"@"c}) + "] = " + spParam.ParameterName)
            Next
            'Add the WHERE
            If astrWhere.Count > 0 Then
                strSQL = strSQL + " WHERE " + Join(astrWhere.ToArray, " AND ")
            End If

            'Create the command
            Using scCommand As New SqlClient.SqlCommand(strSQL, scConnection, stTransaction)
                scCommand.CommandTimeout = 30
                scCommand.Parameters.AddRange(aspParams)

                'Execute the delete command
                scCommand.ExecuteNonQuery()
            End Using
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.Delete: Error deleting data from table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Sub

#End Region

    Partial Friend Class clsDtqQuoteItem
        Inherits TypedTableBase(Of clsDrqQuoteItem)

        ''' <summary>
        ''' One field per column, in the same order as the SELECT lists in the Fill methods. Each
        ''' field is exposed through a matching read-only Column property.
        ''' </summary>
        Private m_dcQuoteItemID As DataColumn
        Private m_dcQuoteItemDescription As DataColumn
        Private m_dcQuoteItemPrice As DataColumn
        Private m_dcQuoteItemQty As DataColumn
        Private m_dcItemID As DataColumn
        Private m_dcQuoteID As DataColumn
        Private m_dcQuoteSectionID As DataColumn
        Private m_dcqLeadLeadTimeID As DataColumn
        Private m_dcNotes As DataColumn

        Public Event qQuoteItemRowChanging As qQuoteItemRowChangeEventHandler
        Public Event qQuoteItemRowChanged As qQuoteItemRowChangeEventHandler
        Public Event qQuoteItemRowDeleting As qQuoteItemRowChangeEventHandler
        Public Event qQuoteItemRowDeleted As qQuoteItemRowChangeEventHandler

        ''' <summary>
        ''' Builds a standalone typed table named qQuoteItem, running InitClass between BeginInit
        ''' and EndInit. LookupDataTableFromTable uses this constructor for its result table.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.TableName = "qQuoteItem"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies settings from an existing table. CaseSensitive, Locale and Namespace are set only
        ''' when they differ from the owning DataSet's values, so otherwise this table keeps what it
        ''' would inherit. Locales are compared by name, such as "en-US". The source table must
        ''' belong to a DataSet, or reading table.DataSet throws.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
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
        ''' Deserialization path: the base constructor restores the table from info first, and then
        ''' InitVars runs on the restored table.
        ''' </summary>
        Protected Sub New(ByVal info As Runtime.Serialization.SerializationInfo, ByVal context As Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        ''' <summary>
        ''' Returning the stored DataColumn lets callers address columns without string names, as in
        ''' row(table.QuoteItemIDColumn).
        ''' </summary>
        Public ReadOnly Property QuoteItemIDColumn() As DataColumn
            Get
                Return m_dcQuoteItemID
            End Get
        End Property

        Public ReadOnly Property QuoteItemDescriptionColumn() As DataColumn
            Get
                Return m_dcQuoteItemDescription
            End Get
        End Property

        Public ReadOnly Property QuoteItemPriceColumn() As DataColumn
            Get
                Return m_dcQuoteItemPrice
            End Get
        End Property

        Public ReadOnly Property QuoteItemQtyColumn() As DataColumn
            Get
                Return m_dcQuoteItemQty
            End Get
        End Property

        Public ReadOnly Property ItemIDColumn() As DataColumn
            Get
                Return m_dcItemID
            End Get
        End Property

        Public ReadOnly Property QuoteIDColumn() As DataColumn
            Get
                Return m_dcQuoteID
            End Get
        End Property

        Public ReadOnly Property QuoteSectionIDColumn() As DataColumn
            Get
                Return m_dcQuoteSectionID
            End Get
        End Property

        Public ReadOnly Property qLeadLeadTimeIDColumn() As DataColumn
            Get
                Return m_dcqLeadLeadTimeID
            End Get
        End Property

        Public ReadOnly Property NotesColumn() As DataColumn
            Get
                Return m_dcNotes
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted that have not yet been
        ''' accepted. An empty table gives 0.
        ''' </summary>
        Public ReadOnly Property Count() As Int32
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Default property, so table(0) returns the first row typed as clsDrqQuoteItem. An index
        ''' outside 0 to Count - 1 throws from the Rows collection.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Int32) As clsDrqQuoteItem
            Get
                Return CType(Me.Rows(index), clsDrqQuoteItem)
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Searches rows already in dtTable, without touching the database, and returns the first match
    ''' or Nothing. Parameter values are written into a Select filter as literals joined with AND.
    ''' With no parameters the filter is empty, Select returns all rows, and the table's first row
    ''' comes back. Only = is used, so a LikeParam value is compared literally, % signs and brackets
    ''' included.
    ''' </summary>
    Friend Shared Function LookupDataRowFromTable(ByVal dtTable As clsDtqQuoteItem, _
    ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDrqQuoteItem
        Dim astrWhere As New List(Of String)
        Try
            'Loop through the parameters and add a where for them
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                'Must starts with a @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                ' Strings are quoted, with embedded single quotes doubled, so O'Brien becomes
                ' 'O''Brien' and cannot end the literal early.
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    ' CStr yields True or False, which the filter syntax accepts. This branch must
                    ' come before IsNumeric, which also treats Boolean values as numeric.
                    astrWhere.Add(spParam.ParameterName.Substring(1) + " = " + CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    ' Dates use the invariant culture's format inside #, the filter syntax's date
                    ' delimiter, so the result does not depend on the current culture's day and
                    ' month order.
                    astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    ' The invariant number format keeps a dot as the decimal separator, so 12.5
                    ' stays 12.5 rather than becoming 12,5 under a comma culture.
                    astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString + "'")
                Else
                    ' Any other value lands here, including DBNull from ParamNotes(Nothing) or
                    ' ParamQuoteSectionID(Nothing). A Nothing value makes GetType throw instead.
                    ' Either way, the caller gets the ApplicationException from the Catch below.
                    Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType.ToString + "' on field [" + spParam.ParameterName.Substring(1) + "]")
                End If
            Next

            'Use the Select method of the data table to filter on field values
            Dim adrReturn As clsDrqQuoteItem() = CType(dtTable.Select(String.Join(" AND ", astrWhere.ToArray)), clsDrqQuoteItem())
            'Return the first row
            If adrReturn Is Nothing OrElse adrReturn.Length = 0 Then
                ' Nothing tells the caller that no row matched.
                Return Nothing
            Else
                Return adrReturn(0)
            End If
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.LookupDataRowFromTable: Error filtering data in table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Function

    ''' <summary>
    ''' Uses the same filter rules as LookupDataRowFromTable, but copies every match into a new
    ''' clsDtqQuoteItem, so dtTable keeps all its rows. No match returns an empty table, not
    ''' Nothing.
    ''' </summary>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtqQuoteItem, _
                                    ByVal ParamArray aspParams As SqlClient.SqlParameter()) As clsDtqQuoteItem
        Dim astrWhere As New List(Of String)
        Try
            'Create a new datatable
            Dim dtNew As New clsDtqQuoteItem
            'Loop through the parameters and add a where for them
            For Each spParam As System.Data.SqlClient.SqlParameter In aspParams
                'Must starts with a @
                If Not spParam.ParameterName.StartsWith("@") Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " + spParam.ParameterName)
                End If
                If TypeOf spParam.Value Is String Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) + " = '" + CType(spParam.Value, String).Replace("'", "''") + "'")
                ElseIf TypeOf spParam.Value Is Boolean Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) + " = " + CStr(CType(spParam.Value, Boolean)))
                ElseIf TypeOf spParam.Value Is DateTime Then
                    astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.DateTimeFormat, spParam.ParameterName.Substring(1) + " = #{0}#", spParam.Value))
                ElseIf IsNumeric(spParam.Value) Then
                    astrWhere.Add(String.Format(System.Globalization.CultureInfo.InvariantCulture.NumberFormat, spParam.ParameterName.Substring(1) + " = {0}", spParam.Value))
                ElseIf TypeOf spParam.Value Is System.Guid Then
                    astrWhere.Add(spParam.ParameterName.Substring(1) + " = '" + spParam.Value.ToString + "'")
                Else
                    Throw New ApplicationException("Cannot select by data type '" + spParam.Value.GetType.ToString + "' on field [" + spParam.ParameterName.Substring(1) + "]")
                End If
            Next

            'Use the Select method of the data table to filter on field values
            Dim adrReturn As clsDrqQuoteItem() = CType( _
                dtTable.Select(String.Join(" AND ", astrWhere.ToArray)), clsDrqQuoteItem())

            'Add the rows to the table
            If Not adrReturn Is Nothing Then
                For Each drRow As clsDrqQuoteItem In adrReturn
                    ' ImportRow copies both the row's values and its RowState, so each copy
                    ' carries the same pending changes as its original.
                    dtNew.ImportRow(drRow)
                Next
            End If
            Return dtNew
        Catch ex As Threading.ThreadAbortException
            Throw
        Catch ex As Exception
            Throw New ApplicationException("clsDbqQuoteItem.LookupDataTableFromTable: Error filtering data in table ""qQuoteItem"": " + ex.Message, ex)
        End Try

    End Function

#Region " Parameters for select and delete "

    ''' <summary>
    ''' Each Param function builds one fresh parameter whose name, minus @, equals a qQuoteItem
    ''' column, the form that the Fill, Delete and Lookup methods require. BigInt matches the Int64
    ''' argument.
    ''' </summary>
    Friend Shared Function ParamQuoteItemID(ByVal lngQuoteItemID As Int64) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter

        spReturn.ParameterName = "@QuoteItemID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngQuoteItemID

        Return spReturn

    End Function

    ''' <summary>
    ''' A String value means FillLike and FillLikeSort test this parameter with LIKE, but with no
    ''' wildcards added it matches the whole value.
    ''' </summary>
    Friend Shared Function ParamQuoteItemDescription(ByVal strQuoteItemDescription As String) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter

        spReturn.ParameterName = "@QuoteItemDescription"
        spReturn.SqlDbType = SqlDbType.VarChar
        spReturn.Value = strQuoteItemDescription

        Return spReturn

    End Function

    ''' <summary>
    ''' Builds a contains-match for FillLike and FillLikeSort. The argument must not be Nothing,
    ''' because Replace is called on it directly.
    ''' </summary>
    Friend Shared Function LikeParamQuoteItemDescription(ByVal strQuoteItemDescription As String) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter
        Dim strWildcardCharacter As String = "%"

        spReturn.ParameterName = "@QuoteItemDescription"
        spReturn.SqlDbType = SqlDbType.VarChar
        ' [ is escaped first; otherwise the brackets added for % and _ would be escaped again.
        ' Example: "50%_off" becomes 50[%]_off, then 50[%][_]off, and the wildcards make the final
        ' value %50[%][_]off%.
        spReturn.Value = strWildcardCharacter + strQuoteItemDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") + strWildcardCharacter

        Return spReturn

    End Function

    ''' <summary>
    ''' Money is the server type used for this column's decimal value.
    ''' </summary>
    Friend Shared Function ParamQuoteItemPrice(ByVal decQuoteItemPrice As Decimal) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter

        spReturn.ParameterName = "@QuoteItemPrice"
        spReturn.SqlDbType = SqlDbType.Money
        spReturn.Value = decQuoteItemPrice

        Return spReturn

    End Function

    ''' <summary>
    ''' An Int32 argument maps to SQL Int.
    ''' </summary>
    Friend Shared Function ParamQuoteItemQty(ByVal intQuoteItemQty As Int32) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter

        spReturn.ParameterName = "@QuoteItemQty"
        spReturn.SqlDbType = SqlDbType.Int
        spReturn.Value = intQuoteItemQty

        Return spReturn

    End Function

    Friend Shared Function ParamItemID(ByVal lngItemID As Int64) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter

        spReturn.ParameterName = "@ItemID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngItemID

        Return spReturn

    End Function

    Friend Shared Function ParamQuoteID(ByVal lngQuoteID As Int64) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter

        spReturn.ParameterName = "@QuoteID"
        spReturn.SqlDbType = SqlDbType.BigInt
        spReturn.Value = lngQuoteID

        Return spReturn

    End Function

    Friend Shared Function ParamQuoteSectionID(ByVal lngQuoteSectionID As System.Nullable(Of Int64)) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter

        spReturn.ParameterName = "@QuoteSectionID"
        spReturn.SqlDbType = SqlDbType.BigInt
        If lngQuoteSectionID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = lngQuoteSectionID
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' Uses the same Nothing-to-DBNull rule as ParamQuoteSectionID, with the same effects on =
    ''' comparisons and on the Lookup functions.
    ''' </summary>
    Friend Shared Function ParamqLeadLeadTimeID(ByVal lngqLeadLeadTimeID As System.Nullable(Of Int64)) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter

        spReturn.ParameterName = "@qLeadLeadTimeID"
        spReturn.SqlDbType = SqlDbType.BigInt
        If lngqLeadLeadTimeID Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = lngqLeadLeadTimeID
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' Nothing becomes DBNull, which is not a String, so FillLike uses = rather than LIKE for it.
    ''' </summary>
    Friend Shared Function ParamNotes(ByVal strNotes As String) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter

        spReturn.ParameterName = "@Notes"
        spReturn.SqlDbType = SqlDbType.VarChar
        If strNotes Is Nothing Then
            spReturn.Value = DBNull.Value
        Else
            spReturn.Value = strNotes
        End If

        Return spReturn

    End Function

    ''' <summary>
    ''' Uses the same escaping and wrapping as LikeParamQuoteItemDescription. For example, "a_b"
    ''' becomes %a[_]b%, and a Nothing argument throws before any query is built.
    ''' </summary>
    Friend Shared Function LikeParamNotes(ByVal strNotes As String) As SqlClient.SqlParameter
        Dim spReturn As New SqlClient.SqlParameter
        Dim strWildcardCharacter As String = "%"

        spReturn.ParameterName = "@Notes"
        spReturn.SqlDbType = SqlDbType.VarChar
        spReturn.Value = strWildcardCharacter + strNotes.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") + strWildcardCharacter

        Return spReturn

    End Function

#End Region

End Class
