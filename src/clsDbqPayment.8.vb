Imports System.Runtime.Serialization

Partial Friend NotInheritable Class clsDbqPayment


#Region "Standard Select"

  ''' <summary>
  ''' Builds a new clsDtqPayment holding copies of the rows of dtTable that match every parameter.
  ''' Each parameter becomes one DataTable expression term, and the terms are joined with AND. Only
  ''' ParameterName and Value are read; SqlDbType is ignored. With no parameters the filter is an
  ''' empty string, which Select treats as matching all rows, so every row is copied.
  ''' </summary>
  Friend Shared Function LookupDataTableFromTable( _
  ByVal dtTable As clsDtqPayment, _
  ByVal ParamArray aspParams() As System.Data.SqlClient.SqlParameter) _
  As clsDtqPayment

    ' Holds one "column = literal" term per parameter; the column name is the parameter name
    ' without its leading "@".
    Dim strFilters As New List(Of String)
    Dim dpParam As SqlClient.SqlParameter
    Dim drarrMatches() As clsDrqPayment
    Dim drMatch As clsDrqPayment
    Dim dt As clsDtqPayment

    Try

      ' Initialize return object.
      dt = New clsDtqPayment

      For Each dpParam In aspParams
          ' The leading "@" is required because Substring(1) below strips exactly one character to
          ' get the column name.
          If Not dpParam.ParameterName.StartsWith("@") Then Throw New ApplicationException( _
              "Parameter name missing leading '@'. Parameter: " & dpParam.ParameterName)
          If TypeOf dpParam.Value Is String Then
            ' Single quotes are doubled so the value stays inside the string literal, e.g.
            ' "O'Neil" becomes PaymentDescription = 'O''Neil'.
            strFilters.Add(dpParam.ParameterName.Substring(1) & " = '" & CType(dpParam.Value, String).Replace("'", "''") & "'")
          ElseIf TypeOf dpParam.Value Is Boolean Then
            ' The Boolean is concatenated as its text, so True gives PaymentIsActive = 'True',
            ' which the expression engine compares against the Boolean column.
            strFilters.Add(dpParam.ParameterName.Substring(1) & " = '" & CType(dpParam.Value, Boolean) & "'")
          ElseIf TypeOf dpParam.Value Is Date Then
            ' Dates are tested before IsNumeric and written in the invariant format inside #
            ' delimiters, so the filter does not depend on the current culture.
            strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.DateTimeFormat, _
                dpParam.ParameterName.Substring(1) & " = #{0}#", dpParam.Value))
          ElseIf IsNumeric(dpParam.Value) Then
            ' Invariant number formatting keeps a period as the decimal separator in any culture,
            ' e.g. @PaymentID = 5 gives PaymentID = 5.
            strFilters.Add(String.Format(Globalization.CultureInfo.InvariantCulture.NumberFormat, _
                dpParam.ParameterName.Substring(1) & " = {0}", dpParam.Value))
          ElseIf TypeOf dpParam.Value Is Guid Then
            strFilters.Add(dpParam.ParameterName.Substring(1) & " = '" & dpParam.Value.ToString & "'")
          Else
            ' Any other type ends here. A Nothing value fails earlier, on its GetType call. Both
            ' exceptions reach the outer handler and are wrapped.
            Throw New ApplicationException( _
              "Cannot select by data type '" & dpParam.Value.GetType.ToString & _
              "' on field [" & dpParam.ParameterName.Substring(1) & "]")
          End If
      Next

      ' Populate data table by filtering on given parameters.
      drarrMatches = CType( _
        dtTable.Select(String.Join(" AND ", strFilters.ToArray())), clsDrqPayment())

      ' The cast of Select's result to clsDrqPayment() works because a typed table builds that
      ' array with the row type from GetRowType. ImportRow copies each match's values and row
      ' state into dt.
      If Not drarrMatches Is Nothing Then
        For Each drMatch In drarrMatches
          dt.ImportRow(drMatch)
        Next
      End If

    Catch ex As System.Threading.ThreadAbortException
      ' Thread aborts are rethrown as they are, not wrapped into ApplicationException.
      Throw

    Catch ex As Exception
      ' Every other failure, including the validation exceptions above, is wrapped with the method
      ' and table name, keeping the original as InnerException.
      Throw New ApplicationException( _
        "clsDbqPayment.LookupDataTableFromTable: " & _
        "Error filtering data in table ""qPayment"": " & ex.Message, ex)
    End Try

    Return dt

  End Function


#End Region


