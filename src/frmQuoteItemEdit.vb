' A dialog that adds a catalog item to a quote or edits an existing quote line. The constructor's
' single ID argument means an item ID in Insert mode and a quote item ID in Edit mode. On load the
' form fills its text boxes from the matching row, binds the active lead time list, and selects
' the row's lead time or else the first entry. Save checks price and quantity, then inserts or
' updates and sets DialogResult to OK. After an insert, QuoteItemID holds the new ID. A button
' opens the lead time editor and rebinds the list afterwards.
Imports System.Data.SqlClient

Public Class frmQuoteItemEdit

    ''' <summary>
    ''' These stay -1 when the caller omits them and are passed unchanged to the insert call.
    ''' </summary>
    Private m_lngQuoteID As Long = -1
    Private m_lngSectionID As Long = -1

    ''' <summary>
    ''' Only one of these two IDs is set, depending on the mode. 0 means unset, and PopulateForm
    ''' then skips loading.
    ''' </summary>
    Private m_lngItemID As Long = 0
    Private m_lngQuoteItemID As Long = 0

    Private m_intFormMode As mdlDeclarations.FormMode

#Region " Class Constructor "

    ''' <summary>
    ''' Update QuoteItem Constructor
    ''' </summary>
    Public Sub New(ByVal lngItemID As Long, ByVal intFormMode As mdlDeclarations.FormMode, Optional ByVal lngQuoteID As Long = -1, Optional ByVal lngSectionID As Long = -1)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_intFormMode = intFormMode
        m_lngQuoteID = lngQuoteID
        m_lngSectionID = lngSectionID

        ' Any mode other than Insert or Edit leaves both IDs at 0.
        Select Case m_intFormMode
            Case mdlDeclarations.FormMode.Insert
                ' Record Item ID
                m_lngItemID = lngItemID
            Case mdlDeclarations.FormMode.Edit
                ' Record Quote Item ID
                m_lngQuoteItemID = lngItemID
        End Select

    End Sub


#End Region

#Region " Properties "

    Public Property QuoteItemID() As Long
        Get
            Return m_lngQuoteItemID
        End Get
        Set(ByVal Value As Long)
            m_lngQuoteItemID = Value
        End Set
    End Property

#End Region

#Region " Form Event Procedures "


#Region " Form Load "
    Private Sub frmQuoteItemEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The text fields are filled before the lead time list is bound. Both steps read the same
        ' row again by ID.
        PopulateForm()
        PopulateLeadTime()

        txtQuoteItemPrice.Focus()
        ' Selecting the price text means the first keystroke replaces it.
        txtQuoteItemPrice.SelectAll()

    End Sub

#End Region

#End Region

