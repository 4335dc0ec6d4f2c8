' The members of the typed DataSet dsQuoteItemsReport that its other pieces lack: the DataSet itself with its tables dtHeader, dtQuote and dtItem,
' the rest of dtQuoteDataTable and dtItemDataTable, their rows, and the table dtHeader that frmReportViewer and clsGeneralMethods fill.
Partial Public Class dsQuoteItemsReport

    Private tabledtHeader As dtHeaderDataTable
    Private tabledtQuote As dtQuoteDataTable
    Private tabledtItem As dtItemDataTable

    Public Sub New()
        MyBase.New()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property dtHeader() As dtHeaderDataTable
        Get
            Return Me.tabledtHeader
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property dtQuote() As dtQuoteDataTable
        Get
            Return Me.tabledtQuote
        End Get
    End Property

    <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property dtItem() As dtItemDataTable
        Get
            Return Me.tabledtItem
        End Get
    End Property

    Protected Overrides Sub InitializeDerivedDataSet()
        Me.BeginInit()
        Me.InitClass()
        Me.EndInit()
    End Sub

    Public Overrides Function Clone() As DataSet
        Dim cln As dsQuoteItemsReport = CType(MyBase.Clone, dsQuoteItemsReport)
        cln.InitVars()
        Return cln
    End Function

    Friend Sub InitVars()
        Me.tabledtHeader = CType(MyBase.Tables("dtHeader"), dtHeaderDataTable)
        If (Not (Me.tabledtHeader) Is Nothing) Then Me.tabledtHeader.InitVars()
        Me.tabledtQuote = CType(MyBase.Tables("dtQuote"), dtQuoteDataTable)
        If (Not (Me.tabledtQuote) Is Nothing) Then Me.tabledtQuote.InitVars()
        Me.tabledtItem = CType(MyBase.Tables("dtItem"), dtItemDataTable)
        If (Not (Me.tabledtItem) Is Nothing) Then Me.tabledtItem.InitVars()
    End Sub

    Private Sub InitClass()
        Me.DataSetName = "dsQuoteItemsReport"
        Me.Prefix = ""
        Me.Namespace = "http://tempuri.org/dsQuoteItemsReport.xsd"
        Me.EnforceConstraints = True
        Me.SchemaSerializationMode = SchemaSerializationMode.IncludeSchema
        Me.tabledtHeader = New dtHeaderDataTable()
        MyBase.Tables.Add(Me.tabledtHeader)
        Me.tabledtQuote = New dtQuoteDataTable()
        MyBase.Tables.Add(Me.tabledtQuote)
        Me.tabledtItem = New dtItemDataTable()
        MyBase.Tables.Add(Me.tabledtItem)
    End Sub

    Public Delegate Sub dtQuoteRowChangeEventHandler(ByVal sender As Object, ByVal e As dtQuoteRowChangeEvent)
    Public Delegate Sub dtItemRowChangeEventHandler(ByVal sender As Object, ByVal e As dtItemRowChangeEvent)

    '''<summary>
    '''The report header: one row with the company logo, the GST rate and the reporting period.
    '''</summary>
    Partial Public Class dtHeaderDataTable
        Inherits TypedTableBase(Of dtHeaderRow)

        Private columnReportHeaderID As DataColumn
        Private columnCompanyLogo As DataColumn
        Private columnGSTRate As DataColumn
        Private columnPeriodFrom As DataColumn
        Private columnPeriodTo As DataColumn

        Public Sub New()
            MyBase.New()
            Me.TableName = "dtHeader"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Public Overrides Function Clone() As DataTable
            Dim cln As dtHeaderDataTable = CType(MyBase.Clone, dtHeaderDataTable)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New dtHeaderDataTable()
        End Function

        Friend Sub InitVars()
            Me.columnReportHeaderID = MyBase.Columns("ReportHeaderID")
            Me.columnCompanyLogo = MyBase.Columns("CompanyLogo")
            Me.columnGSTRate = MyBase.Columns("GSTRate")
            Me.columnPeriodFrom = MyBase.Columns("PeriodFrom")
            Me.columnPeriodTo = MyBase.Columns("PeriodTo")
        End Sub

        Private Sub InitClass()
            Me.columnReportHeaderID = New DataColumn("ReportHeaderID", GetType(String), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnReportHeaderID)
            Me.columnCompanyLogo = New DataColumn("CompanyLogo", GetType(Byte()), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnCompanyLogo)
            Me.columnGSTRate = New DataColumn("GSTRate", GetType(Double), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnGSTRate)
            Me.columnPeriodFrom = New DataColumn("PeriodFrom", GetType(Date), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnPeriodFrom)
            Me.columnPeriodTo = New DataColumn("PeriodTo", GetType(Date), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnPeriodTo)
        End Sub

        Public Function NewdtHeaderRow() As dtHeaderRow
            Return CType(Me.NewRow, dtHeaderRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New dtHeaderRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(dtHeaderRow)
        End Function

    End Class

    Partial Public Class dtQuoteDataTable

        Private columnQuoteID As DataColumn
        Private columnQuoteNo As DataColumn
        Private columnQuoteDescription As DataColumn
        Private columnQuoteDateTime As DataColumn
        Private columnQuoteColourLetterHead As DataColumn
        Private columnQuotePrintTermsConditions As DataColumn
        Private columnQuoteIsVerbal As DataColumn
        Private columnQuoteTotal As DataColumn
        Private columnQuoteGST As DataColumn
        Private columnQuoteFreight As DataColumn
        Private columnQuoteProfIndemnity As DataColumn
        Private columnQuoteCurrencyVariation As DataColumn
        Private columnQuoteLostTo As DataColumn
        Private columnQuoteEstConversionDate As DataColumn
        Private columnQuoteEstSuccessRate As DataColumn
        Private columnQuoteActConversionDate As DataColumn
        Private columnClientCompanyID As DataColumn
        Private columnClientCompanyCode As DataColumn
        Private columnClientCompanyName As DataColumn
        Private columnClientCompanyABN As DataColumn
        Private columnClientCompanyDate As DataColumn
        Private columnClientCompanyNote As DataColumn
        Private columnClientCompanyWebsite As DataColumn
        Private columnClientCompanyTypeID As DataColumn
        Private columnClientCompanyTypeName As DataColumn
        Private columnClientContactID As DataColumn
        Private columnClientContactCode As DataColumn
        Private columnClientContactPosition As DataColumn
        Private columnClientContactFirstName As DataColumn
        Private columnClientContactLastName As DataColumn
        Private columnClientContactInitials As DataColumn
        Private columnClientContactPhone1 As DataColumn
        Private columnClientContactPhone2 As DataColumn
        Private columnClientContactMobile As DataColumn
        Private columnClientContactFax As DataColumn
        Private columnClientContactEmail As DataColumn
        Private columnClientContactNote As DataColumn
        Private columnClientContactPicture As DataColumn
        Private columnEmployeeContactID As DataColumn
        Private columnEmployeeContactCode As DataColumn
        Private columnEmployeeContactPosition As DataColumn
        Private columnEmployeeContactFirstName As DataColumn
        Private columnEmployeeContactLastName As DataColumn
        Private columnEmployeeContactInitials As DataColumn
        Private columnEmployeeContactPhone1 As DataColumn
        Private columnEmployeeContactPhone2 As DataColumn
        Private columnEmployeeContactMobile As DataColumn
        Private columnEmployeeContactFax As DataColumn
        Private columnEmployeeContactEmail As DataColumn
        Private columnEmployeeContactNote As DataColumn
        Private columnEmployeeContactPicture As DataColumn
        Private columnStageID As DataColumn
        Private columnStageDescription As DataColumn
        Private columnReferralID As DataColumn
        Private columnReferralDescription As DataColumn
        Private columnPaymentID As DataColumn
        Private columnPaymentDescription As DataColumn
        Private columnTradingNameID As DataColumn
        Private columnTradingNameCode As DataColumn
        Private columnTradingNameDescription As DataColumn
        Private columnReportHeaderID As DataColumn

        Public Event dtQuoteRowChanging As dtQuoteRowChangeEventHandler
        Public Event dtQuoteRowChanged As dtQuoteRowChangeEventHandler
        Public Event dtQuoteRowDeleting As dtQuoteRowChangeEventHandler
        Public Event dtQuoteRowDeleted As dtQuoteRowChangeEventHandler

        Public Sub New()
            MyBase.New()
            Me.TableName = "dtQuote"
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()
        End Sub

        Public ReadOnly Property ClientCompanyNameColumn() As DataColumn
            Get
                Return Me.columnClientCompanyName
            End Get
        End Property

        Public ReadOnly Property ClientCompanyABNColumn() As DataColumn
            Get
                Return Me.columnClientCompanyABN
            End Get
        End Property

        Public ReadOnly Property ClientCompanyDateColumn() As DataColumn
            Get
                Return Me.columnClientCompanyDate
            End Get
        End Property

        Public ReadOnly Property ClientCompanyNoteColumn() As DataColumn
            Get
                Return Me.columnClientCompanyNote
            End Get
        End Property

        Public ReadOnly Property ClientCompanyWebsiteColumn() As DataColumn
            Get
                Return Me.columnClientCompanyWebsite
            End Get
        End Property

        Public ReadOnly Property ClientCompanyTypeIDColumn() As DataColumn
            Get
                Return Me.columnClientCompanyTypeID
            End Get
        End Property

        Public ReadOnly Property ClientCompanyTypeNameColumn() As DataColumn
            Get
                Return Me.columnClientCompanyTypeName
            End Get
        End Property

        Public ReadOnly Property ClientContactIDColumn() As DataColumn
            Get
                Return Me.columnClientContactID
            End Get
        End Property

        Public ReadOnly Property ClientContactCodeColumn() As DataColumn
            Get
                Return Me.columnClientContactCode
            End Get
        End Property

        Public ReadOnly Property ClientContactPositionColumn() As DataColumn
            Get
                Return Me.columnClientContactPosition
            End Get
        End Property

        Public ReadOnly Property ClientContactFirstNameColumn() As DataColumn
            Get
                Return Me.columnClientContactFirstName
            End Get
        End Property

        Public ReadOnly Property ClientContactLastNameColumn() As DataColumn
            Get
                Return Me.columnClientContactLastName
            End Get
        End Property

        Public ReadOnly Property ClientContactInitialsColumn() As DataColumn
            Get
                Return Me.columnClientContactInitials
            End Get
        End Property

        Public ReadOnly Property ClientContactPhone1Column() As DataColumn
            Get
                Return Me.columnClientContactPhone1
            End Get
        End Property

        Public ReadOnly Property ClientContactPhone2Column() As DataColumn
            Get
                Return Me.columnClientContactPhone2
            End Get
        End Property

        Public ReadOnly Property ClientContactMobileColumn() As DataColumn
            Get
                Return Me.columnClientContactMobile
            End Get
        End Property

        Public ReadOnly Property ClientContactFaxColumn() As DataColumn
            Get
                Return Me.columnClientContactFax
            End Get
        End Property

        Public ReadOnly Property ClientContactEmailColumn() As DataColumn
            Get
                Return Me.columnClientContactEmail
            End Get
        End Property

        Public ReadOnly Property ClientContactNoteColumn() As DataColumn
            Get
                Return Me.columnClientContactNote
            End Get
        End Property

        Public ReadOnly Property ClientContactPictureColumn() As DataColumn
            Get
                Return Me.columnClientContactPicture
            End Get
        End Property

        Public ReadOnly Property EmployeeContactIDColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactID
            End Get
        End Property

        Public ReadOnly Property EmployeeContactCodeColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactCode
            End Get
        End Property

        Public ReadOnly Property EmployeeContactPositionColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactPosition
            End Get
        End Property

        Public ReadOnly Property EmployeeContactFirstNameColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactFirstName
            End Get
        End Property

        Public ReadOnly Property EmployeeContactLastNameColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactLastName
            End Get
        End Property

        Public ReadOnly Property EmployeeContactInitialsColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactInitials
            End Get
        End Property

        Public ReadOnly Property EmployeeContactPhone1Column() As DataColumn
            Get
                Return Me.columnEmployeeContactPhone1
            End Get
        End Property

        Public ReadOnly Property EmployeeContactPhone2Column() As DataColumn
            Get
                Return Me.columnEmployeeContactPhone2
            End Get
        End Property

        Public ReadOnly Property EmployeeContactMobileColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactMobile
            End Get
        End Property

        Public ReadOnly Property EmployeeContactFaxColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactFax
            End Get
        End Property

        Public ReadOnly Property EmployeeContactEmailColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactEmail
            End Get
        End Property

        Public ReadOnly Property EmployeeContactNoteColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactNote
            End Get
        End Property

        Public ReadOnly Property EmployeeContactPictureColumn() As DataColumn
            Get
                Return Me.columnEmployeeContactPicture
            End Get
        End Property

        Public ReadOnly Property StageIDColumn() As DataColumn
            Get
                Return Me.columnStageID
            End Get
        End Property

        Public ReadOnly Property StageDescriptionColumn() As DataColumn
            Get
                Return Me.columnStageDescription
            End Get
        End Property

        Public ReadOnly Property ReferralIDColumn() As DataColumn
            Get
                Return Me.columnReferralID
            End Get
        End Property

        Public ReadOnly Property ReferralDescriptionColumn() As DataColumn
            Get
                Return Me.columnReferralDescription
            End Get
        End Property

        Public ReadOnly Property PaymentIDColumn() As DataColumn
            Get
                Return Me.columnPaymentID
            End Get
        End Property

        <System.ComponentModel.Browsable(False)> _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        Public Default ReadOnly Property Item(ByVal index As Integer) As dtQuoteRow
            Get
                Return CType(Me.Rows(index), dtQuoteRow)
            End Get
        End Property

        Public Overrides Function Clone() As DataTable
            Dim cln As dtQuoteDataTable = CType(MyBase.Clone, dtQuoteDataTable)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New dtQuoteDataTable()
        End Function

        Friend Sub InitVars()
            Me.columnQuoteID = MyBase.Columns("QuoteID")
            Me.columnQuoteNo = MyBase.Columns("QuoteNo")
            Me.columnQuoteDescription = MyBase.Columns("QuoteDescription")
            Me.columnQuoteDateTime = MyBase.Columns("QuoteDateTime")
            Me.columnQuoteColourLetterHead = MyBase.Columns("QuoteColourLetterHead")
            Me.columnQuotePrintTermsConditions = MyBase.Columns("QuotePrintTermsConditions")
            Me.columnQuoteIsVerbal = MyBase.Columns("QuoteIsVerbal")
            Me.columnQuoteTotal = MyBase.Columns("QuoteTotal")
            Me.columnQuoteGST = MyBase.Columns("QuoteGST")
            Me.columnQuoteFreight = MyBase.Columns("QuoteFreight")
            Me.columnQuoteProfIndemnity = MyBase.Columns("QuoteProfIndemnity")
            Me.columnQuoteCurrencyVariation = MyBase.Columns("QuoteCurrencyVariation")
            Me.columnQuoteLostTo = MyBase.Columns("QuoteLostTo")
            Me.columnQuoteEstConversionDate = MyBase.Columns("QuoteEstConversionDate")
            Me.columnQuoteEstSuccessRate = MyBase.Columns("QuoteEstSuccessRate")
            Me.columnQuoteActConversionDate = MyBase.Columns("QuoteActConversionDate")
            Me.columnClientCompanyID = MyBase.Columns("ClientCompanyID")
            Me.columnClientCompanyCode = MyBase.Columns("ClientCompanyCode")
            Me.columnClientCompanyName = MyBase.Columns("ClientCompanyName")
            Me.columnClientCompanyABN = MyBase.Columns("ClientCompanyABN")
            Me.columnClientCompanyDate = MyBase.Columns("ClientCompanyDate")
            Me.columnClientCompanyNote = MyBase.Columns("ClientCompanyNote")
            Me.columnClientCompanyWebsite = MyBase.Columns("ClientCompanyWebsite")
            Me.columnClientCompanyTypeID = MyBase.Columns("ClientCompanyTypeID")
            Me.columnClientCompanyTypeName = MyBase.Columns("ClientCompanyTypeName")
            Me.columnClientContactID = MyBase.Columns("ClientContactID")
            Me.columnClientContactCode = MyBase.Columns("ClientContactCode")
            Me.columnClientContactPosition = MyBase.Columns("ClientContactPosition")
            Me.columnClientContactFirstName = MyBase.Columns("ClientContactFirstName")
            Me.columnClientContactLastName = MyBase.Columns("ClientContactLastName")
            Me.columnClientContactInitials = MyBase.Columns("ClientContactInitials")
            Me.columnClientContactPhone1 = MyBase.Columns("ClientContactPhone1")
            Me.columnClientContactPhone2 = MyBase.Columns("ClientContactPhone2")
            Me.columnClientContactMobile = MyBase.Columns("ClientContactMobile")
            Me.columnClientContactFax = MyBase.Columns("ClientContactFax")
            Me.columnClientContactEmail = MyBase.Columns("ClientContactEmail")
            Me.columnClientContactNote = MyBase.Columns("ClientContactNote")
            Me.columnClientContactPicture = MyBase.Columns("ClientContactPicture")
            Me.columnEmployeeContactID = MyBase.Columns("EmployeeContactID")
            Me.columnEmployeeContactCode = MyBase.Columns("EmployeeContactCode")
            Me.columnEmployeeContactPosition = MyBase.Columns("EmployeeContactPosition")
            Me.columnEmployeeContactFirstName = MyBase.Columns("EmployeeContactFirstName")
            Me.columnEmployeeContactLastName = MyBase.Columns("EmployeeContactLastName")
            Me.columnEmployeeContactInitials = MyBase.Columns("EmployeeContactInitials")
            Me.columnEmployeeContactPhone1 = MyBase.Columns("EmployeeContactPhone1")
            Me.columnEmployeeContactPhone2 = MyBase.Columns("EmployeeContactPhone2")
            Me.columnEmployeeContactMobile = MyBase.Columns("EmployeeContactMobile")
            Me.columnEmployeeContactFax = MyBase.Columns("EmployeeContactFax")
            Me.columnEmployeeContactEmail = MyBase.Columns("EmployeeContactEmail")
            Me.columnEmployeeContactNote = MyBase.Columns("EmployeeContactNote")
            Me.columnEmployeeContactPicture = MyBase.Columns("EmployeeContactPicture")
            Me.columnStageID = MyBase.Columns("StageID")
            Me.columnStageDescription = MyBase.Columns("StageDescription")
            Me.columnReferralID = MyBase.Columns("ReferralID")
            Me.columnReferralDescription = MyBase.Columns("ReferralDescription")
            Me.columnPaymentID = MyBase.Columns("PaymentID")
            Me.columnPaymentDescription = MyBase.Columns("PaymentDescription")
            Me.columnTradingNameID = MyBase.Columns("TradingNameID")
            Me.columnTradingNameCode = MyBase.Columns("TradingNameCode")
            Me.columnTradingNameDescription = MyBase.Columns("TradingNameDescription")
            Me.columnReportHeaderID = MyBase.Columns("ReportHeaderID")
        End Sub

    End Class

    Partial Public Class dtItemDataTable

        Public Overrides Function Clone() As DataTable
            Dim cln As dtItemDataTable = CType(MyBase.Clone, dtItemDataTable)
            cln.InitVars()
            Return cln
        End Function

        Protected Overrides Function CreateInstance() As DataTable
            Return New dtItemDataTable()
        End Function

        Friend Sub InitVars()
            Me.columnQuoteItemID = MyBase.Columns("QuoteItemID")
            Me.columnQuoteItemDescription = MyBase.Columns("QuoteItemDescription")
            Me.columnQuoteItemPrice = MyBase.Columns("QuoteItemPrice")
            Me.columnQuoteItemQty = MyBase.Columns("QuoteItemQty")
            Me.columnNotes = MyBase.Columns("Notes")
            Me.columnQuoteItemTotal = MyBase.Columns("QuoteItemTotal")
            Me.columnItemID = MyBase.Columns("ItemID")
            Me.columnItemCode = MyBase.Columns("ItemCode")
            Me.columnItemIsTaxable = MyBase.Columns("ItemIsTaxable")
            Me.columnWarrantyID = MyBase.Columns("WarrantyID")
            Me.columnWarrantyDescription = MyBase.Columns("WarrantyDescription")
            Me.columnLeadTimeID = MyBase.Columns("LeadTimeID")
            Me.columnLeadTimeDescription = MyBase.Columns("LeadTimeDescription")
            Me.columnQuoteSectionID = MyBase.Columns("QuoteSectionID")
            Me.columnQuoteSectionDesc = MyBase.Columns("QuoteSectionDesc")
            Me.columnQuoteSectionSubTotal = MyBase.Columns("QuoteSectionSubTotal")
            Me.columnQuoteSectionCode = MyBase.Columns("QuoteSectionCode")
            Me.columnQuoteID = MyBase.Columns("QuoteID")
            Me.columnHideQuoteItemPrice = MyBase.Columns("HideQuoteItemPrice")
        End Sub

        Private Sub InitClass()
            Me.columnQuoteItemID = New DataColumn("QuoteItemID", GetType(Long), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteItemID)
            Me.columnQuoteItemDescription = New DataColumn("QuoteItemDescription", GetType(String), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteItemDescription)
            Me.columnQuoteItemPrice = New DataColumn("QuoteItemPrice", GetType(Decimal), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteItemPrice)
            Me.columnQuoteItemQty = New DataColumn("QuoteItemQty", GetType(Integer), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteItemQty)
            Me.columnNotes = New DataColumn("Notes", GetType(String), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnNotes)
            Me.columnQuoteItemTotal = New DataColumn("QuoteItemTotal", GetType(Decimal), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteItemTotal)
            Me.columnItemID = New DataColumn("ItemID", GetType(Long), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnItemID)
            Me.columnItemCode = New DataColumn("ItemCode", GetType(String), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnItemCode)
            Me.columnItemIsTaxable = New DataColumn("ItemIsTaxable", GetType(Boolean), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnItemIsTaxable)
            Me.columnWarrantyID = New DataColumn("WarrantyID", GetType(Long), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnWarrantyID)
            Me.columnWarrantyDescription = New DataColumn("WarrantyDescription", GetType(String), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnWarrantyDescription)
            Me.columnLeadTimeID = New DataColumn("LeadTimeID", GetType(Long), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnLeadTimeID)
            Me.columnLeadTimeDescription = New DataColumn("LeadTimeDescription", GetType(String), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnLeadTimeDescription)
            Me.columnQuoteSectionID = New DataColumn("QuoteSectionID", GetType(Long), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteSectionID)
            Me.columnQuoteSectionDesc = New DataColumn("QuoteSectionDesc", GetType(String), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteSectionDesc)
            Me.columnQuoteSectionSubTotal = New DataColumn("QuoteSectionSubTotal", GetType(Decimal), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteSectionSubTotal)
            Me.columnQuoteSectionCode = New DataColumn("QuoteSectionCode", GetType(String), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteSectionCode)
            Me.columnQuoteID = New DataColumn("QuoteID", GetType(Long), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnQuoteID)
            Me.columnHideQuoteItemPrice = New DataColumn("HideQuoteItemPrice", GetType(Boolean), Nothing, MappingType.Element)
            MyBase.Columns.Add(Me.columnHideQuoteItemPrice)
        End Sub

        Public Function NewdtItemRow() As dtItemRow
            Return CType(Me.NewRow, dtItemRow)
        End Function

        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New dtItemRow(builder)
        End Function

        Protected Overrides Function GetRowType() As System.Type
            Return GetType(dtItemRow)
        End Function

        Protected Overrides Sub OnRowChanged(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent dtItemRowChanged(Me, New dtItemRowChangeEvent(CType(e.Row, dtItemRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowChanging(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent dtItemRowChanging(Me, New dtItemRowChangeEvent(CType(e.Row, dtItemRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleted(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent dtItemRowDeleted(Me, New dtItemRowChangeEvent(CType(e.Row, dtItemRow), e.Action))
        End Sub

        Protected Overrides Sub OnRowDeleting(ByVal e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent dtItemRowDeleting(Me, New dtItemRowChangeEvent(CType(e.Row, dtItemRow), e.Action))
        End Sub

    End Class

    Public Class dtHeaderRow
        Inherits DataRow

        Private tabledtHeader As dtHeaderDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tabledtHeader = CType(Me.Table, dtHeaderDataTable)
        End Sub

    End Class

    Partial Public Class dtQuoteRow

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tabledtQuote = CType(Me.Table, dtQuoteDataTable)
        End Sub

    End Class

    Public Class dtItemRow
        Inherits DataRow

        Private tabledtItem As dtItemDataTable

        Friend Sub New(ByVal rb As DataRowBuilder)
            MyBase.New(rb)
            Me.tabledtItem = CType(Me.Table, dtItemDataTable)
        End Sub

    End Class

    Public Class dtQuoteRowChangeEvent
        Inherits EventArgs

        Private eventRow As dtQuoteRow
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As dtQuoteRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As dtQuoteRow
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

    Public Class dtItemRowChangeEvent
        Inherits EventArgs

        Private eventRow As dtItemRow
        Private eventAction As DataRowAction

        Public Sub New(ByVal row As dtItemRow, ByVal action As DataRowAction)
            MyBase.New()
            Me.eventRow = row
            Me.eventAction = action
        End Sub

        Public ReadOnly Property Row() As dtItemRow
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
