' Drives a grid from a bar of first, previous, next and last buttons, plus a text box showing the
' active row's position as "n of m". Assigning MyGrid, or clicking any button that moves the grid,
' calls InitNavBox. InitNavBox activates the first row when none is active, then enables or
' disables the buttons for the active position.
Imports Infragistics.Win.UltraWinGrid

Public Class ucGridNavigation

    Private grid As UltraGrid

#Region " MyGrid "

    Public Property MyGrid() As Infragistics.Win.UltraWinGrid.UltraGrid
        Get
            Return grid
        End Get
        Set(ByVal Value As Infragistics.Win.UltraWinGrid.UltraGrid)
            grid = Value
            ' The bar is refreshed only when a grid is assigned. Setting Nothing leaves the
            ' buttons and text as they were.
            If Not IsNothing(grid) Then
                InitNavBox()
            End If
        End Set
    End Property

#End Region

#Region " Constructors "
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Public Sub New(ByRef grid As Infragistics.Win.UltraWinGrid.UltraGrid)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MyGrid = grid
    End Sub
#End Region

#Region " Navigation Buttons "

    Private Sub btnGridStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridStart.Click
        Try
            ' Moves happen only when there are at least two rows. Exceptions, including those from
            ' an unassigned grid, are swallowed.
            If grid.Rows.Count > 1 Then
                grid.PerformAction(UltraGridAction.FirstRowInGrid)
                InitNavBox()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnGridPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridPrevious.Click
        Try
            If grid.Rows.Count > 1 Then
                grid.PerformAction(UltraGridAction.PrevRow)
                InitNavBox()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnGridNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridNext.Click
        Try
            If grid.Rows.Count > 1 Then
                grid.PerformAction(UltraGridAction.NextRow)
                InitNavBox()
            End If
        Catch ex As Exception
        End Try
    End Sub


    Private Sub btnGridFinalRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGridFinalRecord.Click
        Try
            If grid.Rows.Count > 1 Then
                grid.PerformAction(UltraGridAction.LastRowInGrid)
                InitNavBox()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Starts with all four buttons enabled and then disables those that would move past an end.
    ''' For example, with five rows and the active index at 4, next and last are disabled and the
    ''' text reads "5 of 5". With one row, all four buttons are disabled.
    ''' </summary>
    Private Sub InitNavBox()
        btnGridPrevious.Enabled = True
        btnGridNext.Enabled = True
        btnGridStart.Enabled = True
        btnGridFinalRecord.Enabled = True
        If Not IsNothing(grid) And IsNothing(grid.ActiveRow) Then
            If grid.Rows.Count > 0 Then
                grid.ActiveRow = grid.Rows(0)
            End If
        End If
        ' With no rows there is no active row, so the buttons stay enabled and the text is left
        ' unchanged.
        If Not IsNothing(grid.ActiveRow) Then
            If grid.ActiveRow.Index = 0 Then
                btnGridPrevious.Enabled = False
                btnGridStart.Enabled = False
            End If
            If grid.ActiveRow.Index + 1 >= grid.Rows.Count Then
                btnGridNext.Enabled = False
                btnGridFinalRecord.Enabled = False
            End If
            txtGridLocation.Text = (grid.ActiveRow.Index + 1) & " of " & grid.Rows.Count
        End If
    End Sub
#End Region

End Class
