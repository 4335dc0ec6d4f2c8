Imports System.Runtime.Serialization

Partial Friend Class clsDbqQuoteSection

    ''' <summary>
    ''' Represents the strongly typed DataTable class.
    ''' </summary>
    Friend Class clsDtqQuoteSection
        Inherits TypedTableBase(Of clsDrqQuoteSection)

        ''' <summary>
        ''' These fields cache the columns so accessors avoid name lookups. After any schema rebuild
        ''' InitVars must rebind them.
        ''' </summary>
        Private m_dcQuoteSectionID As DataColumn
        Private m_dcQuoteID As DataColumn
        Private m_dcQuoteSectionDesc As DataColumn
        Private m_dcQuoteSectionSubTotal As DataColumn
        Private m_dcQuoteSectionCode As DataColumn
        Private m_dcHideQuoteItemPrice As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "qQuoteSection"
            ' BeginInit and EndInit bracket column creation so the table finishes initialising
            ' only after all columns exist.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        ''' <summary>
        ''' table.DataSet must not be Nothing, because each setting is compared with the owning
        ''' DataSet. Only settings that differ from the DataSet are copied. No columns are created
        ''' here, so the column fields stay Nothing until InitVars runs on a table that has them.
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

        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            ' The base constructor restores the columns, and InitVars rebinds the cached fields to
            ' them by name.
            Me.InitVars()
        End Sub

#Region "Column Propery Accessors"

        ''' <summary>
        '''Gets the column object representing the QuoteSectionID column of the qQuoteSection table.
        '''</summary>
        Public ReadOnly Property QuoteSectionIDColumn() As DataColumn
            Get
                Return Me.m_dcQuoteSectionID
            End Get
        End Property

        ''' <summary>
        '''Gets the column object representing the QuoteID column of the qQuoteSection table.
        '''</summary>
        Public ReadOnly Property QuoteIDColumn() As DataColumn
            Get
                Return Me.m_dcQuoteID
            End Get
        End Property

        ''' <summary>
        '''Gets the column object representing the QuoteSectionDesc column of the qQuoteSection table.
        '''</summary>
        Public ReadOnly Property QuoteSectionDescColumn() As DataColumn
            Get
                Return Me.m_dcQuoteSectionDesc
            End Get
        End Property

        ''' <summary>
        '''Gets the column object representing the QuoteSectionSubTotal column of the qQuoteSection table.
        '''</summary>
        Public ReadOnly Property QuoteSectionSubTotalColumn() As DataColumn
            Get
                Return Me.m_dcQuoteSectionSubTotal
            End Get
        End Property

        ''' <summary>
        '''Gets the column object representing the QuoteSectionCode column of the qQuoteSection table.
        '''</summary>
        Public ReadOnly Property QuoteSectionCodeColumn() As DataColumn
            Get
                Return Me.m_dcQuoteSectionCode
            End Get
        End Property

        ''' <summary>
        '''Gets the column object representing the HideQuoteItemPrice column of the qQuoteSection table.
        '''</summary>
        Public ReadOnly Property HideQuoteItemPriceColumn() As DataColumn
            Get
                Return Me.m_dcHideQuoteItemPrice
            End Get
        End Property

#End Region

        ''' <summary>
        '''Gets a value indicating the number of rows defined in the qQuoteSection table.
        '''</summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

