''' <summary>
''' Lists message templates in a grid, filtered by the type chosen in cboType and an optional name
''' filter, and lets the user add, edit and delete them through explorer-bar items. Add and Edit
''' open frmMessageTemplateAddEdit as a dialog and reload the grid after OK. When built in Select
''' mode it works as a picker: it shows the Select and Close items, and a Select stores the chosen
''' row's ID and name in MessageTemplateID and MessageTemplateName before returning DialogResult.OK.
''' Load must fill cboType before the grid, because the grid query reads the combo's selected value.
''' </summary>
Public Class frmMessageTemplateView

    Private m_formMode As FormMode = FormMode.Insert
    Private m_intTemplateType As Integer = 0
    ''' <summary>
    ''' -1 stands for no template chosen, which is also the value Select tests uspGrid.SelectedID
    ''' against.
    ''' </summary>
    Private m_lngMessageTemplateID As Long = -1
    Private m_strMessageTemplateName As String = ""

    Public Property MessageTemplateID() As Long
        Get
            Return (m_lngMessageTemplateID)
        End Get
        Set(ByVal Value As Long)
            m_lngMessageTemplateID = Value
        End Set
    End Property

    Public Property MessageTemplateName() As String
        Get
            Return (m_strMessageTemplateName)
        End Get
        Set(ByVal Value As String)
            m_strMessageTemplateName = Value
        End Set
    End Property

    ''' <summary>
    ''' Puts a blank row with MessageTypeID 0 at the top of the sorted type list, so the combo can
    ''' show no particular type.
    ''' </summary>
    Private Sub LoadTemplateType()
        Dim dt As DataTable = clsDbqMessageType.GetDataTableSort("Name")

        Dim insetrow As DataRow

        insetrow = dt.NewRow()
        insetrow("MessageTypeID") = 0
        insetrow("Name") = ""
        dt.Rows.InsertAt(insetrow, 0)

        Me.cboType.DataSource = dt
        cboType.DisplayMember = "Name"
        cboType.ValueMember = "MessageTypeID"
        ' A type of 0, the constructor default, picks the blank row. Any other value selects the
        ' row whose MessageTypeID matches it.
        If m_intTemplateType = 0 Then
            cboType.SelectedIndex = 0
        Else
            cboType.SelectedValue = m_intTemplateType
        End If
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    Public Sub New(ByVal objformMode As FormMode, Optional ByVal intTemplateType As Integer = 0)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_formMode = objformMode
        m_intTemplateType = intTemplateType
        ' Only Select mode changes the explorer items and border here. Other modes keep the
        ' designer settings.
        If objformMode = FormMode.Select Then
            Me.UltraExplorerBar1.Groups(0).Items("Select").Visible = True
            Me.UltraExplorerBar1.Groups(0).Items("Close").Visible = True
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
            Me.WindowState = Windows.Forms.FormWindowState.Normal
        End If
    End Sub

    Private Sub frmMessageTemplateView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before PopulateDG so that cboType.SelectedValue is set when the grid query reads
        ' it.
        LoadTemplateType()
        PopulateDG()
        Me.dg.Focus()
    End Sub

    Private Sub PopulateDG(Optional ByVal strFilter As String = "")
        ' Refreshes after add, edit or delete call this with no argument. They reload with an
        ' empty filter, so any search text is not applied.
        Dim ds As DataSet = clsDbqMessageTemplate.GetMessageTemplates(Me.cboType.SelectedValue, strFilter)

        uspGrid.Populate(ds)
        gridNav.MyGrid = dg

    End Sub

    Private Sub UltraExplorerBar1_ItemClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinExplorerBar.ItemEventArgs) Handles UltraExplorerBar1.ItemClick
        Select Case e.Item.Text
            Case "Select"
                If Me.dg.ActiveRow Is Nothing Then Exit Sub
                m_lngMessageTemplateID = uspGrid.SelectedID
                If m_lngMessageTemplateID = -1 Then
                    sStatus.ShowError("Select a template.")
                    Exit Sub
                Else
                    ' Concatenating with "" turns a null cell value into an empty string.
                    m_strMessageTemplateName = dg.ActiveRow.Cells("Name").Value & ""
                    ' Setting DialogResult closes the form when it was shown modally, and the
                    ' caller then reads the two properties.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            Case "Add New"
                Using frmAddEdit As New frmMessageTemplateAddEdit
                    ' Passes 0 instead of an existing ID. After OK, the ID read back from the
                    ' dialog is used to select the new row in the refreshed grid.
                    frmAddEdit.MessageTemplateID = 0
                    If frmAddEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        PopulateDG()
                        uspGrid.SelectedID = frmAddEdit.MessageTemplateID
                    End If
                End Using
            Case "Edit"
                If Me.dg.ActiveRow Is Nothing Then Exit Sub
                Using frmAddEdit As New frmMessageTemplateAddEdit
                    frmAddEdit.MessageTemplateID = uspGrid.SelectedID
                    If frmAddEdit.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        PopulateDG()
                    End If
                End Using
            Case "Delete"
                If Me.dg.ActiveRow Is Nothing Then Exit Sub
                If MsgBox("Are you sure you want to delete this message template?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete Template") = MsgBoxResult.Yes Then
                    Try
                        clsDbqMessageTemplate.Delete(uspGrid.SelectedID)
                        PopulateDG()
                    Catch exp As Exception
                        ExceptionHandler(exp)
                    End Try
                End If
            Case "Close"
                Me.DialogResult = DialogResult.Cancel

        End Select

    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Trims the search text before it is used as the name filter.
        PopulateDG(txtTemplateName.Text.Trim)
    End Sub

End Class
