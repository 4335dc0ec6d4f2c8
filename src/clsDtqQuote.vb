' Defines the typed DataTable for qQuote rows, nested in clsDbqQuote and typed over clsDrqQuote.
' Each column is held in a private DataColumn field and exposed through a read-only Column
' property, so callers can reach a column without its string name. An instance comes from one of
' three constructors. The parameterless one names the table and initialises it between BeginInit
' and EndInit, the DataTable one copies settings from an existing table, and the serialisation one
' restores state. LookupDataTableFromTable filters a table of this type with Select and copies
' each match by ImportRow into a fresh parameterless instance.
Imports System.Runtime.Serialization

Partial Friend Class clsDbqQuote

    Partial Friend Class clsDtqQuote
        Inherits TypedTableBase(Of clsDrqQuote)

#Region "Class members"


        ''' <summary>
        ''' There is one column field for each qQuote field that has a Param builder in this class,
        ''' from QuoteID through RevisionIsActive. The joined display columns that GetQuoteByQuoteID
        ''' selects, such as qQuoteCustomerCompanyCompanyName, have no field here.
        ''' </summary>
        Private m_dcQuoteID As DataColumn
        Private m_dcQuoteNo As DataColumn
        Private m_dcQuoteDescription As DataColumn
        Private m_dcQuoteDateTime As DataColumn
        Private m_dcQuoteColourLetterHead As DataColumn
        Private m_dcQuotePrintTermsConditions As DataColumn
        Private m_dcQuoteIsVerbal As DataColumn
        Private m_dcQuoteGST As DataColumn
        Private m_dcQuoteFreight As DataColumn
        Private m_dcQuoteProfIndemnity As DataColumn
        Private m_dcQuoteCurrencyVariation As DataColumn
        Private m_dcQuoteLostTo As DataColumn
        Private m_dcqQuoteCustomerCompanyCompanyID As DataColumn
        Private m_dcqCustomerContactContactID As DataColumn
        Private m_dcqEmployeeContactContactID As DataColumn
        Private m_dcQuoteIsActive As DataColumn
        Private m_dcStageID As DataColumn
        Private m_dcReferralID As DataColumn
        Private m_dcPaymentID As DataColumn
        Private m_dcTradingNameID As DataColumn
        Private m_dcQuoteEstConversionDate As DataColumn
        Private m_dcQuoteEstSuccessRate As DataColumn
        Private m_dcQuoteActConversionDate As DataColumn
        Private m_dcQuoteHeader As DataColumn
        Private m_dcParentID As DataColumn
        Private m_dcRevisionNo As DataColumn
        Private m_dcRevisionIsActive As DataColumn

#Region "Event class members"

        ''' <summary>
        ''' These row-change events are typed with qQuoteRowChangeEventHandler, one for each of the
        ''' changing, changed, deleting and deleted stages.
        ''' </summary>
        Public Event qQuoteRowChanging As qQuoteRowChangeEventHandler
        Public Event qQuoteRowChanged As qQuoteRowChangeEventHandler
        Public Event qQuoteRowDeleting As qQuoteRowChangeEventHandler
        Public Event qQuoteRowDeleted As qQuoteRowChangeEventHandler

#End Region

#End Region

#Region "Class initialization"

        ''' <summary>
        ''' Create a new DataTable instance 
        ''' </summary>
        Public Sub New()

            MyBase.New()
            ' The name is fixed to qQuote, the same table name the query methods of this class
            ' pass to Fill.
            Me.TableName = "qQuote"
            ' BeginInit and EndInit bracket InitClass so the column setup is treated as one
            ' initialisation. EndInit is reached only if InitClass returns without throwing.
            Me.BeginInit()
            Me.InitClass()
            Me.EndInit()

        End Sub

        ''' <summary>
        ''' Construct a typed DataTable with a given DataTable definition.
        ''' </summary>
        Friend Sub New(ByVal table As DataTable)

            ' Unlike the other two constructors, this one calls neither InitClass nor InitVars. It
            ' copies only the table name and the settings below.
            MyBase.New()
            Me.TableName = table.TableName
            ' table.DataSet is dereferenced, so the source table must belong to a DataSet.
            ' CaseSensitive, Locale and Namespace are set only where the source differs from its
            ' DataSet. Setting one of these explicitly stops a DataTable from following its
            ' DataSet's value, so copying an inherited value would pin it.
            If (table.CaseSensitive <> table.DataSet.CaseSensitive) Then
                Me.CaseSensitive = table.CaseSensitive
            End If
            ' Locales are compared by culture name through ToString. For example, en-AU against
            ' en-AU counts as equal even when the CultureInfo objects are distinct.
            If (table.Locale.ToString <> table.DataSet.Locale.ToString) Then
                Me.Locale = table.Locale
            End If
            If (table.Namespace <> table.DataSet.Namespace) Then
                Me.Namespace = table.Namespace
            End If
            ' Prefix and MinimumCapacity are compared against nothing and are copied
            ' unconditionally.
            Me.Prefix = table.Prefix
            Me.MinimumCapacity = table.MinimumCapacity

        End Sub

        ''' <summary>
        ''' This constructor is used when deserialising. The base restores the table from info and
        ''' InitVars runs afterwards. InitClass, which the parameterless constructor uses, is not
        ''' called here.
        ''' </summary>
        Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

            MyBase.New(info, context)
            Me.InitVars()

        End Sub


