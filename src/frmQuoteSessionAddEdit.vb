''' <summary>
''' Dialog that adds a quote section or renames an existing one. The constructor receives the owning
''' quote ID, a code and an optional section ID, where -1 means a new section. Load fills the name
''' box from the existing section's description. Save requires a non-empty name, then inserts or
''' updates and closes with OK. After that the caller can read QuoteSessionID and QuoteSessionDesc.
''' </summary>
Public Class frmQuoteSessionAddEdit
    ''' <summary>
    ''' -1 marks "not set"; the constructor assigns both IDs before Load runs.
    ''' </summary>
    Private m_lngQuoteID As Long = -1
    Private m_lngQuoteSessionID As Long = -1
    Private m_strQuoteSessionCode As String = ""
    Private m_strQuoteSessionDesc As String = ""

    ''' <summary>
    ''' After an OK result this holds the inserted or edited section's ID.
    ''' </summary>
    Public Property QuoteSessionID() As Long
        Get
            Return m_lngQuoteSessionID
        End Get
        Set(ByVal value As Long)
            m_lngQuoteSessionID = value
        End Set
    End Property
    ''' <summary>
    ''' Filled from the text box only on a validated save, so it stays "" unless saved or set by the
    ''' caller.
    ''' </summary>
    Public Property QuoteSessionDesc() As String
        Get
            Return m_strQuoteSessionDesc
        End Get
        Set(ByVal value As String)
            m_strQuoteSessionDesc = value
        End Set
    End Property
    Private Sub PopulateData(ByVal lngQuoteSessionID As Long)
        ' -1 means a new section, so the name box is left empty.
        If lngQuoteSessionID <> -1 Then
            Dim drSession As clsDbqQuoteSection.clsDrqQuoteSection = clsDbqQuoteSection.GetDataRow(lngQuoteSessionID)
            With Me
                .txtSessionName.Text = drSession.QuoteSectionDesc
            End With
        End If

    End Sub

    Private Function ValidateForm() As Boolean
        ValidateForm = True

        Try
            ' Only emptiness is checked here; there is no duplicate-name test in this form.
            If String.IsNullOrEmpty(txtSessionName.Text) Then
                SetClearError(Me.txtSessionName, "Session Name required.")
                txtSessionName.Focus()
                txtSessionName.SelectAll()
                ValidateForm = False
            Else
                SetClearError(Me.txtSessionName, Nothing)
            End If


        Catch ex As Exception
            ExceptionHandler(ex)
            ValidateForm = False
        End Try

    End Function
    ''' <summary>
    ''' Displays an error icon next to a specified control along with an error message.  If an empty string is passed, the error icon is removed.
    ''' </summary>
    ''' <param name="cControl"></param>
    ''' <param name="strError"></param>
    ''' <remarks></remarks>
    Private Sub SetClearError(ByVal cControl As Control, Optional ByVal strError As String = Nothing)
        epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        epError.SetError(cControl, strError)
    End Sub
    Public Sub New(ByVal lngQuoteID As Long, ByVal strQuoteSessionCode As String, Optional ByVal lngQuoteSessionID As Long = -1)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_lngQuoteID = lngQuoteID
        ' Must be set before Load, since the Load handler reads it to decide whether to fill the
        ' form.
        m_lngQuoteSessionID = lngQuoteSessionID
        m_strQuoteSessionCode = strQuoteSessionCode

    End Sub

    Private Sub frmQuoteSessionAddEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            PopulateData(m_lngQuoteSessionID)
        Catch ex As Exception
            ' Load errors show a message box and leave the form open, whereas save errors go
            ' through ExceptionHandler.
            MessageBox.Show(ex.Message, "Error")
        End Try
    End Sub

    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
        Try
            If ValidateForm() Then
                ' Stored before the database call, so QuoteSessionDesc holds the new text even if
                ' the write then throws.
                m_strQuoteSessionDesc = txtSessionName.Text
                If m_lngQuoteSessionID = -1 Then
                    ' New sections get a zero decimal value, False and the constructor's code; the
                    ' returned ID replaces -1.
                    m_lngQuoteSessionID = clsDbqQuoteSection.Insert(m_lngQuoteID, txtSessionName.Text, 0D, m_strQuoteSessionCode, False)
                Else
                    ' For an existing section only the description is sent as a parameter.
                    clsDbqQuoteSection.Update(m_lngQuoteSessionID, _
                                          clsDbqQuoteSection.ParamQuoteSectionDesc(m_strQuoteSessionDesc))
                End If
                Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            ExceptionHandler(ex)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' A Cancel result tells the caller not to read the properties.
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