#Region "Index Accessors"
        ''' <summary>
        '''Gets the Quote Section at the specified index of the qQuoteSection table.
        '''</summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrqQuoteSection
            Get
                Return Me.Rows(index)
            End Get
        End Property
#End Region

#Region "Row Changed Accessors"
        ''' <summary>
        '''The event raised when a row is changing in the qQuoteSection table.
        '''</summary>
        Public Event qQuoteSectionRowChanging As qQuoteSectionRowChangeEventHandler

        ''' <summary>
        '''The event raised when a row has been changed in the qQuoteSection table.
        '''</summary>
        Public Event qQuoteSectionRowChanged As qQuoteSectionRowChangeEventHandler

        ''' <summary>
        '''The event raised when a row is deleting in the qQuoteSection table.
        '''</summary>
        Public Event qQuoteSectionRowDeleting As qQuoteSectionRowChangeEventHandler

        ''' <summary>
        '''The event raised when a row has been deleted in the qQuoteSection table.
        '''</summary>
        Public Event qQuoteSectionRowDeleted As qQuoteSectionRowChangeEventHandler
#End Region

#Region "Add Row"
        ''' <summary>
        '''Adds a new row to the qQuoteSection table.
        '''</summary>
        Public Overloads Sub AddqQuoteSectionRow(ByVal row As clsDrqQuoteSection)
            Me.Rows.Add(row)
        End Sub

        ''' <summary>
        '''Adds a new row to the qQuoteSection table.
        '''</summary>
        Public Overloads Function AddqQuoteSectionRow(ByVal QuoteSectionID As Long, _
                                               ByVal QuoteID As Long, _
                                               ByVal QuoteSectionDesc As String, _
                                               ByVal QuoteSectionSubTotal As Decimal, _
                                               ByVal QuoteSectionCode As String, _
                                               ByVal HideQuoteItemPrice As Boolean) As clsDrqQuoteSection
            ' The cast depends on NewRowFromBuilder creating clsDrqQuoteSection rows.
            Dim drRow As clsDrqQuoteSection = Me.NewRow
            ' The order must match the column order in InitClass: ID, QuoteID, Desc, SubTotal,
            ' Code, Hide. This overload cannot set the nullable columns to null.
            Dim aryRowData() As Object = {QuoteSectionID, _
                                        QuoteID, _
                                        QuoteSectionDesc, _
                                        QuoteSectionSubTotal, _
                                        QuoteSectionCode, _
                                        HideQuoteItemPrice}
            drRow.ItemArray = aryRowData
            Me.Rows.Add(drRow)
            Return drRow
        End Function

#End Region

        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtqQuoteSection = MyBase.Clone
            ' Without this the cached column fields would not refer to the clone's own columns.
            cln.InitVars()
            Return cln
        End Function

        ''' <summary>
        ''' Used by the base Clone and Copy so they return this typed class.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqQuoteSection()
        End Function

        Friend Sub InitVars()
            ' Looks columns up by the same FieldName constants InitClass uses. If a name differs,
            ' the field is set to Nothing.
            Me.m_dcQuoteSectionID = Me.Columns(FieldNameQuoteSectionID)
            Me.m_dcQuoteID = Me.Columns(FieldNameQuoteID)
            Me.m_dcQuoteSectionDesc = Me.Columns(FieldNameQuoteSectionDesc)
            Me.m_dcQuoteSectionSubTotal = Me.Columns(FieldNameQuoteSectionSubTotal)
            Me.m_dcQuoteSectionCode = Me.Columns(FieldNameQuoteSectionCode)
            Me.m_dcHideQuoteItemPrice = Me.Columns(FieldNameHideQuoteItemPrice)
        End Sub

        Private Sub InitClass()
            Me.m_dcQuoteSectionID = New DataColumn(FieldNameQuoteSectionID, GetType(Long), Nothing, MappingType.Element)
            ' QuoteSectionID and HideQuoteItemPrice reject DBNull, so a row must have both set
            ' before it is added.
            Me.m_dcQuoteSectionID.AllowDBNull = False
            Me.Columns.Add(Me.m_dcQuoteSectionID)
            Me.m_dcQuoteID = New DataColumn(FieldNameQuoteID, GetType(Long), Nothing, MappingType.Element)
            Me.m_dcQuoteID.AllowDBNull = True
            Me.Columns.Add(Me.m_dcQuoteID)
            Me.m_dcQuoteSectionDesc = New DataColumn(FieldNameQuoteSectionDesc, GetType(String), Nothing, MappingType.Element)
            Me.m_dcQuoteSectionDesc.AllowDBNull = True
            Me.Columns.Add(Me.m_dcQuoteSectionDesc)
            Me.m_dcQuoteSectionSubTotal = New DataColumn(FieldNameQuoteSectionSubTotal, GetType(Decimal), Nothing, MappingType.Element)
            Me.m_dcQuoteSectionSubTotal.AllowDBNull = True
            Me.Columns.Add(Me.m_dcQuoteSectionSubTotal)
            Me.m_dcQuoteSectionCode = New DataColumn(FieldNameQuoteSectionCode, GetType(String), Nothing, MappingType.Element)
            Me.m_dcQuoteSectionCode.AllowDBNull = True
            Me.Columns.Add(Me.m_dcQuoteSectionCode)
            Me.m_dcHideQuoteItemPrice = New DataColumn(FieldNameHideQuoteItemPrice, GetType(Boolean), Nothing, MappingType.Element)
            Me.m_dcHideQuoteItemPrice.AllowDBNull = False
            Me.Columns.Add(Me.m_dcHideQuoteItemPrice)
        End Sub

        Public Function NewqQuoteSectionRow() As clsDrqQuoteSection
            Return CType(Me.NewRow, clsDrqQuoteSection)
        End Function

        ''' <summary>
        ''' Makes NewRow and row loading produce clsDrqQuoteSection, which the casts in this class
        ''' and the event handlers depend on.
        ''' </summary>
        Protected Overloads Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New clsDrqQuoteSection(builder)
        End Function

        ''' <summary>
        ''' Lets Select and similar calls build arrays of clsDrqQuoteSection.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrqQuoteSection)
        End Function

#Region "Raise Events"
        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            ' The hidden event field is checked so that event args are allocated only when a
            ' handler is attached. The base handler always runs first.
            If (Not (Me.qQuoteSectionRowChangedEvent) Is Nothing) Then
                RaiseEvent qQuoteSectionRowChanged(Me, New clsDtqQuoteSectionRowChangeEventArgs(CType(e.Row, clsDrqQuoteSection), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.qQuoteSectionRowChangingEvent) Is Nothing) Then
                RaiseEvent qQuoteSectionRowChanging(Me, New clsDtqQuoteSectionRowChangeEventArgs(CType(e.Row, clsDrqQuoteSection), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.qQuoteSectionRowDeletedEvent) Is Nothing) Then
                RaiseEvent qQuoteSectionRowDeleted(Me, New clsDtqQuoteSectionRowChangeEventArgs(CType(e.Row, clsDrqQuoteSection), e.Action))
            End If
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.qQuoteSectionRowDeletingEvent) Is Nothing) Then
                RaiseEvent qQuoteSectionRowDeleting(Me, New clsDtqQuoteSectionRowChangeEventArgs(CType(e.Row, clsDrqQuoteSection), e.Action))
            End If
        End Sub
#End Region

#Region "Delete Row"
        ''' <summary>
        '''Removes a Quote Section from the qQuoteSection table.
        '''</summary>
        Public Sub RemoveqQuoteSectionRow(ByVal row As clsDrqQuoteSection)
            Me.Rows.Remove(row)
        End Sub
#End Region

        ''' <summary>
        '''Represents the method that handles the row change and delete events.
        '''</summary>
        Public Delegate Sub qQuoteSectionRowChangeEventHandler(ByVal sender As Object, ByVal e As clsDtqQuoteSectionRowChangeEventArgs)

    End Class

End Class