#End Region

#Region "Class property accessors"

        ''' <summary>
        ''' Each Column property returns its field as is, with no null check, so it gives Nothing
        ''' until the field has been assigned.
        ''' </summary>
        Public ReadOnly Property QuoteIDColumn() As DataColumn
            Get
                Return Me.m_dcQuoteID
            End Get
        End Property

        Public ReadOnly Property QuoteNoColumn() As DataColumn
            Get
                Return Me.m_dcQuoteNo
            End Get
        End Property

        Public ReadOnly Property QuoteDescriptionColumn() As DataColumn
            Get
                Return Me.m_dcQuoteDescription
            End Get
        End Property

        Public ReadOnly Property QuoteDateTimeColumn() As DataColumn
            Get
                Return Me.m_dcQuoteDateTime
            End Get
        End Property

        Public ReadOnly Property QuoteColourLetterHeadColumn() As DataColumn
            Get
                Return Me.m_dcQuoteColourLetterHead
            End Get
        End Property

        Public ReadOnly Property QuotePrintTermsConditionsColumn() As DataColumn
            Get
                Return Me.m_dcQuotePrintTermsConditions
            End Get
        End Property

        Public ReadOnly Property QuoteIsVerbalColumn() As DataColumn
            Get
                Return Me.m_dcQuoteIsVerbal
            End Get
        End Property

        Public ReadOnly Property QuoteGSTColumn() As DataColumn
            Get
                Return Me.m_dcQuoteGST
            End Get
        End Property

        Public ReadOnly Property QuoteFreightColumn() As DataColumn
            Get
                Return Me.m_dcQuoteFreight
            End Get
        End Property

        Public ReadOnly Property QuoteProfIndemnityColumn() As DataColumn
            Get
                Return Me.m_dcQuoteProfIndemnity
            End Get
        End Property

        Public ReadOnly Property QuoteCurrencyVariationColumn() As DataColumn
            Get
                Return Me.m_dcQuoteCurrencyVariation
            End Get
        End Property

        Public ReadOnly Property QuoteLostToColumn() As DataColumn
            Get
                Return Me.m_dcQuoteLostTo
            End Get
        End Property

        Public ReadOnly Property qQuoteCustomerCompanyCompanyIDColumn() As DataColumn
            Get
                Return Me.m_dcqQuoteCustomerCompanyCompanyID
            End Get
        End Property

        Public ReadOnly Property qCustomerContactContactIDColumn() As DataColumn
            Get
                Return Me.m_dcqCustomerContactContactID
            End Get
        End Property

        Public ReadOnly Property qEmployeeContactContactIDColumn() As DataColumn
            Get
                Return Me.m_dcqEmployeeContactContactID
            End Get
        End Property

        Public ReadOnly Property QuoteIsActiveColumn() As DataColumn
            Get
                Return Me.m_dcQuoteIsActive
            End Get
        End Property

        Public ReadOnly Property StageIDColumn() As DataColumn
            Get
                Return Me.m_dcStageID
            End Get
        End Property

        Public ReadOnly Property ReferralIDColumn() As DataColumn
            Get
                Return Me.m_dcReferralID
            End Get
        End Property

        Public ReadOnly Property PaymentIDColumn() As DataColumn
            Get
                Return Me.m_dcPaymentID
            End Get
        End Property

        Public ReadOnly Property TradingNameIDColumn() As DataColumn
            Get
                Return Me.m_dcTradingNameID
            End Get
        End Property

        Public ReadOnly Property QuoteEstConversionDateColumn() As DataColumn
            Get
                Return Me.m_dcQuoteEstConversionDate
            End Get
        End Property

        Public ReadOnly Property QuoteEstSuccessRateColumn() As DataColumn
            Get
                Return Me.m_dcQuoteEstSuccessRate
            End Get
        End Property

        Public ReadOnly Property QuoteActConversionDateColumn() As DataColumn
            Get
                Return Me.m_dcQuoteActConversionDate
            End Get
        End Property

        Public ReadOnly Property QuoteHeaderColumn() As DataColumn
            Get
                Return Me.m_dcQuoteHeader
            End Get
        End Property

        Public ReadOnly Property ParentIDColumn() As DataColumn
            Get
                Return Me.m_dcParentID
            End Get
        End Property

        Public ReadOnly Property RevisionNoColumn() As DataColumn
            Get
                Return Me.m_dcRevisionNo
            End Get
        End Property

        Public ReadOnly Property RevisionIsActiveColumn() As DataColumn
            Get
                Return Me.m_dcRevisionIsActive
            End Get
        End Property

        ''' <summary>
        ''' This gives the same value as Rows.Count. For example, it is 0 for a table from
        ''' LookupDataTableFromTable whose Select matched no rows.
        ''' </summary>
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' The row is cast to clsDrqQuote. An index outside 0 to Count - 1 makes Rows throw, and a
        ''' row of any other type fails the cast.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal index As Integer) As clsDrqQuote
            Get
                Return CType(Me.Rows(index), clsDrqQuote)
            End Get
        End Property


#End Region

    End Class
End Class
