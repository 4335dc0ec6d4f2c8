' Provides a dialog for adding or editing one trading name, with a code and a description, that
' belongs to a company. The constructor sets the company and the record ID, where -1 means a new
' record, and Load fills the text boxes when an existing record is edited. Saving first validates
' both fields, including duplicate checks against stored rows. It then either inserts a new record
' and keeps the returned ID, or updates the existing one, and finally sets DialogResult to OK.
Imports System.Windows.Forms
Imports System.Data.SqlClient

Public Class frmTradingNameAddEdit
    ''' <summary>
    ''' Stays -1 until the record is stored; after an insert it holds the new ID, so callers can
    ''' read it through TradingNameID.
    ''' </summary>
    Private m_lngTradingNameID As Long = -1
    Public Property TradingNameID() As Long
        Get
            Return Me.m_lngTradingNameID
        End Get
        Set(ByVal value As Long)
            Me.m_lngTradingNameID = value
        End Set
    End Property

    ''' <summary>
    ''' Used only when a new record is inserted; an update never changes the owning company.
    ''' </summary>
    Private m_lngCompanyID As Long = -1


    Public Sub New(ByVal lngCompanyID As Long, Optional ByVal lngTradingNameID As Long = -1)
        InitializeComponent()
        Me.m_lngCompanyID = lngCompanyID
        Me.m_lngTradingNameID = lngTradingNameID
    End Sub


    Private Sub frmTradingNameAddEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Call PopulateData(Me.m_lngTradingNameID)
    End Sub

    Private Sub PopulateData(ByVal lngTradingNameID As Long)
        ' A new record leaves both boxes empty.
        If lngTradingNameID <> -1 Then
            Dim drqTradingName As clsDbqTradingNames.clsDrqTradingNames = clsDbqTradingNames.GetDataRow(lngTradingNameID)
            Me.txtTradingNameCode.Text = drqTradingName.TradingNameCode
            Me.txtTradingNameDescription.Text = drqTradingName.TradingNameDescription
        End If
    End Sub

    Private Function ValidateForm() As Boolean
        Dim IsValid As Boolean = True

        Try

            If String.IsNullOrEmpty(Me.txtTradingNameCode.Text) Then
                Call SetClearError(Me.txtTradingNameCode, "Code is required.")
                Me.txtTradingNameCode.Focus()
                Me.txtTradingNameCode.SelectAll()
                IsValid = False
            Else
                ' A matching row counts as a duplicate only if it belongs to another record:
                ' editing ID 7 and finding this code on ID 7 passes, while finding it on ID 3
                ' fails. For a new record the ID is -1, so any match fails.
                Dim drq As clsDbqTradingNames.clsDrqTradingNames = clsDbqTradingNames.GetDataRow(clsDbqTradingNames.ParamTradingNameCode(Me.txtTradingNameCode.Text))
                If Not drq Is Nothing Then
                    If drq.TradingNameID <> Me.m_lngTradingNameID Then
                        Call SetClearError(Me.txtTradingNameCode, "Code already exists.")
                        Me.txtTradingNameCode.Focus()
                        Me.txtTradingNameCode.SelectAll()
                        IsValid = False
                    Else
                        Call SetClearError(Me.txtTradingNameCode, Nothing)
                    End If
                Else
                    Call SetClearError(Me.txtTradingNameCode, Nothing)
                End If
            End If

            ' Both fields are always checked so that every error icon shows at once. When both
            ' fields fail, focus ends on the description box.
            If String.IsNullOrEmpty(Me.txtTradingNameDescription.Text) Then
                Call SetClearError(Me.txtTradingNameDescription, "Trading name required.")
                Me.txtTradingNameDescription.Focus()
                Me.txtTradingNameDescription.SelectAll()
                IsValid = False
            Else
                Dim drq As clsDbqTradingNames.clsDrqTradingNames = clsDbqTradingNames.GetDataRow(clsDbqTradingNames.ParamTradingNameDescription(Me.txtTradingNameDescription.Text))
                If Not drq Is Nothing Then
                    If drq.TradingNameID <> Me.m_lngTradingNameID Then
                        Call SetClearError(Me.txtTradingNameDescription, "Trading name already exists.")
                        Me.txtTradingNameDescription.Focus()
                        Me.txtTradingNameDescription.SelectAll()
                        IsValid = False
                    Else
                        Call SetClearError(Me.txtTradingNameDescription, Nothing)
                    End If
                Else
                    Call SetClearError(Me.txtTradingNameDescription, Nothing)
                End If
            End If

            Return IsValid
        Catch ex As Exception
            ' A failed lookup makes validation fail, so nothing is saved.
            mdlLogging.ExceptionHandler(ex)
            Return False
        End Try
    End Function

    Private Sub btnSaveExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveExit.Click
        Try
            If Me.ValidateForm() = True Then
                If Me.m_lngTradingNameID = -1 Then
                    Me.m_lngTradingNameID = clsDbqTradingNames.Insert(Me.txtTradingNameDescription.Text, Me.m_lngCompanyID, Me.txtTradingNameCode.Text)
                Else
                    clsDbqTradingNames.Update(Me.m_lngTradingNameID, clsDbqTradingNames.ParamTradingNameCode(Me.txtTradingNameCode.Text), _
                                           clsDbqTradingNames.ParamTradingNameDescription(Me.txtTradingNameDescription.Text))
                End If
                ' OK is set only after a save without error; on failed validation or an exception
                ' the dialog stays open for correction.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            mdlLogging.ExceptionHandler(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passing Nothing clears any icon already shown for the control.
    ''' </summary>
    Private Sub SetClearError(ByVal cControl As Windows.Forms.Control, Optional ByVal strError As String = Nothing)
        Me.epError.SetIconAlignment(cControl, ErrorIconAlignment.MiddleLeft)
        Me.epError.SetError(cControl, strError)
    End Sub
End Class
