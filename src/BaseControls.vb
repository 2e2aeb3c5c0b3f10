'-------------------------------------------------------------------------------
Class ReadOnlyGrid
    Inherits DataGrid
'-------------------------------------------------------------------------------
    Friend Sub New()
        Me.ReadOnly = True
        Font = AppGlobals.GridFont
        AddHandler Me.CurrentCellChanged, AddressOf Grid_CurrentCellChanged
        AddHandler Me.Paint, AddressOf Grid_Paint
    End Sub

    ''' <summary>
    ''' Selecting the current row on every cell move highlights the whole row instead of a single
    ''' cell.
    ''' </summary>
    Friend Sub Grid_CurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.Select(CurrentCell.RowNumber)
    End Sub

    ''' <summary>
    ''' Re-selects the current row on each paint, and the row count check skips empty tables;
    ''' DataSource is late-bound here, so it must expose Rows, as a DataTable does.
    ''' </summary>
    Friend Sub Grid_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        If Me.DataSource.Rows.Count > 0 Then
            Me.Select(CurrentCell.RowNumber)
        End If
    End Sub
End Class
'-------------------------------------------------------------------------------
Class TextColumn
    Inherits DataGridTextBoxColumn
'-------------------------------------------------------------------------------
    Friend Sub New()
        ' Database nulls show as blank cells.
        NullText = ""
    End Sub
End Class
'-------------------------------------------------------------------------------