#Region " Methods "

    Private Sub PopulateForm()

        ' Any failure while loading the row, including a lookup that returns no row, is reported
        ' here. The form stays open with whatever fields were already filled.
        Try
            ' Check Form Mode
            If m_intFormMode = mdlDeclarations.FormMode.Insert AndAlso m_lngItemID <> 0 Then

                Dim drwItem As clsDbqItem.clsDrqItem
                drwItem = clsDbqItem.GetDataRow(m_lngItemID)

                With drwItem
                    txtQuoteItemDescription.Text = .ItemDescription
                    ' A new quote line starts with quantity 1 and the catalog price. For example,
                    ' an item priced 12.5 shows price "12.5" and quantity "1".
                    txtQuoteItemQty.Text = "1"
                    txtQuoteItemPrice.Text = CStr(.ItemPrice)
                    txtNotes.Text = ""
                End With

            ElseIf m_intFormMode = mdlDeclarations.FormMode.Edit AndAlso m_lngQuoteItemID <> 0 Then

                Dim drwQuoteItem As clsDbqQuoteItem.clsDrqQuoteItem
                drwQuoteItem = clsDbqQuoteItem.GetDataRow(m_lngQuoteItemID)

                With drwQuoteItem
                    txtQuoteItemDescription.Text = .QuoteItemDescription
                    txtQuoteItemQty.Text = CStr(.QuoteItemQty)
                    txtQuoteItemPrice.Text = CStr(.QuoteItemPrice)

                    ' Notes may be null, so it is tested first and a null is shown as an empty
                    ' box.
                    If .IsNotesNull() Then
                        txtNotes.Text = ""
                    Else
                        txtNotes.Text = .Notes
                    End If
                End With

            End If

        Catch ex As Exception
            MsgBox("Could not load item for display." & vbNewLine & vbNewLine & _
                    ex.Message, MsgBoxStyle.Critical, "Quote Item")

        End Try

    End Sub

    ''' <summary>
    ''' Populate Lead Time List
    ''' </summary>
    Private Sub PopulateLeadTime()

        ' Get Lead Time List
        Dim dsLeadTime As DataSet = clsDbqLeadTime.GetDataSet(New SqlParameter() {clsDbqLeadTime.ParamLeadTimeIsActive(True)})

        ' Set Lead Time List Data Source
        cboQuoteItemLeadTime.DataSource = dsLeadTime
        ' These names must match the columns returned by the lead time query.
        cboQuoteItemLeadTime.ValueMember = "LeadTimeID"
        cboQuoteItemLeadTime.DisplayMember = "LeadTimeDescription"
        cboQuoteItemLeadTime.DataBind()


        ' Declare Item Reference ID
        Dim lngReferenceID As Long = Nothing

        ' Check Form Mode
        If m_intFormMode = mdlDeclarations.FormMode.Insert Then
            ' Get ItemRow Data
            Dim drwItem As clsDbqItem.clsDrqItem = clsDbqItem.GetDataRow(m_lngItemID)
            ' Load Reference ID
            If Not drwItem Is Nothing Then lngReferenceID = drwItem.LeadTimeID

        Else
            ' Get ItemRow Data
            Dim drwQuoteItem As clsDbqQuoteItem.clsDrqQuoteItem = clsDbqQuoteItem.GetDataRow(m_lngQuoteItemID)
            ' Load Reference ID
            If Not drwQuoteItem Is Nothing Then
                ' The quote line's lead time is only read when it is not null, so a null leaves 0.
                If Not drwQuoteItem.IsqLeadLeadTimeIDNull Then lngReferenceID = drwQuoteItem.qLeadLeadTimeID
            End If

        End If

        ' A stored lead time of 0 or less falls back to the first active entry.
        If lngReferenceID > 0 Then
            cboQuoteItemLeadTime.Value = lngReferenceID
        Else
            ' Select First Row
            cboQuoteItemLeadTime.Value = dsLeadTime.Tables(0).Rows(0)("LeadTimeID")
        End If

    End Sub

    ''' <summary>
    ''' Save Button Click
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim decPrice As Decimal
        Dim intQty As Integer
        ' For example, price "12.50" with quantity "3" passes, but a quantity of "3.5" fails the
        ' integer parse. On failure, DialogResult None keeps the dialog open.
        If Not Decimal.TryParse(txtQuoteItemPrice.Text, decPrice) OrElse Not Integer.TryParse(txtQuoteItemQty.Text, intQty) Then
            MsgBox("Please enter a valid price and quantity.", MsgBoxStyle.Exclamation, "Quote Item")
            Me.DialogResult = DialogResult.None
            Exit Sub
        End If

        If m_intFormMode = mdlDeclarations.FormMode.Insert Then
            ' Insert returns the new quote item ID, which the caller can read through QuoteItemID
            ' once the dialog returns OK.
            m_lngQuoteItemID = clsDbqQuoteItem.Insert(txtQuoteItemDescription.Text, System.Convert.ToDecimal(txtQuoteItemPrice.Text), _
                                                      System.Convert.ToInt32(txtQuoteItemQty.Text), m_lngItemID, m_lngQuoteID, m_lngSectionID, cboQuoteItemLeadTime.Value, txtNotes.Text)
        Else
            ' The update sends only description, price, quantity, lead time and notes; the quote
            ' and section are left as stored.
            clsDbqQuoteItem.Update(m_lngQuoteItemID, New SqlClient.SqlParameter() _
                                   {clsDbqQuoteItem.ParamQuoteItemDescription(txtQuoteItemDescription.Text), _
                                   clsDbqQuoteItem.ParamQuoteItemPrice(System.Convert.ToDecimal(txtQuoteItemPrice.Text)), _
                                   clsDbqQuoteItem.ParamQuoteItemQty(System.Convert.ToInt32(txtQuoteItemQty.Text)), clsDbqQuoteItem.ParamqLeadLeadTimeID(cboQuoteItemLeadTime.Value), clsDbqQuoteItem.ParamNotes(txtNotes.Text)})
        End If

        ' Set Dialog Result   
        Me.DialogResult = DialogResult.OK

    End Sub


#End Region

#Region " Methods Ultra Combo Selection "
    Private Sub cboQuoteItemLeadTime_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles cboQuoteItemLeadTime.InitializeLayout

        ' Hide Some Columns
        cboQuoteItemLeadTime.DisplayLayout.Bands(0).Columns(0).Hidden = True
        ' This relies on the query's column order: the first column is hidden and the second is
        ' captioned.
        cboQuoteItemLeadTime.DisplayLayout.Bands(0).Columns(1).Header.Caption = "Lead Time"

    End Sub
#End Region


    Private Sub btnQuoteItemLeadTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuoteItemLeadTime.Click
        ' The selection is captured before the editor runs, because PopulateLeadTime resets the
        ' combo value.
        Dim objLeadTimeID As Object = cboQuoteItemLeadTime.Value
        Using ofrm As New frmLeadTimeAddEdit(cboQuoteItemLeadTime.Value)
            ofrm.ShowDialog()
        End Using

        ' Populate Lead Time List
        PopulateLeadTime()

        ' Keep the current choice if it is still in the list
        If objLeadTimeID IsNot Nothing AndAlso Not IsDBNull(objLeadTimeID) AndAlso CType(cboQuoteItemLeadTime.DataSource, DataSet).Tables(0).Select("LeadTimeID = " & CStr(objLeadTimeID)).Length > 0 Then
            ' The earlier choice is restored only if its ID still appears in the rebound table,
            ' using a filter such as "LeadTimeID = 5". Otherwise the default chosen by
            ' PopulateLeadTime stays.
            cboQuoteItemLeadTime.Value = objLeadTimeID
        End If

    End Sub
End Class
