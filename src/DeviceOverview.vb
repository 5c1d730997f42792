Public Class DeviceOverview
    ''' <summary>
    ''' Drops any cell the grid selects by default, so no cell shows as highlighted when the form
    ''' opens.
    ''' </summary>
    Private Sub DeviceOverview_Load(sender As Object, e As EventArgs) Handles Me.Load
        DataGridStatus.ClearSelection()
        DataGridStatus.Enabled = True
    End Sub

    ''' <summary>
    ''' Cell background copies the form's color, so grid and form change together.
    ''' </summary>
    Private Sub SetBackgroudColor(c As Color)
        Me.BackColor = c
        DataGridStatus.DefaultCellStyle.BackColor = Me.BackColor
    End Sub

    ''' <summary>
    ''' Each selection is cleared as soon as it happens, so clicks never leave a cell highlighted.
    ''' </summary>
    Private Sub DataGridStatus_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridStatus.SelectionChanged
        DataGridStatus.ClearSelection()
    End Sub

    Private Sub DataGridStatus_MouseEnter(sender As Object, e As EventArgs) Handles DataGridStatus.MouseEnter
        Me.Cursor = Cursors.Hand
        SetBackgroudColor(Constant.CARD_HOVER_COLOR)
    End Sub

    ''' <summary>
    ''' Undoes the hover state set on mouse enter.
    ''' </summary>
    Private Sub DataGridStatus_MouseLeave(sender As Object, e As EventArgs) Handles DataGridStatus.MouseLeave
        Me.Cursor = Cursors.Default
        SetBackgroudColor(Constant.CARD_BACK_COLOR)
    End Sub
End Class
