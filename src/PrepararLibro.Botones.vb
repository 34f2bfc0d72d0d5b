' Actions on the active workbook: clearing everything below the header row of the active sheet,
' deleting rows through EliminarFilas, and clearing the whole workbook through Limpieza. Each
' public action sets the shared flag seguir to True and runs a While block that exits after its
' first pass, so the body runs once. Steps that work on rows sit between two FiltrosFilas calls,
' so an existing filter is off during the step and back afterwards.
Partial Module PrepararLibro
    Public Sub EliminarFilasVacias()
        seguir = True
        ' Runs once: Exit While ends the block after the first pass.
        While seguir = True
            Call FiltrosFilas()
            Call EliminarFilas()
            Call FiltrosFilas()
            Exit While
        End While
    End Sub
    Public Sub LimpiezaHoja()
        ' seguir is not set here, so this relies on the caller (as LimpiarHoja does) and does
        ' nothing when seguir is False.
        While seguir = True
            Globals.ThisWorkbook.Activate()
            Globals.ThisWorkbook.ActiveSheet.Activate

            ' Last used row over columns A to H, each found by jumping up from the sheet's bottom
            ' row; data ending at row 10 in A and row 15 in H gives 15.
            totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("E" & Globals.ThisWorkbook.Application.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("F" & Globals.ThisWorkbook.Application.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("G" & Globals.ThisWorkbook.Application.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("H" & Globals.ThisWorkbook.Application.Rows.Count).End(Microsoft.Office.Interop.Excel.XlDirection.xlUp).Row)

            ' Row 1 is kept as the header: with only that row (totalfilas 1) nothing is cleared,
            ' otherwise values and formats from row 2 to the sheet's last row and column go.
            If totalfilas > 1 Then
                Globals.ThisWorkbook.ActiveSheet.Range(Globals.ThisWorkbook.ActiveSheet.Cells(2, 1), Globals.ThisWorkbook.ActiveSheet.Cells(Globals.ThisWorkbook.Application.Rows.Count, Globals.ThisWorkbook.Application.Columns.Count)).Clear()
            End If
            Globals.ThisWorkbook.ActiveSheet.Activate()
            ' Ends with A1 selected and the screen redrawn; the step down and back up returns the
            ' selection to A1.
            Globals.ThisWorkbook.ActiveSheet.Cells(1, 1).Select()
            Globals.ThisWorkbook.Application.ScreenUpdating = True
            Globals.ThisWorkbook.Application.ActiveCell.Offset(1, 0).Select()
            Globals.ThisWorkbook.Application.ActiveCell.Offset(-1, 0).Select()
            Exit While
        End While
    End Sub
    Public Sub LimpiarHoja()
        seguir = True
        While seguir = True
            Call FiltrosFilas()
            ' seguir was just set True, so LimpiezaHoja's body runs.
            Call LimpiezaHoja()
            Call FiltrosFilas()
            Exit While
        End While
    End Sub
    Public Sub LimpiarLibro()
        ' Limpieza turns the filters off itself, sheet by sheet.
        seguir = True
        While seguir = True
            Call Limpieza()
            Exit While
        End While
    End Sub
    ''' <summary>
    ''' Turns the active sheet's filter off, so that every row shows and is reached.
    ''' </summary>
    Public Sub Filtros()
        Globals.ThisWorkbook.ActiveSheet.AutoFilterMode = False
    End Sub
    ''' <summary>
    ''' Called before and after a step: a filtered sheet has its filter turned off for the step and set
    ''' again on row 1 after it, with every row shown; a sheet without a filter ends without one.
    ''' </summary>
    Public Sub FiltrosFilas()
        If Globals.ThisWorkbook.ActiveSheet.AutoFilterMode = True Then
            Globals.ThisWorkbook.ActiveSheet.AutoFilterMode = False
        Else
            Globals.ThisWorkbook.ActiveSheet.Range("A1").AutoFilter()
        End If
    End Sub
End Module
