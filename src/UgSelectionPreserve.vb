' Keeps a chosen row selected in an UltraGrid across re-binding, by remembering the ID value of
' the active row and reselecting the row with that ID after new data is bound. The ID is read from
' one column, chosen either by name or by index. Populate binds the data with the m_blnPopulating
' flag raised, so the AfterRowActivate handler does not overwrite the stored ID while rows are
' bound and reselected. The class also attaches a context menu to the grid that copies the
' selected rows to the clipboard as tab-separated text.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid

Public Class UgSelectionPreserve

#Region " Member Variables "
    ''' <summary>
    ''' Declared WithEvents so the AfterRowActivate handler follows whichever grid is assigned
    ''' through GridControl.
    ''' </summary>
    Private WithEvents m_ugGrid As Infragistics.Win.UltraWinGrid.UltraGrid
    ''' <summary>
    ''' Name and index are kept mutually exclusive by their setters. By default the name is Nothing
    ''' and the index is 0, so the first column supplies the ID.
    ''' </summary>
    Private m_strIDColumnName As String = Nothing
    Private m_intIDColumnIndex As Integer = 0
    ''' <summary>
    ''' Zero means no row matched. It is reset to zero whenever reselection fails or throws.
    ''' </summary>
    Private m_lngSelectedID As Long = 0
    ''' <summary>
    ''' Raised only for the duration of Populate, so row activations there do not replace the stored
    ''' ID.
    ''' </summary>
    Private m_blnPopulating As Boolean
#End Region

#Region " Properties "
    <DefaultValue(GetType(Infragistics.Win.UltraWinGrid.UltraGrid), Nothing), _
    Browsable(True), Category("Control"), _
    MergableProperty(False), _
    Description("UltraGrid control to preserve selecton on.")> _
    Public Property GridControl() As Infragistics.Win.UltraWinGrid.UltraGrid
        Get
            Return m_ugGrid
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.UltraGrid)
            ' The old grid loses the copy menu before the new grid is stored and given it.
            If Not m_ugGrid Is Nothing Then
                RemoveGrid(m_ugGrid)
            End If
            m_ugGrid = Value
            If Not Value Is Nothing Then
                SetGrid(Value)
            End If
        End Set
    End Property

    <DefaultValue(GetType(String), Nothing), _
    Browsable(True), Category("Control"), _
    MergableProperty(True), _
    Description("Column name to use for ID selection."), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property IDColumnName() As String
        Get
            Return m_strIDColumnName
        End Get
        Set(ByVal Value As String)
            m_strIDColumnName = Value
            ' A -1 index disables matching by index in SelectRow and in the activation handler.
            ' Setting the name to Nothing leaves the index unchanged.
            If Not Value Is Nothing Then
                m_intIDColumnIndex = -1
            End If
        End Set
    End Property

    <DefaultValue(GetType(Integer), "0"), _
    Browsable(True), Category("Control"), _
    MergableProperty(True), _
    Description("Column index to use for ID selection."), _
    RefreshProperties(RefreshProperties.All)> _
    Public Property IDColumnIndex() As Integer
        Get
            Return m_intIDColumnIndex
        End Get
        Set(ByVal Value As Integer)
            m_intIDColumnIndex = Value
            ' A negative index leaves any column name in place.
            If Value >= 0 Then
                m_strIDColumnName = Nothing
            End If
        End Set
    End Property

    <DefaultValue(0), _
    Browsable(True), Category("Data"), _
    MergableProperty(False), _
    Description("Gets or sets the currently selected row ID.")> _
    Public Property SelectedID() As Long
        Get
            Return m_lngSelectedID
        End Get
        Set(ByVal Value As Long)
            ' The ID is stored first so that SelectRow has it. For example, setting 42 when no row
            ' has ID 42, or when a cell cannot be converted, leaves the property at 0.
            m_lngSelectedID = Value
            Try
                If Not SelectRow(m_lngSelectedID) Then
                    m_lngSelectedID = 0
                End If
            Catch ex As Exception
                m_lngSelectedID = 0
            End Try
        End Set
    End Property
#End Region

#Region " Private Methods "
    Private Sub SetGrid(ByVal ugGrid As Infragistics.Win.UltraWinGrid.UltraGrid)
        ugGrid.ContextMenuStrip = cmsCopy
    End Sub

    Private Sub RemoveGrid(ByVal ugGrid As Infragistics.Win.UltraWinGrid.UltraGrid)
        ugGrid.ContextMenuStrip = Nothing
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Binding and reselection run in a single Try block, so any failure clears the ID and lowers
    ''' the flag. If no grid is assigned, nothing happens.
    ''' </summary>
    Public Sub Populate(ByVal dsData As System.Data.DataSet)
        Try
            If Not m_ugGrid Is Nothing Then
                m_blnPopulating = True
                m_ugGrid.DataSource = dsData
                m_ugGrid.DataBind()
                ' The remembered ID is reapplied to the freshly bound rows. The flag stays raised
                ' until this call returns.
                If Not SelectRow(m_lngSelectedID) Then
                    m_lngSelectedID = 0
                End If
                m_blnPopulating = False
            End If
        Catch ex As Exception
            m_lngSelectedID = 0
            m_blnPopulating = False
        End Try
    End Sub

    Public Sub Populate(ByVal dtData As System.Data.DataTable)
        Try
            If Not m_ugGrid Is Nothing Then
                m_blnPopulating = True
                m_ugGrid.DataSource = dtData
                m_ugGrid.DataBind()
                If Not SelectRow(m_lngSelectedID) Then
                    m_lngSelectedID = 0
                End If
                m_blnPopulating = False
            End If
        Catch ex As Exception
            m_lngSelectedID = 0
            m_blnPopulating = False
        End Try
    End Sub

    ''' <summary>
    ''' Visits every row in the grid's Rows collection. It activates and selects each row whose ID
    ''' cell equals the argument and clears the activation and selection of all others. It returns
    ''' True if at least one row matched, and False (the default) for an empty grid. A conversion
    ''' error on a cell propagates to the caller.
    ''' </summary>
    Private Function SelectRow(ByVal intSelectedID As Integer) As Boolean
        Dim ugrRow As Infragistics.Win.UltraWinGrid.UltraGridRow
        With m_ugGrid
            For Each ugrRow In .Rows
                ' The name takes precedence when it is set; the index is tested only when it is
                ' zero or greater.
                If (Not m_strIDColumnName Is Nothing AndAlso CInt(ugrRow.Cells(m_strIDColumnName).Value) = intSelectedID) _
                    OrElse (m_intIDColumnIndex >= 0 AndAlso CInt(ugrRow.Cells(m_intIDColumnIndex).Value) = intSelectedID) Then

                    ugrRow.Activated = True
                    ugrRow.Selected = True
                    SelectRow = True
                Else
                    ugrRow.Activated = False
                    ugrRow.Selected = False
                End If
            Next
        End With
    End Function
#End Region

#Region " Event Handlers "
    Private Sub m_ugGrid_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_ugGrid.AfterRowActivate
        Try
            ' Not binds tighter than Or, so the ID is recorded when not populating, or during
            ' population only if the stored ID is -1. Errors such as a missing active row are
            ' ignored.
            If Not m_blnPopulating Or m_lngSelectedID = -1 Then
                If Not m_strIDColumnName Is Nothing Then
                    m_lngSelectedID = CInt(m_ugGrid.ActiveRow.Cells(m_strIDColumnName).Value)
                ElseIf m_intIDColumnIndex >= 0 Then
                    m_lngSelectedID = CInt(m_ugGrid.ActiveRow.Cells(m_intIDColumnIndex).Value)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmsCopy_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmsCopy.Opening
        ' The menu opens only when there is at least one row and at least one selected row.
        If m_ugGrid.Rows.Count = 0 OrElse m_ugGrid.Selected.Rows.Count = 0 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub mnuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopy.Click
        Dim ugcCell As UltraGridCell, ugcColumn As UltraGridColumn, ugrRow As UltraGridRow _
            , sbData As New System.Text.StringBuilder, sbRowData As New System.Text.StringBuilder _
            , blnFirst As Boolean = True
        ' The header line lists the captions of the visible columns of the first band, separated
        ' by tabs.
        For Each ugcColumn In m_ugGrid.DisplayLayout.Bands(0).Columns
            If Not ugcColumn.Hidden Then
                If Not blnFirst Then
                    sbRowData.Append(vbTab)
                End If
                sbRowData.Append(ugcColumn.Header.Caption)
                blnFirst = False
            End If
        Next
        sbData.AppendLine(sbRowData.ToString)

        ' Each selected row becomes one line of visible cell display text, in column order, so it
        ' lines up with the header.
        For Each ugrRow In m_ugGrid.Selected.Rows
            blnFirst = True
            sbRowData = New System.Text.StringBuilder
            For Each ugcCell In ugrRow.Cells
                If Not ugcCell.Column.Hidden Then
                    If Not blnFirst Then
                        sbRowData.Append(vbTab)
                    End If
                    sbRowData.Append(ugcCell.Text)
                    blnFirst = False
                End If
            Next
            sbData.AppendLine(sbRowData.ToString)
        Next
        ' The clipboard contents are replaced by the header line followed by one line per selected
        ' row.
        Clipboard.Clear()
        Clipboard.SetText(sbData.ToString)
    End Sub
#End Region

End Class
