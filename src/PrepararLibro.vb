' Resets the workbook for a new General Ledger run. It deletes the "Matched" and "Unmatched"
' sheets if they exist and, only after the user confirms, clears the "List" sheet and rebuilds its
' two-column header. It then wipes "General Ledger" and rebuilds its nine-column header with
' widths and number formats. The counters and flags it uses (seguir, contarhojas, totalfilas,
' Respuesta, i, formula) are not declared inside Limpieza, so their values carry over between
' calls.
Imports Microsoft.Office.Interop.Excel

Partial Module PrepararLibro

    Public Sub Limpieza()

        ' The loop body ends with Exit Sub, so it runs at most once per call. If seguir is not
        ' True on entry, the procedure does nothing.
        Do While seguir = True

            Globals.ThisWorkbook.Activate()

            ' The sheet count is read again before each scan because a deletion shortens the
            ' Worksheets collection and shifts the indexes.
            contarhojas = Globals.ThisWorkbook.Worksheets.Count

            For i = 1 To contarhojas

                If Globals.ThisWorkbook.Worksheets(i).Name = "Matched" Then

                    ' The sheet is deleted by name and the scan stops at once, so the loop never
                    ' reads an index that no longer exists. For example, if 5 sheets become 4, i
                    ' never reaches 5.
                    Globals.ThisWorkbook.Worksheets("Matched").Delete()


                    Exit For

                End If

            Next

            contarhojas = Globals.ThisWorkbook.Worksheets.Count

            For i = 1 To contarhojas

                If Globals.ThisWorkbook.Worksheets(i).Name = "Unmatched" Then

                    Globals.ThisWorkbook.Worksheets("Unmatched").Delete()

                    Exit For

                End If

            Next

            Globals.ThisWorkbook.Worksheets("List").Activate()

            ' Counts the non-blank cells in columns A and B from row 2 to the last row of the
            ' sheet, so the header row is left out. A list with 3 filled rows in both columns
            ' gives 6.
            totalfilas = formula.CountA(Globals.ThisWorkbook.Worksheets("List").Range(Globals.ThisWorkbook.Worksheets("List").Cells(2, 1), Globals.ThisWorkbook.Worksheets("List").Cells(Globals.ThisWorkbook.Application.Rows.Count, 2)))

            ' An empty list (count 0) skips the prompt and keeps the sheet as it is. Data is
            ' removed only when the user answers Yes.
            If totalfilas > 0 Then

                Respuesta = MsgBox("Do you want to delete data in List Sheet?", vbYesNo, "General Ledger")

                If Respuesta = vbYes Then

                    contarhojas = Globals.ThisWorkbook.Worksheets.Count

                    For i = 1 To contarhojas

                        If Globals.ThisWorkbook.Worksheets(i).Name = "List" Then

                            Globals.ThisWorkbook.Worksheets("List").Activate()

                            ' Filtros runs while List is the active sheet and before the clear.
                            Filtros()

                            ' Clear removes both the values and the formatting of every cell. That
                            ' is why the font, bold headers, borders, widths and formats are all
                            ' set again below.
                            Globals.ThisWorkbook.Worksheets("List").Range(Globals.ThisWorkbook.Worksheets("List").Cells(1, 1), Globals.ThisWorkbook.Worksheets("List").Cells(Globals.ThisWorkbook.Application.Rows.Count, Globals.ThisWorkbook.Application.Columns.Count)).Clear()

                            Globals.ThisWorkbook.Worksheets("List").Range("A1").Value = "REFERENCE/LIST 1"

                            Globals.ThisWorkbook.Worksheets("List").Range("B1").Value = "REFERENCE/LIST 2"

                            Globals.ThisWorkbook.Worksheets("List").Cells.Font.Size = 11

                            Globals.ThisWorkbook.Worksheets("List").Cells.Font.Name = "Calibri"

                            Globals.ThisWorkbook.Worksheets("List").Range("A1:B1").Font.Bold = True

                            Globals.ThisWorkbook.Worksheets("List").Range("A1:B1").HorizontalAlignment = XlHAlign.xlHAlignCenter

                            ' Each edge and the inner divider are set one at a time, which draws a
                            ' full grid around the two header cells.
                            Globals.ThisWorkbook.Worksheets("List").Range("A1:B1").Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlContinuous

                            Globals.ThisWorkbook.Worksheets("List").Range("A1:B1").Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlContinuous

                            Globals.ThisWorkbook.Worksheets("List").Range("A1:B1").Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlContinuous

                            Globals.ThisWorkbook.Worksheets("List").Range("A1:B1").Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlContinuous

                            Globals.ThisWorkbook.Worksheets("List").Range("A1:B1").Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlContinuous

                            Globals.ThisWorkbook.Worksheets("List").Columns("A:B").ColumnWidth = 19.29

                            Globals.ThisWorkbook.Worksheets("List").Columns("A:B").NumberFormat = "General"

                            Globals.ThisWorkbook.Worksheets("List").Activate()

                            Globals.ThisWorkbook.Worksheets("List").Cells(1, 1).Select()

                            ' Screen updating is turned back on before the cursor moves. Selecting
                            ' one row down and then back up leaves A1 as the active cell.
                            Globals.ThisWorkbook.Application.ScreenUpdating = True

                            Globals.ThisWorkbook.Application.ActiveCell.Offset(1, 0).Select()

                            Globals.ThisWorkbook.Application.ActiveCell.Offset(-1, 0).Select()

                        End If

                    Next

                End If

            End If

            ' List is moved to the end first so that General Ledger, moved after it below, becomes
            ' the last sheet and List the second to last.
            Globals.ThisWorkbook.Worksheets("List").Move(After:=Globals.ThisWorkbook.Worksheets(Globals.ThisWorkbook.Worksheets.Count))

            contarhojas = Globals.ThisWorkbook.Worksheets.Count

            ' Unlike List, General Ledger is cleared without asking whenever a sheet with that
            ' exact name exists. If none exists, nothing here runs.
            For i = 1 To contarhojas

                If Globals.ThisWorkbook.Worksheets(i).Name = "General Ledger" Then

                    Globals.ThisWorkbook.Worksheets("General Ledger").Activate()

                    Filtros()

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range(Globals.ThisWorkbook.Worksheets("General Ledger").Cells(1, 1), Globals.ThisWorkbook.Worksheets("General Ledger").Cells(Globals.ThisWorkbook.Application.Rows.Count, Globals.ThisWorkbook.Application.Columns.Count)).Clear()

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("A1").Value = "DATE"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("B1").Value = "NR."

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("C1").Value = "TYPE"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("D1").Value = "DESCRIPTION"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("E1").Value = "DEBIT"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("F1").Value = "CREDIT"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("G1").Value = "BALANCE"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("H1").Value = "REFERENCE 1"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("I1").Value = "REFERENCE 2"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Cells.Font.Size = 11

                    Globals.ThisWorkbook.Worksheets("General Ledger").Cells.Font.Name = "Calibri"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("A1:I1").Font.Bold = True

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("A1:I1").HorizontalAlignment = XlHAlign.xlHAlignCenter

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("A1:I1").Borders(XlBordersIndex.xlEdgeLeft).LineStyle = XlLineStyle.xlContinuous

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("A1:I1").Borders(XlBordersIndex.xlEdgeTop).LineStyle = XlLineStyle.xlContinuous

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("A1:I1").Borders(XlBordersIndex.xlEdgeBottom).LineStyle = XlLineStyle.xlContinuous

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("A1:I1").Borders(XlBordersIndex.xlEdgeRight).LineStyle = XlLineStyle.xlContinuous

                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("A1:I1").Borders(XlBordersIndex.xlInsideVertical).LineStyle = XlLineStyle.xlContinuous

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("A:A").ColumnWidth = 11

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("B:B").ColumnWidth = 13.57

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("C:C").ColumnWidth = 13.57

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("D:D").ColumnWidth = 60.43

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("E:E").ColumnWidth = 12.14

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("F:F").ColumnWidth = 12.14

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("G:G").ColumnWidth = 12.14

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("H:H").ColumnWidth = 20.57

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("I:I").ColumnWidth = 20.57

                    ' Column A shows dates as month/day/year. E to G (debit, credit and balance)
                    ' show a thousands separator and two decimals, so 1234.5 appears as 1,234.50.
                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("A").NumberFormat = "m/d/yyyy"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("B:D").NumberFormat = "General"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("E:G").NumberFormat = "#,##0.00"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Columns("H:I").NumberFormat = "General"

                    Globals.ThisWorkbook.Worksheets("General Ledger").Activate()

                    Globals.ThisWorkbook.Worksheets("General Ledger").Cells(1, 1).Select()

                    Globals.ThisWorkbook.Application.ScreenUpdating = True

                    Globals.ThisWorkbook.Application.ActiveCell.Offset(1, 0).Select()

                    Globals.ThisWorkbook.Application.ActiveCell.Offset(-1, 0).Select()

                    ' The move happens inside the scan without an Exit For, so the scan keeps
                    ' going over the indexes that follow the new order.
                    Globals.ThisWorkbook.Worksheets("General Ledger").Move(After:=Globals.ThisWorkbook.Worksheets(Globals.ThisWorkbook.Worksheets.Count))

                End If

            Next

            ' Leaves after one pass so the Do While never repeats, whatever the value of seguir.
            Exit Sub

        Loop

    End Sub

End Module