#Region "Standard parameters"

    ''' <summary>
    ''' Each parameter builder returns a parameter named "@" plus the column name, which is the form
    ''' LookupDataTableFromTable requires. SqlDbType is set to the column's type but is not read by
    ''' that filter method.
    ''' </summary>
    Friend Shared Function ParamPaymentID( _
    ByVal lngPaymentID As Int64) _
    As System.Data.SqlClient.SqlParameter

        Dim dp As New SqlClient.SqlParameter
        dp.ParameterName = "@PaymentID"
        dp.SqlDbType = SqlDbType.BigInt
        dp.Value = lngPaymentID

        Return dp
    End Function

    Friend Shared Function ParamPaymentDescription( _
    ByVal strPaymentDescription As String) _
    As System.Data.SqlClient.SqlParameter

        Dim dp As New SqlClient.SqlParameter
        dp.ParameterName = "@PaymentDescription"
        dp.SqlDbType = SqlDbType.VarChar
        dp.Value = strPaymentDescription

        Return dp
    End Function

    ''' <summary>
    ''' Escapes LIKE's special characters in brackets so they match literally, then wraps the text
    ''' in % wildcards: "50%_off" becomes "%50[%][_]off%". "[" is escaped first so the brackets
    ''' added for % and _ are not escaped again. A Nothing argument fails on the first Replace.
    ''' </summary>
    Friend Shared Function LikeParamPaymentDescription( _
    ByVal strPaymentDescription As String) _
    As System.Data.SqlClient.SqlParameter

        Dim dp As New SqlClient.SqlParameter
        dp.ParameterName = "@PaymentDescription"
        dp.SqlDbType = SqlDbType.VarChar
        dp.Value = "%" & strPaymentDescription.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]") & "%"

        Return dp
    End Function

    Friend Shared Function ParamPaymentIsActive( _
    ByVal blnPaymentIsActive As Boolean) _
    As System.Data.SqlClient.SqlParameter

        Dim dp As New SqlClient.SqlParameter
        dp.ParameterName = "@PaymentIsActive"
        dp.SqlDbType = SqlDbType.Bit
        dp.Value = blnPaymentIsActive

        Return dp
    End Function

#End Region


