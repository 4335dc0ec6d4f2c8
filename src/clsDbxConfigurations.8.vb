' Filters an in-memory xConfigurations table using SqlParameter name/value pairs, and defines the
' typed table, row and row-change event types that the filter reads and returns. Callers build
' parameters with the Param and LikeParam helpers and pass them to LookupDataTableFromTable. That
' method strips the '@' from each name to get a column name, formats each value according to its
' runtime type, joins the clauses with AND, runs Select, and imports the matches into a new typed
' table. The typed table keeps its three column objects in fields that the row properties read.
' Those fields are filled by InitClass on construction, and InitVars must refill them after Clone
' or deserialization.
Imports System.Data.SqlClient

Partial Friend NotInheritable Class clsDbxConfigurations

    ''' <summary>
    ''' This function looks up the rows of the passed Data Table based on the passed parameter values,
    ''' and returns them as a new Data Table.  It's a more complete version of the normal "Select",
    ''' because it accepts a mix of different data types - something that's fairly difficult to do
    ''' with a normal Data Table Select statement.
    ''' </summary>
    ''' <param name="dtTable">The Data Table to looks the rows up in.</param>
    ''' <returns>A new Data Table, containing the rows that match what was passed in.</returns>
    ''' <remarks>The parameter names MUST match the column names of the looked-up Data Table, and each value is ADDED to the 
    ''' Where clause - there's no validation of the names or the values.</remarks>
    Friend Shared Function LookupDataTableFromTable(ByVal dtTable As clsDtxConfigurations,
      ByVal ParamArray aspParams() As SqlParameter) As clsDtxConfigurations

        ' Holds one "column = literal" clause per parameter, in the order the parameters were
        ' passed.
        Dim lstFilters As New List(Of String)
        Dim objParam As SqlParameter
        Dim arrdrSelected() As clsDrxConfigurations
        Dim drSelected As clsDrxConfigurations
        Dim dtSelected As clsDtxConfigurations

        Try
            dtSelected = New clsDtxConfigurations

            For Each objParam In aspParams
                ' The column name is taken as the text after the first character, so a name
                ' without '@' would lose a real letter; it is rejected here instead.
                If (Not objParam.ParameterName.StartsWith("@")) Then
                    Throw New ApplicationException("Parameter name missing leading '@'. Parameter: " & objParam.ParameterName)
                End If

                ' Strings are quoted with any embedded single quote doubled, so O'Brien becomes
                ' 'O''Brien'. This test comes before IsNumeric so that a numeric-looking string
                ' such as "12" is still compared as text.
                If (TypeOf (objParam.Value) Is String) Then
                    lstFilters.Add(objParam.ParameterName.Substring(1) & " = '" & (CType(objParam.Value, String)).Replace("'", "''") & "'")

                ElseIf (TypeOf (objParam.Value) Is Boolean) Then
                    ' Concatenating the Boolean yields the quoted text 'True' or 'False'.
                    lstFilters.Add(objParam.ParameterName.Substring(1) & " = '" & CBool(objParam.Value) & "'")

                ElseIf (TypeOf (objParam.Value) Is Date) Then
                    ' Dates go inside # delimiters and are formatted with the invariant culture,
                    ' so the expression does not depend on the current culture's date order.
                    lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, objParam.ParameterName.Substring(1) & " = #{0}#", objParam.Value))

                ElseIf (IsNumeric(objParam.Value)) Then
                    ' The invariant number format always writes '.' as the decimal separator, so
                    ' 1.5 stays 1.5 rather than 1,5, and the value is left unquoted.
                    lstFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, objParam.ParameterName.Substring(1) & " = {0}", objParam.Value))

                ElseIf (TypeOf (objParam.Value) Is System.Guid) Then
                    ' A Guid is compared through its quoted string form.
                    lstFilters.Add(objParam.ParameterName.Substring(1) & " = '" & objParam.Value.ToString & "'")

                Else
                    ' Any other type is refused. A parameter whose Value is Nothing reaches this
                    ' line and fails on GetType with a NullReferenceException, which the outer
                    ' handler wraps.
                    Throw New ApplicationException("Cannot select by data type '" & objParam.Value.GetType.ToString & "' on field [" & objParam.ParameterName.Substring(1) & "]")
                End If
            Next
            ' With no parameters the filter is an empty string, and Select then returns every row
            ' of the table.
            arrdrSelected = CType(
               dtTable.Select(String.Join(" AND ", lstFilters.ToArray)), clsDrxConfigurations())
            If (Not arrdrSelected Is Nothing) Then
                For Each drSelected In arrdrSelected
                    ' ImportRow copies each match into the new table, so the source table's rows
                    ' are left where they are.
                    dtSelected.ImportRow(drSelected)
                Next
            End If

        Catch ex As Threading.ThreadAbortException
            ' A thread abort is rethrown as-is rather than being wrapped like other errors.
            Throw

        Catch ex As Exception
            ' Every other failure, including the ApplicationExceptions thrown above, is wrapped
            ' with the method and table name and keeps the original as the inner exception.
            Throw New ApplicationException("clsDbxConfigurations.LookupDataTableFromTable: Error filtering data in table ""xConfigurations"": " & ex.Message, ex)
        End Try

        Return dtSelected
    End Function

    ''' <summary>
    ''' The parameter name is the column name with '@' prepended, which is what
    ''' LookupDataTableFromTable expects.
    ''' </summary>
    Friend Shared Function ParamConfigurationKey(ByVal strConfigurationKey As String) As SqlParameter

        Return New SqlParameter With {.ParameterName = "@ConfigurationKey", .SqlDbType = SqlDbType.VarChar, .Value = strConfigurationKey}
    End Function
    Friend Shared Function LikeParamConfigurationKey(ByVal strConfigurationKey As String) As SqlParameter

        ' Wraps the value in % and escapes [, % and _ in the bracket form used by T-SQL LIKE, so
        ' they match literally; "50%_a" becomes "%50[%][_]a%". The [ is escaped first so the
        ' brackets added by the later replacements are not escaped again.
        Return New SqlParameter With {.ParameterName = "@ConfigurationKey", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strConfigurationKey.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    Friend Shared Function ParamConfigurationPC(ByVal strConfigurationPC As String) As SqlParameter

        ' Exact-match parameter for the ConfigurationPC column.
        Return New SqlParameter With {.ParameterName = "@ConfigurationPC", .SqlDbType = SqlDbType.VarChar, .Value = strConfigurationPC}
    End Function
    Friend Shared Function LikeParamConfigurationPC(ByVal strConfigurationPC As String) As SqlParameter

        ' Same escaping and wrapping as LikeParamConfigurationKey, applied to ConfigurationPC.
        Return New SqlParameter With {.ParameterName = "@ConfigurationPC", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strConfigurationPC.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function

    Friend Shared Function ParamConfigurationValue(ByVal strConfigurationValue As String) As SqlParameter

        ' Exact-match parameter for the ConfigurationValue column.
        Return New SqlParameter With {.ParameterName = "@ConfigurationValue", .SqlDbType = SqlDbType.VarChar, .Value = strConfigurationValue}
    End Function
    Friend Shared Function LikeParamConfigurationValue(ByVal strConfigurationValue As String) As SqlParameter

        ' Same escaping and wrapping as LikeParamConfigurationKey, applied to ConfigurationValue.
        Return New SqlParameter With {.ParameterName = "@ConfigurationValue", .SqlDbType = SqlDbType.VarChar, .Value = "%" & strConfigurationValue.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"}
    End Function


    ''' <summary>
    ''' Typed table whose rows are always clsDrxConfigurations, with three non-null string columns.
    ''' </summary>
    Friend Class clsDtxConfigurations
        Inherits TypedTableBase(Of clsDrxConfigurations)

        ''' <summary>
        ''' Cached column references used by the row properties; they must point at this instance's
        ''' own columns.
        ''' </summary>
        Private m_dcConfigurationKey As DataColumn
        Private m_dcConfigurationPC As DataColumn
        Private m_dcConfigurationValue As DataColumn

        Public Sub New()
            Me.TableName = "xConfigurations"

            ' Column creation is bracketed by BeginInit and EndInit so the table is built as one
            ' initialization.
            Me.BeginInit()
            InitClass()
            Me.EndInit()
        End Sub
        ''' <summary>
        ''' Copies table-level settings from another table, taking case sensitivity, locale and
        ''' namespace only where they differ from that table's DataSet. It reads table.DataSet, so
        ''' the source must belong to a DataSet. It creates no columns and does not call InitVars.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)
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
        Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
            ' The base constructor restores the columns from serialized data, and InitVars then
            ' rebinds the cached fields to them by name.
            InitVars()
        End Sub

        Public ReadOnly Property ConfigurationKeyColumn() As DataColumn
            Get
                Return Me.m_dcConfigurationKey
            End Get
        End Property
        Public ReadOnly Property ConfigurationPCColumn() As DataColumn
            Get
                Return Me.m_dcConfigurationPC
            End Get
        End Property
        Public ReadOnly Property ConfigurationValueColumn() As DataColumn
            Get
                Return Me.m_dcConfigurationValue
            End Get
        End Property

        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrxConfigurations
            Get
                Return CType(Me.Rows(index), clsDrxConfigurations)
            End Get
        End Property

        Public Event xConfigurationsRowChanging As xConfigurationsRowChangeEventHandler
        Public Event xConfigurationsRowChanged As xConfigurationsRowChangeEventHandler
        Public Event xConfigurationsRowDeleting As xConfigurationsRowChangeEventHandler
        Public Event xConfigurationsRowDeleted As xConfigurationsRowChangeEventHandler

        Public Overloads Sub AddxConfigurationsRow(ByVal row As clsDrxConfigurations)
            Me.Rows.Add(row)
        End Sub

        Public Overloads Function AddxConfigurationsRow(ByVal ConfigurationKey As String, ByVal ConfigurationPC As String, ByVal ConfigurationValue As String) As clsDrxConfigurations
            ' NewRow returns a typed row because of the NewRowFromBuilder override below.
            Dim rowxConfigurations As clsDrxConfigurations = CType(Me.NewRow, clsDrxConfigurations)
            ' The array order must match the column order set in InitClass: key, PC, value.
            Dim columnValuesArray() As Object = New Object() {ConfigurationKey, ConfigurationPC, ConfigurationValue}
            rowxConfigurations.ItemArray = columnValuesArray
            Me.Rows.Add(rowxConfigurations)
            Return rowxConfigurations
        End Function

        Public Overrides Function Clone() As DataTable
            ' The base Clone builds the copy through CreateInstance, and InitVars then points the
            ' copy's fields at its own columns instead of the original's.
            Dim cln As clsDtxConfigurations = CType(MyBase.Clone, clsDtxConfigurations)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable

            Return New clsDtxConfigurations
        End Function

        Friend Sub InitVars()
            ' Looks the columns up by name, so the FieldName constants must match the names used
            ' in InitClass.
            Me.m_dcConfigurationKey = MyBase.Columns(FieldNameConfigurationKey)
            Me.m_dcConfigurationPC = MyBase.Columns(FieldNameConfigurationPC)
            Me.m_dcConfigurationValue = MyBase.Columns(FieldNameConfigurationValue)
        End Sub

        Private Sub InitClass()
            ' Each column is a String that disallows null, so adding a row that lacks any of the
            ' three values fails.
            Me.m_dcConfigurationKey = New DataColumn(FieldNameConfigurationKey, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcConfigurationKey.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcConfigurationKey)

            Me.m_dcConfigurationPC = New DataColumn(FieldNameConfigurationPC, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcConfigurationPC.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcConfigurationPC)

            Me.m_dcConfigurationValue = New DataColumn(FieldNameConfigurationValue, GetType(System.String), Nothing, System.Data.MappingType.Element)
            Me.m_dcConfigurationValue.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcConfigurationValue)
        End Sub

        Public Function NewxConfigurationsRow() As clsDrxConfigurations
            Return CType(Me.NewRow, clsDrxConfigurations)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            ' Makes every row this table creates a clsDrxConfigurations, which the CType casts
            ' elsewhere depend on.
            Return New clsDrxConfigurations(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrxConfigurations)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            ' The base handler runs first, then the typed event is raised only if a handler is
            ' attached; the hidden event field is Nothing otherwise.
            MyBase.OnRowChanged(e)
            If (Not (Me.xConfigurationsRowChangedEvent) Is Nothing) Then
                RaiseEvent xConfigurationsRowChanged(Me, New clsDtxConfigurationsRowChangeEventArgs(CType(e.Row, clsDrxConfigurations), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            ' Same order as OnRowChanged: base first, then the typed event if it has a handler.
            MyBase.OnRowChanging(e)
            If (Not (Me.xConfigurationsRowChangingEvent) Is Nothing) Then
                RaiseEvent xConfigurationsRowChanging(Me, New clsDtxConfigurationsRowChangeEventArgs(CType(e.Row, clsDrxConfigurations), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            ' Same order as OnRowChanged: base first, then the typed event if it has a handler.
            MyBase.OnRowDeleted(e)
            If (Not (Me.xConfigurationsRowDeletedEvent) Is Nothing) Then
                RaiseEvent xConfigurationsRowDeleted(Me, New clsDtxConfigurationsRowChangeEventArgs(CType(e.Row, clsDrxConfigurations), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            ' Same order as OnRowChanged: base first, then the typed event if it has a handler.
            MyBase.OnRowDeleting(e)
            If (Not (Me.xConfigurationsRowDeletingEvent) Is Nothing) Then
                RaiseEvent xConfigurationsRowDeleting(Me, New clsDtxConfigurationsRowChangeEventArgs(CType(e.Row, clsDrxConfigurations), e.Action))
            End If
        End Sub

        Public Sub RemovexConfigurationsRow(ByVal row As clsDrxConfigurations)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub xConfigurationsRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtxConfigurationsRowChangeEventArgs)

    End Class
    ''' <summary>
    ''' Typed row that exposes the three columns as string properties.
    ''' </summary>
    Friend Class clsDrxConfigurations
        Inherits DataRow

        Private m_dtxConfigurations As clsDtxConfigurations

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            ' Caches the owning table so the properties can reach its column objects.
            Me.m_dtxConfigurations = CType(Me.Table, clsDtxConfigurations)
        End Sub

        Public Property ConfigurationKey() As String
            Get
                ' CStr fails with an InvalidCastException if the field is still DBNull, as on a
                ' new row whose value has not been set.
                Return CStr(Me(Me.m_dtxConfigurations.ConfigurationKeyColumn))
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxConfigurations.ConfigurationKeyColumn) = Value
            End Set
        End Property
        Public Property ConfigurationPC() As String
            Get
                Return CStr(Me(Me.m_dtxConfigurations.ConfigurationPCColumn))
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxConfigurations.ConfigurationPCColumn) = Value
            End Set
        End Property
        Public Property ConfigurationValue() As String
            Get
                Return CStr(Me(Me.m_dtxConfigurations.ConfigurationValueColumn))
            End Get
            Set(ByVal Value As String)
                Me(Me.m_dtxConfigurations.ConfigurationValueColumn) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Carries the typed row and the DataRowAction to handlers of the table's four typed row
    ''' events.
    ''' </summary>
    Friend Class clsDtxConfigurationsRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrxConfigurations
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrxConfigurations, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrxConfigurations
            Get
                Return Me.eventRow
            End Get
        End Property
        Public ReadOnly Property Action() As DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property

    End Class

End Class
