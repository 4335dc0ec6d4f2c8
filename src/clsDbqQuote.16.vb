' Defines a strongly typed in-memory table of quote records and the row type that reads and writes
' its fields. InitClass builds 27 columns in a fixed order and keeps each DataColumn in a field.
' InitVars rebinds those fields by name to columns that already exist, which Clone relies on. Rows
' handed out by the table come from NewRowFromBuilder, so each one is a clsDrqQuote that caches
' its owning table and reaches every value through that table's column properties. The table also
' re-raises the base row change and delete notifications as typed events that carry the row.
Imports Quote.Database.Manager
Imports Quote.Database.Manager.Structures
Imports System.Data.SqlClient
Imports Quote.Business.Manager


Partial Friend NotInheritable Class clsDbqQuote

    Partial Friend Class clsDtqQuote
        Inherits TypedTableBase(Of clsDrqQuote)


        ''' <summary>
        ''' Signature of the typed row events raised by the OnRow overrides below. Handlers receive
        ''' the table as sender and an argument object holding the row, cast to clsDrqQuote,
        ''' together with the DataRowAction.
        ''' </summary>
        Public Delegate Sub qQuoteRowChangeEventHandler(sender As Object, e As clsDtqQuoteRowChangeEventArgs)


        ''' <summary>
        ''' Adds a row the caller has already built, normally one from NewqQuoteRow. Rows.Add
        ''' enforces the column rules at this point, so a row whose non-nullable columns are still
        ''' DBNull is rejected here rather than when it was created.
        ''' </summary>
        Public Overloads Sub AddqQuoteRow(row As clsDrqQuote)
            Me.Rows.Add(row)
        End Sub 'AddqQuoteRow

        ''' <summary>
        ''' Builds, fills and adds a row in one call. Every parameter is a value type or a string,
        ''' so this overload cannot leave QuoteGST, QuoteFreight, the two conversion dates, ParentID
        ''' or RevisionNo as DBNull. To get those nulls, use NewqQuoteRow, the Set...Null helpers
        ''' and the single-argument overload instead.
        ''' </summary>
        Public Overloads Function AddqQuoteRow(QuoteID As Long, _
                                               QuoteNo As String, _
                                               QuoteDescription As String, _
                                               QuoteDateTime As Date, _
                                               QuoteColourLetterHead As Boolean, _
                                               QuotePrintTermsConditions As Boolean, _
                                               QuoteIsVerbal As Boolean, _
                                               QuoteGST As Decimal, _
                                               QuoteFreight As Decimal, _
                                               QuoteProfIndemnity As String, _
                                               QuoteCurrencyVariation As String, _
                                               QuoteLostTo As String, _
                                               qQuoteCustomerCompanyCompanyID As Long, _
                                               qCustomerContactContactID As Long, _
                                               qEmployeeContactContactID As Long, _
                                               QuoteIsActive As Boolean, _
                                               StageID As Long, _
                                               ReferralID As Long, _
                                               PaymentID As Long, _
                                               TradingNameID As Long, _
                                               QuoteEstConversionDate As Date, _
                                               QuoteEstSuccessRate As Short, _
                                               QuoteActConversionDate As Date, _
                                               QuoteHeader As String, _
                                               ParentID As Long, _
                                               RevisionNo As Integer, _
                                               RevisionIsActive As Boolean) As clsDrqQuote
            ' NewRow goes through NewRowFromBuilder, so the cast to clsDrqQuote holds for this
            ' table.
            Dim rowqQuote As clsDrqQuote = DirectCast(Me.NewRow, clsDrqQuote)
            ' Values are matched to columns purely by position, so this order must stay identical
            ' to the order in which InitClass adds columns. QuoteID lands in ordinal 0, QuoteNo in
            ' 1 and RevisionIsActive in 26. Adding, removing or reordering a column in InitClass
            ' without changing this array shifts every later value into the wrong column or fails
            ' its type conversion.
            Dim columnValuesArray() As Object = New Object() _
                                                { _
                                                  QuoteID, _
                                                  QuoteNo, _
                                                  QuoteDescription, _
                                                  QuoteDateTime, _
                                                  QuoteColourLetterHead, _
                                                  QuotePrintTermsConditions, _
                                                  QuoteIsVerbal, _
                                                  QuoteGST, _
                                                  QuoteFreight, _
                                                  QuoteProfIndemnity, _
                                                  QuoteCurrencyVariation, _
                                                  QuoteLostTo, _
                                                  qQuoteCustomerCompanyCompanyID, _
                                                  qCustomerContactContactID, _
                                                  qEmployeeContactContactID, _
                                                  QuoteIsActive, _
                                                  StageID, _
                                                  ReferralID, _
                                                  PaymentID, _
                                                  TradingNameID, _
                                                  QuoteEstConversionDate, _
                                                  QuoteEstSuccessRate, _
                                                  QuoteActConversionDate, _
                                                  QuoteHeader, _
                                                  ParentID, _
                                                  RevisionNo, _
                                                  RevisionIsActive _
                                                }
            ' Setting ItemArray converts each value to its column type, so the Short success rate
            ' fits the Int16 column. An entry of Nothing leaves that column at its default of
            ' DBNull, which for QuoteNo makes the following add fail because that column does not
            ' allow DBNull.
            rowqQuote.ItemArray = columnValuesArray
            ' The row joins the table, and the changing and changed events fire with an Add
            ' action, only at this step.
            Me.Rows.Add(rowqQuote)
            Return rowqQuote
        End Function 'AddqQuoteRow

        ''' <summary>
        ''' The base Clone copies the schema into a fresh instance from CreateInstance but does not
        ''' set this class's column fields on the copy. InitVars points them at the clone's own
        ''' columns, so the clone's rows do not read through columns that belong to the source
        ''' table.
        ''' </summary>
        Public Overrides Function Clone() As DataTable
            Dim cln As clsDtqQuote = DirectCast(MyBase.Clone, clsDtqQuote)
            cln.InitVars()
            Return cln
        End Function 'Clone

        ''' <summary>
        ''' Lets the base Clone and Copy machinery create a clsDtqQuote rather than a plain
        ''' DataTable; without it the DirectCast in Clone would fail.
        ''' </summary>
        Protected Overrides Function CreateInstance() As DataTable
            Return New clsDtqQuote
        End Function 'CreateInstance

        ''' <summary>
        ''' Looks each column up by name in the existing Columns collection instead of creating it,
        ''' so it suits a table whose columns are already present, such as a clone. A name that is
        ''' not present yields Nothing, and the row property using that field then fails on first
        ''' access rather than here.
        ''' </summary>
        Friend Sub InitVars()
            Me.m_dcQuoteID = MyBase.Columns(FieldNameQuoteID)
            Me.m_dcQuoteNo = MyBase.Columns(FieldNameQuoteNo)
            Me.m_dcQuoteDescription = MyBase.Columns(FieldNameQuoteDescription)
            Me.m_dcQuoteDateTime = MyBase.Columns(FieldNameQuoteDateTime)
            Me.m_dcQuoteColourLetterHead = MyBase.Columns(FieldNameQuoteColourLetterHead)
            Me.m_dcQuotePrintTermsConditions = MyBase.Columns(FieldNameQuotePrintTermsConditions)
            Me.m_dcQuoteIsVerbal = MyBase.Columns(FieldNameQuoteIsVerbal)
            Me.m_dcQuoteGST = MyBase.Columns(FieldNameQuoteGST)
            Me.m_dcQuoteFreight = MyBase.Columns(FieldNameQuoteFreight)
            Me.m_dcQuoteProfIndemnity = MyBase.Columns(FieldNameQuoteProfIndemnity)
            Me.m_dcQuoteCurrencyVariation = MyBase.Columns(FieldNameQuoteCurrencyVariation)
            Me.m_dcQuoteLostTo = MyBase.Columns(FieldNameQuoteLostTo)
            Me.m_dcqQuoteCustomerCompanyCompanyID = MyBase.Columns(FieldNameqQuoteCustomerCompanyCompanyID)
            Me.m_dcqCustomerContactContactID = MyBase.Columns(FieldNameqCustomerContactContactID)
            Me.m_dcqEmployeeContactContactID = MyBase.Columns(FieldNameqEmployeeContactContactID)
            Me.m_dcQuoteIsActive = MyBase.Columns(FieldNameQuoteIsActive)
            Me.m_dcStageID = MyBase.Columns(FieldNameStageID)
            Me.m_dcReferralID = MyBase.Columns(FieldNameReferralID)
            Me.m_dcPaymentID = MyBase.Columns(FieldNamePaymentID)
            Me.m_dcTradingNameID = MyBase.Columns(FieldNameTradingNameID)
            Me.m_dcQuoteEstConversionDate = MyBase.Columns(FieldNameQuoteEstConversionDate)
            Me.m_dcQuoteEstSuccessRate = MyBase.Columns(FieldNameQuoteEstSuccessRate)
            Me.m_dcQuoteActConversionDate = MyBase.Columns(FieldNameQuoteActConversionDate)
            Me.m_dcQuoteHeader = MyBase.Columns(FieldNameQuoteHeader)
            Me.m_dcParentID = MyBase.Columns(FieldNameParentID)
            Me.m_dcRevisionNo = MyBase.Columns(FieldNameRevisionNo)
            Me.m_dcRevisionIsActive = MyBase.Columns(FieldNameRevisionIsActive)

        End Sub 'InitVars

        ''' <summary>
        ''' Creates the columns with their types and null rules and adds them in order; the ordinals
        ''' this fixes are what AddqQuoteRow's value array relies on. QuoteID, QuoteNo,
        ''' QuoteDateTime, QuoteColourLetterHead, QuotePrintTermsConditions, QuoteIsVerbal, the
        ''' company and two contact IDs, QuoteIsActive, StageID, ReferralID, PaymentID,
        ''' TradingNameID, QuoteEstSuccessRate and RevisionIsActive must hold a value. The remaining
        ''' eleven columns may be DBNull.
        ''' </summary>
        Private Sub InitClass()
            ' MappingType.Element makes the column an XML element when the table is written or
            ' read as XML. The Nothing argument means the column has no expression and stores its
            ' own values.
            Me.m_dcQuoteID = New DataColumn(FieldNameQuoteID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteID)
            Me.m_dcQuoteNo = New DataColumn(FieldNameQuoteNo, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteNo.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteNo)
            Me.m_dcQuoteDescription = New DataColumn(FieldNameQuoteDescription, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteDescription.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteDescription)
            Me.m_dcQuoteDateTime = New DataColumn(FieldNameQuoteDateTime, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteDateTime.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteDateTime)
            Me.m_dcQuoteColourLetterHead = New DataColumn(FieldNameQuoteColourLetterHead, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteColourLetterHead.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteColourLetterHead)
            Me.m_dcQuotePrintTermsConditions = New DataColumn(FieldNameQuotePrintTermsConditions, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuotePrintTermsConditions.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuotePrintTermsConditions)
            Me.m_dcQuoteIsVerbal = New DataColumn(FieldNameQuoteIsVerbal, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteIsVerbal.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteIsVerbal)
            ' GST and freight are decimal amounts that may be absent, so readers test
            ' IsQuoteGSTNull or IsQuoteFreightNull before using the typed getters.
            Me.m_dcQuoteGST = New DataColumn(FieldNameQuoteGST, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteGST.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteGST)
            Me.m_dcQuoteFreight = New DataColumn(FieldNameQuoteFreight, GetType(Decimal), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteFreight.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteFreight)
            Me.m_dcQuoteProfIndemnity = New DataColumn(FieldNameQuoteProfIndemnity, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteProfIndemnity.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteProfIndemnity)
            Me.m_dcQuoteCurrencyVariation = New DataColumn(FieldNameQuoteCurrencyVariation, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteCurrencyVariation.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteCurrencyVariation)
            Me.m_dcQuoteLostTo = New DataColumn(FieldNameQuoteLostTo, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteLostTo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteLostTo)
            Me.m_dcqQuoteCustomerCompanyCompanyID = New DataColumn(FieldNameqQuoteCustomerCompanyCompanyID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcqQuoteCustomerCompanyCompanyID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcqQuoteCustomerCompanyCompanyID)
            Me.m_dcqCustomerContactContactID = New DataColumn(FieldNameqCustomerContactContactID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcqCustomerContactContactID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcqCustomerContactContactID)
            Me.m_dcqEmployeeContactContactID = New DataColumn(FieldNameqEmployeeContactContactID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcqEmployeeContactContactID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcqEmployeeContactContactID)
            Me.m_dcQuoteIsActive = New DataColumn(FieldNameQuoteIsActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteIsActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteIsActive)
            Me.m_dcStageID = New DataColumn(FieldNameStageID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcStageID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcStageID)
            Me.m_dcReferralID = New DataColumn(FieldNameReferralID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcReferralID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcReferralID)
            Me.m_dcPaymentID = New DataColumn(FieldNamePaymentID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcPaymentID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcPaymentID)
            Me.m_dcTradingNameID = New DataColumn(FieldNameTradingNameID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcTradingNameID.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcTradingNameID)
            Me.m_dcQuoteEstConversionDate = New DataColumn(FieldNameQuoteEstConversionDate, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteEstConversionDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteEstConversionDate)
            ' Int16 matches the Short parameter of AddqQuoteRow, so a success rate outside -32768
            ' to 32767 cannot be passed in at all.
            Me.m_dcQuoteEstSuccessRate = New DataColumn(FieldNameQuoteEstSuccessRate, GetType(Int16), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteEstSuccessRate.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcQuoteEstSuccessRate)
            Me.m_dcQuoteActConversionDate = New DataColumn(FieldNameQuoteActConversionDate, GetType(Date), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteActConversionDate.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteActConversionDate)
            Me.m_dcQuoteHeader = New DataColumn(FieldNameQuoteHeader, GetType(String), Nothing, System.Data.MappingType.Element)
            Me.m_dcQuoteHeader.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcQuoteHeader)
            ' ParentID and RevisionNo allow DBNull, while RevisionIsActive, added next, must
            ' always have a value.
            Me.m_dcParentID = New DataColumn(FieldNameParentID, GetType(Long), Nothing, System.Data.MappingType.Element)
            Me.m_dcParentID.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcParentID)
            Me.m_dcRevisionNo = New DataColumn(FieldNameRevisionNo, GetType(Integer), Nothing, System.Data.MappingType.Element)
            Me.m_dcRevisionNo.AllowDBNull = True
            MyBase.Columns.Add(Me.m_dcRevisionNo)
            Me.m_dcRevisionIsActive = New DataColumn(FieldNameRevisionIsActive, GetType(Boolean), Nothing, System.Data.MappingType.Element)
            Me.m_dcRevisionIsActive.AllowDBNull = False
            MyBase.Columns.Add(Me.m_dcRevisionIsActive)

        End Sub 'InitClass

        ''' <summary>
        ''' Returns a detached row with every column at its default of DBNull. The caller must set
        ''' each non-nullable column before passing the row to AddqQuoteRow, or the add is refused.
        ''' </summary>
        Public Function NewqQuoteRow() As clsDrqQuote
            Return DirectCast(Me.NewRow, clsDrqQuote)
        End Function 'NewqQuoteRow

        ''' <summary>
        ''' The base class calls this whenever NewRow needs a row, so rows of this table are
        ''' clsDrqQuote instances and the casts in the event overrides hold for them.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(builder As DataRowBuilder) As DataRow
            Return New clsDrqQuote(builder)
        End Function 'NewRowFromBuilder

        ''' <summary>
        ''' Tells the base typed-table machinery which row type this table produces; it must agree
        ''' with NewRowFromBuilder.
        ''' </summary>
        Protected Overrides Function GetRowType() As System.Type
            Return GetType(clsDrqQuote)
        End Function 'GetRowType

        ''' <summary>
        ''' The base handler runs first, so untyped RowChanged subscribers see the change before
        ''' typed ones. The check on the event's hidden backing field skips building the argument
        ''' object when no typed handler is attached.
        ''' </summary>
        Protected Overrides Sub OnRowChanged(e As DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.qQuoteRowChangedEvent) Is Nothing) Then
                RaiseEvent qQuoteRowChanged(Me, New clsDtqQuoteRowChangeEventArgs(DirectCast(e.Row, clsDrqQuote), e.Action))
            End If

        End Sub 'OnRowChanged

        ''' <summary>
        ''' Fires before the change is applied; an exception thrown by a typed handler here
        ''' propagates to whatever call made the change.
        ''' </summary>
        Protected Overrides Sub OnRowChanging(e As DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.qQuoteRowChangingEvent) Is Nothing) Then
                RaiseEvent qQuoteRowChanging(Me, New clsDtqQuoteRowChangeEventArgs(DirectCast(e.Row, clsDrqQuote), e.Action))
            End If

        End Sub 'OnRowChanging

        ''' <summary>
        ''' Runs after the row has been marked Deleted, so reading its typed properties here, which
        ''' read current values, throws because a deleted row has none.
        ''' </summary>
        Protected Overrides Sub OnRowDeleted(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.qQuoteRowDeletedEvent) Is Nothing) Then
                RaiseEvent qQuoteRowDeleted(Me, New clsDtqQuoteRowChangeEventArgs(DirectCast(e.Row, clsDrqQuote), e.Action))
            End If

        End Sub 'OnRowDeleted

        ''' <summary>
        ''' Runs before the row is marked Deleted, so its values can still be read in handlers.
        ''' </summary>
        Protected Overrides Sub OnRowDeleting(e As DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.qQuoteRowDeletingEvent) Is Nothing) Then
                RaiseEvent qQuoteRowDeleting(Me, New clsDtqQuoteRowChangeEventArgs(DirectCast(e.Row, clsDrqQuote), e.Action))
            End If

        End Sub 'OnRowDeleting

        ''' <summary>
        ''' Rows.Remove deletes the row and accepts that change at once, so no Deleted row remains
        ''' and no database delete is pending for it. The row's own Delete method leaves the
        ''' deletion pending instead.
        ''' </summary>
        Public Sub RemoveqQuoteRow(row As clsDrqQuote)
            Me.Rows.Remove(row)
        End Sub 'RemoveqQuoteRow


    End Class 'clsDtqQuote

    ''' <summary>
    ''' Row Class for Table dtqQuote
    ''' </summary>
    Partial Friend Class clsDrqQuote
        Inherits DataRow

        ''' <summary>
        ''' Owning table, cached once in the constructor. A row cannot move to another table, so
        ''' every accessor can use this reference to reach the table's column objects.
        ''' </summary>
        Private m_dtqQuote As clsDtqQuote

        ''' <summary>
        ''' Rows are built by the table's NewRowFromBuilder, whose builder belongs to a clsDtqQuote,
        ''' so this CType succeeds.
        ''' </summary>
        Friend Sub New(rb As DataRowBuilder)
            MyBase.New(rb)
            Me.m_dtqQuote = CType(Me.Table, clsDtqQuote)
        End Sub 'New

        ''' <summary>
        ''' Non-nullable columns are read with a plain CType. If the value is still DBNull, as in a
        ''' new row not yet filled, the getter throws InvalidCastException rather than
        ''' StrongTypingException.
        ''' </summary>
        Public Property QuoteID() As Long
            Get
                Return CType(Me(Me.m_dtqQuote.QuoteIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtqQuote.QuoteIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Once the row is in the table QuoteNo cannot be DBNull, so reading it from an added row
        ''' returns a string.
        ''' </summary>
        Public Property QuoteNo() As String
            Get
                Return CType(Me(Me.m_dtqQuote.QuoteNoColumn), String)
            End Get
            Set(value As String)
                Me(Me.m_dtqQuote.QuoteNoColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Nullable column: CType of DBNull to String throws InvalidCastException, which is
        ''' rethrown as StrongTypingException with the original as inner exception. Calling
        ''' IsQuoteDescriptionNull first avoids the exception.
        ''' </summary>
        Public Property QuoteDescription() As String
            Get
                Try
                    Return CType(Me(Me.m_dtqQuote.QuoteDescriptionColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'QuoteDescription' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtqQuote.QuoteDescriptionColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' True when the stored value is DBNull; this is the guard for the QuoteDescription getter.
        ''' </summary>
        Public Function IsQuoteDescriptionNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.QuoteDescriptionColumn)
        End Function 'IsQuoteDescriptionNull

        ''' <summary>
        ''' Writes DBNull.Value, which the column accepts because it was created with AllowDBNull
        ''' True.
        ''' </summary>
        Public Sub SetQuoteDescriptionNull()
            Me(Me.m_dtqQuote.QuoteDescriptionColumn) = System.Convert.DBNull
        End Sub 'SetQuoteDescriptionNull

        Public Property QuoteDateTime() As Date
            Get
                Return CType(Me(Me.m_dtqQuote.QuoteDateTimeColumn), Date)
            End Get
            Set(value As Date)
                Me(Me.m_dtqQuote.QuoteDateTimeColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' The three flag columns do not allow DBNull, so on an added row each of these boolean
        ''' getters returns True or False.
        ''' </summary>
        Public Property QuoteColourLetterHead() As Boolean
            Get
                Return CType(Me(Me.m_dtqQuote.QuoteColourLetterHeadColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtqQuote.QuoteColourLetterHeadColumn) = value
            End Set
        End Property

        Public Property QuotePrintTermsConditions() As Boolean
            Get
                Return CType(Me(Me.m_dtqQuote.QuotePrintTermsConditionsColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtqQuote.QuotePrintTermsConditionsColumn) = value
            End Set
        End Property

        Public Property QuoteIsVerbal() As Boolean
            Get
                Return CType(Me(Me.m_dtqQuote.QuoteIsVerbalColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtqQuote.QuoteIsVerbalColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' For example, after SetQuoteGSTNull, IsQuoteGSTNull returns True and reading QuoteGST
        ''' throws StrongTypingException. After setting QuoteGST to 10.5D, IsQuoteGSTNull returns
        ''' False and the getter returns 10.5.
        ''' </summary>
        Public Property QuoteGST() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtqQuote.QuoteGSTColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'QuoteGST' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtqQuote.QuoteGSTColumn) = value
            End Set
        End Property

        Public Function IsQuoteGSTNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.QuoteGSTColumn)
        End Function 'IsQuoteGSTNull

        Public Sub SetQuoteGSTNull()
            Me(Me.m_dtqQuote.QuoteGSTColumn) = System.Convert.DBNull
        End Sub 'SetQuoteGSTNull

        ''' <summary>
        ''' The same translation as QuoteGST applies, so IsQuoteFreightNull is the test to make
        ''' before reading.
        ''' </summary>
        Public Property QuoteFreight() As Decimal
            Get
                Try
                    Return CType(Me(Me.m_dtqQuote.QuoteFreightColumn), Decimal)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'QuoteFreight' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As Decimal)
                Me(Me.m_dtqQuote.QuoteFreightColumn) = value
            End Set
        End Property

        Public Function IsQuoteFreightNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.QuoteFreightColumn)
        End Function 'IsQuoteFreightNull

        Public Sub SetQuoteFreightNull()
            Me(Me.m_dtqQuote.QuoteFreightColumn) = System.Convert.DBNull
        End Sub 'SetQuoteFreightNull

        ''' <summary>
        ''' An empty string and DBNull are different states here; only DBNull makes
        ''' IsQuoteProfIndemnityNull return True.
        ''' </summary>
        Public Property QuoteProfIndemnity() As String
            Get
                Try
                    Return CType(Me(Me.m_dtqQuote.QuoteProfIndemnityColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'QuoteProfIndemnity' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtqQuote.QuoteProfIndemnityColumn) = value
            End Set
        End Property

        Public Function IsQuoteProfIndemnityNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.QuoteProfIndemnityColumn)
        End Function 'IsQuoteProfIndemnityNull

        Public Sub SetQuoteProfIndemnityNull()
            Me(Me.m_dtqQuote.QuoteProfIndemnityColumn) = System.Convert.DBNull
        End Sub 'SetQuoteProfIndemnityNull

        ''' <summary>
        ''' Like the other nullable text columns, a DBNull value surfaces as StrongTypingException,
        ''' and SetQuoteCurrencyVariationNull returns the column to that state.
        ''' </summary>
        Public Property QuoteCurrencyVariation() As String
            Get
                Try
                    Return CType(Me(Me.m_dtqQuote.QuoteCurrencyVariationColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'QuoteCurrencyVariation' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtqQuote.QuoteCurrencyVariationColumn) = value
            End Set
        End Property

        Public Function IsQuoteCurrencyVariationNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.QuoteCurrencyVariationColumn)
        End Function 'IsQuoteCurrencyVariationNull

        Public Sub SetQuoteCurrencyVariationNull()
            Me(Me.m_dtqQuote.QuoteCurrencyVariationColumn) = System.Convert.DBNull
        End Sub 'SetQuoteCurrencyVariationNull

        ''' <summary>
        ''' Text that may be DBNull; SetQuoteLostToNull clears it back to DBNull after a value has
        ''' been stored.
        ''' </summary>
        Public Property QuoteLostTo() As String
            Get
                Try
                    Return CType(Me(Me.m_dtqQuote.QuoteLostToColumn), String)
                Catch e As InvalidCastException
                    Throw New StrongTypingException("The value for column 'QuoteLostTo' in table 'dtDataTable' is DBNull.", e)
                End Try
            End Get
            Set(value As String)
                Me(Me.m_dtqQuote.QuoteLostToColumn) = value
            End Set
        End Property

        Public Function IsQuoteLostToNull() As Boolean
            Return Me.IsNull(Me.m_dtqQuote.QuoteLostToColumn)
        End Function 'IsQuoteLostToNull

        Public Sub SetQuoteLostToNull()
            Me(Me.m_dtqQuote.QuoteLostToColumn) = System.Convert.DBNull
        End Sub 'SetQuoteLostToNull

        ''' <summary>
        ''' The company and contact references are plain Long values, and the column rules on this
        ''' table check only that they are not DBNull.
        ''' </summary>
        Public Property qQuoteCustomerCompanyCompanyID() As Long
            Get
                Return CType(Me(Me.m_dtqQuote.qQuoteCustomerCompanyCompanyIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtqQuote.qQuoteCustomerCompanyCompanyIDColumn) = value
            End Set
        End Property

        Public Property qCustomerContactContactID() As Long
            Get
                Return CType(Me(Me.m_dtqQuote.qCustomerContactContactIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtqQuote.qCustomerContactContactIDColumn) = value
            End Set
        End Property

        Public Property qEmployeeContactContactID() As Long
            Get
                Return CType(Me(Me.m_dtqQuote.qEmployeeContactContactIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtqQuote.qEmployeeContactContactIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' QuoteIsActive and RevisionIsActive are separate columns, and setting one does not change
        ''' the other.
        ''' </summary>
        Public Property QuoteIsActive() As Boolean
            Get
                Return CType(Me(Me.m_dtqQuote.QuoteIsActiveColumn), Boolean)
            End Get
            Set(value As Boolean)
                Me(Me.m_dtqQuote.QuoteIsActiveColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Assigning a value to an added row raises the table's changing and changed events with a
        ''' Change action, where typed handlers may reject it.
        ''' </summary>
        Public Property StageID() As Long
            Get
                Return CType(Me(Me.m_dtqQuote.StageIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtqQuote.StageIDColumn) = value
            End Set
        End Property

        ''' <summary>
        ''' Like the other required Long columns, reading ReferralID from a detached row whose value
        ''' was never set throws InvalidCastException.
        ''' </summary>
        Public Property ReferralID() As Long
            Get
                Return CType(Me(Me.m_dtqQuote.ReferralIDColumn), Long)
            End Get
            Set(value As Long)
                Me(Me.m_dtqQuote.ReferralIDColumn) = value
            End Set
        End Property


    End Class 'clsDrqQuote

End Class 'clsDbqQuote