#Region "class clsDtqPayment"

    ''' <summary>
    ''' Typed table for qPayment. Its column fields are filled either by InitClass, which creates
    ''' the columns, or by InitVars, which looks up existing ones by name. The typed properties and
    ''' the row accessors depend on those fields.
    ''' </summary>
    Friend Class clsDtqPayment
        Inherits TypedTableBase(Of clsDrqPayment)

        ''' <summary>
        ''' Cached column references used by clsDrqPayment's accessors; they are Nothing until
        ''' InitClass or InitVars runs.
        ''' </summary>
        Private m_dcPaymentID As DataColumn
        Private m_dcPaymentDescription As DataColumn
        Private m_dcPaymentIsActive As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "qPayment"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' Copies only table settings, not columns; the caller adds the columns afterwards and then
        ''' calls InitVars (clsDsqPayment does this through Merge). CaseSensitive, Locale and
        ''' Namespace are set only when they differ from the source table's DataSet.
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
        ''' The base restores the columns from the serialized data, and InitVars then rebinds the
        ''' column fields to them.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            Me.InitVars()
        End Sub

        Public ReadOnly Property PaymentIDColumn() As DataColumn
            Get
                Return Me.m_dcPaymentID
            End Get
        End Property

        Public ReadOnly Property PaymentDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcPaymentDescription
            End Get
        End Property

        Public ReadOnly Property PaymentIsActiveColumn() As DataColumn
            Get
                Return Me.m_dcPaymentIsActive
            End Get
        End Property

        ''' <summary>
        ''' Counts every entry in Rows, including rows marked Deleted but not yet accepted.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Indexes Rows directly, so index must be between 0 and Count - 1.
        ''' </summary>
        Public Default ReadOnly Property Item(ByVal index As Integer) As clsDrqPayment
            Get
                Return CType(Me.Rows(index), clsDrqPayment)
            End Get
        End Property

        ''' <summary>
        ''' These four typed events mirror the base row events with the row cast to clsDrqPayment;
        ''' the On... overrides below raise them.
        ''' </summary>
        Public Event qPaymentRowChanging As qPaymentRowChangeEventHandler

        Public Event qPaymentRowChanged As qPaymentRowChangeEventHandler

        Public Event qPaymentRowDeleting As qPaymentRowChangeEventHandler

        Public Event qPaymentRowDeleted As qPaymentRowChangeEventHandler

        Public Overloads Sub AddqPaymentRow(ByVal row As clsDrqPayment)
            Me.Rows.Add(row)
        End Sub

            ''' <summary>
            ''' Values are assigned by position through ItemArray, so their order must match the
            ''' column order set in InitClass: ID, description, active flag.
            ''' </summary>
            Public Overloads Function AddqPaymentRow(ByVal PaymentID As Int64, ByVal PaymentDescription As String, ByVal PaymentIsActive As Boolean) As clsDrqPayment
                Dim rowqPaymentRow As clsDrqPayment = CType(Me.NewRow, clsDrqPayment)
                Dim columnValuesArray() As Object = New Object() {PaymentID, PaymentDescription, PaymentIsActive}
                rowqPaymentRow.ItemArray = columnValuesArray
                Me.Rows.Add(rowqPaymentRow)
                Return rowqPaymentRow
            End Function

        ''' <summary>
        ''' The base clone supplies the columns, and InitVars rebinds the fields to the clone's own
        ''' columns.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtqPayment = CType(MyBase.Clone, clsDtqPayment)
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Lets base operations that create a table of this type, such as Clone, get a
        ''' clsDtqPayment.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqPayment
        End Function

        ''' <summary>
        ''' Looks up the columns by name; a missing column leaves its field Nothing.
        ''' </summary>
        Friend Sub InitVars()

            Me.m_dcPaymentID = Me.Columns(clsDbqPayment.FieldNamePaymentID)
            Me.m_dcPaymentDescription = Me.Columns(clsDbqPayment.FieldNamePaymentDescription)
            Me.m_dcPaymentIsActive = Me.Columns(clsDbqPayment.FieldNamePaymentIsActive)

        End Sub

        ''' <summary>
        ''' All three columns reject DBNull, so a row can be added only after all three values are
        ''' set.
        ''' </summary>
        Private Sub InitClass()

            Me.m_dcPaymentID = New DataColumn(clsDbqPayment.FieldNamePaymentID, GetType(Int64), Nothing, System.Data.MappingType.Element)
            Me.m_dcPaymentID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcPaymentID)

            Me.m_dcPaymentDescription = New DataColumn(clsDbqPayment.FieldNamePaymentDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcPaymentDescription.AllowDBNull = False
            Me.Columns.Add(Me.m_dcPaymentDescription)

            Me.m_dcPaymentIsActive = New DataColumn(clsDbqPayment.FieldNamePaymentIsActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcPaymentIsActive.AllowDBNull = False
            Me.Columns.Add(Me.m_dcPaymentIsActive)

        End Sub

        ''' <summary>
        ''' The new row is detached and holds no values yet; set all three columns before calling
        ''' AddqPaymentRow.
        ''' </summary>
        Public Function NewqPaymentRow() As clsDrqPayment
            Return CType(Me.NewRow, clsDrqPayment)
        End Function

        ''' <summary>
        ''' Every row this table creates is a clsDrqPayment, which the casts throughout this class
        ''' rely on.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrqPayment(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(clsDrqPayment)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The event's hidden backing field is Nothing when no handler is attached, so the args
            ' object is built only when someone listens.
            If (Not Me.qPaymentRowChangedEvent Is Nothing) Then
                RaiseEvent qPaymentRowChanged(Me, New clsDtqPaymentRowChangeEventArgs(CType(e.Row, clsDrqPayment), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not Me.qPaymentRowChangingEvent Is Nothing) Then
                RaiseEvent qPaymentRowChanging(Me, New clsDtqPaymentRowChangeEventArgs(CType(e.Row, clsDrqPayment), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not Me.qPaymentRowDeletedEvent Is Nothing) Then
                RaiseEvent qPaymentRowDeleted(Me, New clsDtqPaymentRowChangeEventArgs(CType(e.Row, clsDrqPayment), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not Me.qPaymentRowDeletingEvent Is Nothing) Then
                RaiseEvent qPaymentRowDeleting(Me, New clsDtqPaymentRowChangeEventArgs(CType(e.Row, clsDrqPayment), e.Action))
            End If
        End Sub

        Public Sub RemoveqPaymentRow(ByVal row As clsDrqPayment)
            Me.Rows.Remove(row)
        End Sub

        Public Delegate Sub qPaymentRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqPaymentRowChangeEventArgs)

    End Class

#End Region


#Region "class clsDrqPayment"

    ''' <summary>
    ''' Typed row that exposes each column as a property through the owning table's cached column
    ''' fields.
    ''' </summary>
    Friend Class clsDrqPayment
        Inherits DataRow

        Private m_dtqPayment As clsDtqPayment

        ''' <summary>
        ''' The owning table is cached once; the cast fails unless the row belongs to a
        ''' clsDtqPayment.
        ''' </summary>
        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtqPayment = CType(Me.Table, clsDtqPayment)
        End Sub

        Public Property PaymentID() As Int64
            Get
                ' A direct cast with no DBNull check; reading a detached row whose value was never
                ' set throws here.
                Return CType(Me(Me.m_dtqPayment.PaymentIDColumn), Int64)
            End Get
            Set(ByVal value As Int64)
                Me(Me.m_dtqPayment.PaymentIDColumn) = value
            End Set
        End Property

        Public Property PaymentDescription() As String
            Get
                Return CType(Me(Me.m_dtqPayment.PaymentDescriptionColumn), String)
            End Get
            Set(ByVal value As String)
                Me(Me.m_dtqPayment.PaymentDescriptionColumn) = value
            End Set
        End Property

        Public Property PaymentIsActive() As Boolean
            Get
                Return CType(Me(Me.m_dtqPayment.PaymentIsActiveColumn), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me(Me.m_dtqPayment.PaymentIsActiveColumn) = value
            End Set
        End Property

    End Class

#End Region


#Region "class clsDtqPaymentRowChangeEventArgs"

    ''' <summary>
    ''' Carries the typed row and its DataRowAction to handlers of the qPayment row events.
    ''' </summary>
    Friend Class clsDtqPaymentRowChangeEventArgs
        Inherits EventArgs

        Private eventRow As clsDrqPayment
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As clsDrqPayment, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As clsDrqPayment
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

#End Region

End Class
