''' <summary>
''' The base UserControl and every child control come from InitializeComponent in the designer half
''' of this partial class. Layout and control settings belong there, not here.
''' </summary>
Public Class DataCaptureManager


    ''' <summary>
    ''' None of the handlers in this class has a Handles clause. Each one runs only when code
    ''' attaches it with AddHandler or calls it directly. Its empty body leaves every control and
    ''' field unchanged.
    ''' </summary>
    Private Sub AddCondition_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub stopconditionlist_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ClearList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Gotoread_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ShowCondi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub subtractsample_bt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub DeleteBordersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub autotraceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub AutoCorrectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub AutoRotateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub RemoveDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ClearFootprintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub RandomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub DuplicateItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BlankItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ErrorItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub AllRowsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub


    ''' <summary>
    ''' e.Handled and e.SuppressKeyPress stay False here, so the grid still does its own key
    ''' processing, such as moving the current cell on arrow keys.
    ''' </summary>
    Private Sub mydatagrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub mydatagrid_Sorted(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' e.Handled is left False, so this handler does not change the ordering. The DataGridView
    ''' falls back to its own comparison of the two cell values in the sorted column.
    ''' </summary>
    Private Sub DatagridView_SortCompare(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewSortCompareEventArgs)

    End Sub

    Private Sub mydatagrid_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)

    End Sub

    ''' <summary>
    ''' One RowsRemoved event can cover a block of rows, from e.RowIndex for e.RowCount rows. Logic
    ''' added here has to use the count rather than assume a single row.
    ''' </summary>
    Private Sub mydatagrid_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs)

    End Sub

    ''' <summary>
    ''' RowsAdded also reports a block of rows through e.RowIndex and e.RowCount, so a single event
    ''' can stand for many new rows.
    ''' </summary>
    Private Sub mydatagrid_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs)

    End Sub

    ''' <summary>
    ''' Once a DataError handler is attached, the grid no longer shows its own error dialog.
    ''' e.ThrowException is left at its default of False, so the rejected value is dropped without
    ''' an exception.
    ''' </summary>
    Private Sub mydatagrid_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)

    End Sub

    ''' <summary>
    ''' CellValueChanged fires after a value is committed, such as when the user leaves an edited
    ''' cell, not on each keystroke while the cell is in edit mode.
    ''' </summary>
    Private Sub mydatagrid_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub mydatagrid_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    ''' <summary>
    ''' A click on a column header reports e.RowIndex as -1, and a click on a row header reports
    ''' e.ColumnIndex as -1. Code added here must check both before indexing Rows or Cells.
    ''' </summary>
    Private Sub mydatagrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub MultiOptionList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub settingToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub MoveSmoothlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub AutoZoomToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub udToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub lrToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub initalsize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub fitsize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub BuildErrorListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ShowErrorsOnlyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub ShowWholePaperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A TrackBar's Scroll event fires only when the user moves the slider, not when Value is set
    ''' in code. ValueChanged covers both cases.
    ''' </summary>
    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TrackBar2_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' MouseHover fires once per stay of the pointer and does not repeat until the pointer leaves
    ''' and re-enters the control.
    ''' </summary>
    Private Sub TrackMinPercent_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TrackBar3_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub crit_reset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Trackminlength_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Tracknoofmean_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' TextChanged fires on every edit, including an assignment to Text in code. Any parsing added
    ''' here would see partial input, such as an empty string while the user retypes a number.
    ''' </summary>
    Private Sub inputnoofmean_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click_3(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
