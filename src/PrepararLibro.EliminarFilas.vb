' Tidies the active worksheet in place, picking its steps by the sheet's name: List, General
' Ledger, Matched, Unmatched, or any other name. Each branch removes hyperlinks and unhides rows
' and columns in a fixed column block. It then finds the bottom row to scan from the lowest filled
' cell of chosen columns, and deletes rows bottom-up whose two test columns are blank or zero.
' Finally it writes 0 into the blanks left in those two columns. The List branch works on A and B
' and first turns A:B into plain values; every other branch works on E and F. The method depends
' on shared state it does not declare: seguir gates it, totalfilas carries the bottom row between
' passes, and seleccion holds the row being deleted.
Imports Microsoft.Office.Interop.Excel

Partial Module PrepararLibro

    ''' <summary>
    ''' Works only on Globals.ThisWorkbook.ActiveSheet, so the caller must make the target sheet
    ''' active first. It returns nothing and leaves A1 selected with screen updating on.
    ''' </summary>
    Public Sub EliminarFilas()

        ' The loop body ends in Exit Sub, so it runs at most once. If seguir is not True on entry,
        ' nothing happens; otherwise exactly one branch runs and the method returns.
        While seguir = True
            ' Sheet names are compared as whole strings; the first match picks the branch, and the
            ' Else catches every other name.
            If Globals.ThisWorkbook.ActiveSheet.Name = "List" Then
                Globals.ThisWorkbook.ActiveSheet.Select()
                ' Copying A:B and pasting only values back onto the same columns replaces any
                ' formulas there with their current results, so the blank and zero tests below see
                ' fixed values.
                Globals.ThisWorkbook.ActiveSheet.Columns("A:B").Copy()
                With Globals.ThisWorkbook.ActiveSheet.Columns("A:B")
                    ' The two False arguments are SkipBlanks and Transpose, so blank source cells
                    ' are pasted too and the block keeps its shape.
                    .PasteSpecial(Microsoft.Office.Interop.Excel.XlPasteType.xlPasteValues,
                    Microsoft.Office.Interop.Excel.XlPasteSpecialOperation.xlPasteSpecialOperationNone, False, False)
                    ' EntireRow over whole columns covers every row of the sheet, so all rows
                    ' become visible, while EntireColumn only unhides A and B themselves.
                    .Hyperlinks.Delete()
                    .EntireRow.Hidden = False
                    .EntireColumn.Hidden = False
                End With
                ' Setting CutCopyMode to False ends the copy mode that Copy started, before any
                ' row is deleted.
                Globals.ThisWorkbook.Sheets.Application.CutCopyMode = False
                ' End(xlUp) run from the sheet's last row in a column lands on that column's
                ' lowest filled cell, or on row 1 if the column is empty. formula.Max receives
                ' both rows, and its result is where the scans start. For example, last entries in
                ' A10 and B12 give it 10 and 12.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                ' A result of 1 means only a header row or an empty sheet. Row 1 is never scanned,
                ' changed or deleted in any branch.
                If totalfilas > 1 Then
                    ' Walking from the bottom up means that deleting row i shifts only rows below
                    ' it, which were already visited, so no unvisited row moves.
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        ' Value = Nothing is true for an empty cell, for numeric 0 and for an
                        ' empty string, so a row goes when A and B are each blank or zero. Text
                        ' such as "0" stored as a string does not match, because it is compared as
                        ' a string against the empty string.
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 1).Value = Nothing And Globals.ThisWorkbook.ActiveSheet.Cells(i, 2).Value = Nothing Then
                            ' The whole sheet row is deleted, so any data beyond column B on that
                            ' row goes with it.
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 1)
                            seleccion.EntireRow.Delete()
                        End If
                    Next
                End If
                ' The deletions moved the bottom row up, so it is measured again before the fill.
                ' If rows 11 and 12 were deleted, 12 becomes 10.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        ' A cell that still passes the Nothing test here is blank, an empty string
                        ' or already 0, and it gets a numeric 0. Every row left after the deletion
                        ' pass has at least one of A and B failing that test, so only the other
                        ' side of the row is filled.
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 1).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 1).Value = 0
                        End If
                    Next
                End If
                ' totalfilas is reused without measuring again, because writing 0 into rows 2 to
                ' totalfilas of A cannot move the last filled row of A or B.
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 2).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 2).Value = 0
                        End If
                    Next
                End If

                ' Select and Activate bring the sheet forward before the selection is set to A1.
                Globals.ThisWorkbook.ActiveSheet.Select()
                Globals.ThisWorkbook.ActiveSheet.Activate()
                Globals.ThisWorkbook.ActiveSheet.Cells(1, 1).Select()
                ' ScreenUpdating is set to True whatever its value was on entry, so the sheet
                ' redraws with the result.
                Globals.ThisWorkbook.Application.ScreenUpdating = True
                ' Stepping down to A2 and back up leaves A1 as the active cell; this relies on A1
                ' being selected just before.
                Globals.ThisWorkbook.Application.ActiveCell.Offset(1, 0).Select()
                Globals.ThisWorkbook.Application.ActiveCell.Offset(-1, 0).Select()
            ElseIf Globals.ThisWorkbook.ActiveSheet.Name = "General Ledger" Then
                Globals.ThisWorkbook.ActiveSheet.Select()
                Globals.ThisWorkbook.ActiveSheet.Columns("A:I").Copy()
                With Globals.ThisWorkbook.ActiveSheet.Columns("A:I")
                    .Hyperlinks.Delete()
                    .EntireRow.Hidden = False
                    .EntireColumn.Hidden = False
                End With
                Globals.ThisWorkbook.Sheets.Application.CutCopyMode = False
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("E" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("F" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        ' Value = Nothing also matches 0 and the empty string, so for numeric
                        ' cells this first test already covers the three ElseIf cases. Together
                        ' they delete a row when E and F are each blank or zero. And is not
                        ' short-circuited, so both cells are always read. Text that is not a
                        ' number, such as a dash, is never zero: IsNumeric keeps it from the
                        ' compare with 0, which cannot convert it.
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing And Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0) And (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0) Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing And (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0) Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0) And Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        End If
                    Next
                End If
                ' The rows that went moved the rest up, so the depth is measured again before
                ' blanks in E become 0.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("E" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("F" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        ' Only the Nothing test is used here, so blanks, empty strings and numeric
                        ' zeros get 0, while a string "0" stays as text.
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0
                        End If
                    Next
                End If
                ' Measured once more before F. The zeros just written into E lie at or above the
                ' old bottom row, so this gives the same depth as before.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("E" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("F" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        ' After this pass, every scanned row has a value in both E and F, and no
                        ' row is left where both are blank or zero.
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0
                        End If
                    Next
                End If
                ' Same ending as List: the sheet comes forward, A1 is active, and screen updating
                ' is on.
                Globals.ThisWorkbook.ActiveSheet.Select()
                Globals.ThisWorkbook.ActiveSheet.Activate()
                Globals.ThisWorkbook.ActiveSheet.Cells(1, 1).Select()
                Globals.ThisWorkbook.Application.ScreenUpdating = True
                Globals.ThisWorkbook.Application.ActiveCell.Offset(1, 0).Select()
                Globals.ThisWorkbook.Application.ActiveCell.Offset(-1, 0).Select()
            ElseIf Globals.ThisWorkbook.ActiveSheet.Name = "Matched" Then
                Globals.ThisWorkbook.ActiveSheet.Select()
                ' Matched covers A:K but, as in General Ledger, nothing is pasted back, so
                ' formulas stay.
                Globals.ThisWorkbook.ActiveSheet.Columns("A:K").Copy()
                With Globals.ThisWorkbook.ActiveSheet.Columns("A:K")
                    .Hyperlinks.Delete()
                    .EntireRow.Hidden = False
                    .EntireColumn.Hidden = False
                End With
                Globals.ThisWorkbook.Sheets.Application.CutCopyMode = False
                ' The depth here comes from A to D and H to J and leaves out E, F, G and K. If
                ' those seven columns end at row 20 and only E is filled down to row 25, rows 21
                ' to 25 are never tested, deleted or filled.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("H" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("I" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("J" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        ' Uses the same four-way blank-or-zero test as General Ledger, applied to
                        ' E and F.
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing And Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0) And (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0) Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing And (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0) Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0) And Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        End If
                    Next
                End If
                ' Measured again from the same seven columns, because the deletions shifted rows
                ' up.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("H" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("I" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("J" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0
                        End If
                    Next
                End If
                ' E is not among the counted columns, so filling E cannot change the depth, and
                ' this repeats the previous result.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("H" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("I" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("J" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0
                        End If
                    Next
                End If

                Globals.ThisWorkbook.ActiveSheet.Select()
                Globals.ThisWorkbook.ActiveSheet.Activate()
                Globals.ThisWorkbook.ActiveSheet.Cells(1, 1).Select()
                Globals.ThisWorkbook.ActiveSheet.Cells(1, 1).Select()
                ' Screen updating is turned on here as in every branch, before the A2 and back
                ' step that leaves A1 active.
                Globals.ThisWorkbook.Application.ScreenUpdating = True
                Globals.ThisWorkbook.Application.ActiveCell.Offset(1, 0).Select()
                Globals.ThisWorkbook.Application.ActiveCell.Offset(-1, 0).Select()
            ElseIf Globals.ThisWorkbook.ActiveSheet.Name = "Unmatched" Then
                Globals.ThisWorkbook.ActiveSheet.Select()
                Globals.ThisWorkbook.ActiveSheet.Columns("A:I").Copy()
                With Globals.ThisWorkbook.ActiveSheet.Columns("A:I")
                    .Hyperlinks.Delete()
                    .EntireRow.Hidden = False
                    .EntireColumn.Hidden = False
                End With
                Globals.ThisWorkbook.Sheets.Application.CutCopyMode = False
                ' Only A to D set the depth here. With A to D ending at row 28 and E filled at row
                ' 30, rows 29 and 30 keep whatever E and F hold.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        ' Rows with both E and F blank or zero are removed, with zero text such as
                        ' "0" caught by the ElseIf tests.
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing And Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0) And (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0) Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing And (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0) Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0) And Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        End If
                    Next
                End If
                ' Each deleted row lay at or above the old bottom, so the depth shrinks by the
                ' number of rows removed.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0
                        End If
                    Next
                End If
                ' E and F are not counted in the depth, so the zeros written into E leave the
                ' result unchanged.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0
                        End If
                    Next
                End If

                Globals.ThisWorkbook.ActiveSheet.Select()
                Globals.ThisWorkbook.ActiveSheet.Activate()
                Globals.ThisWorkbook.ActiveSheet.Cells(1, 1).Select()
                ' Screen updating is switched on before the A2 and back step so the final
                ' selection is drawn.
                Globals.ThisWorkbook.Application.ScreenUpdating = True
                Globals.ThisWorkbook.Application.ActiveCell.Offset(1, 0).Select()
                Globals.ThisWorkbook.Application.ActiveCell.Offset(-1, 0).Select()
            Else
                ' Any other sheet name lands here and gets the Unmatched treatment step for step:
                ' A:I, depth from A to D, and E and F tested and filled. Running the method on an
                ' unrelated sheet therefore still deletes rows whose E and F are blank or zero.
                Globals.ThisWorkbook.ActiveSheet.Select()
                Globals.ThisWorkbook.ActiveSheet.Columns("A:I").Copy()
                With Globals.ThisWorkbook.ActiveSheet.Columns("A:I")
                    .Hyperlinks.Delete()
                    .EntireRow.Hidden = False
                    .EntireColumn.Hidden = False
                End With
                Globals.ThisWorkbook.Sheets.Application.CutCopyMode = False
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        ' Row 1 lies outside the scan, so a header with blank E and F is kept.
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing And Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0) And (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0) Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing And (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0) Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        ElseIf (IsNumeric(Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value) AndAlso Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0) And Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            seleccion = Globals.ThisWorkbook.ActiveSheet.Cells(i, 5)
                            seleccion.EntireRow.Delete()
                        End If
                    Next
                End If
                ' Measured again after the deletions, before blanks in E become 0.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 5).Value = 0
                        End If
                    Next
                End If
                ' Filling E cannot move the last row of A to D, so this gives the same depth as
                ' the measure above.
                totalfilas = formula.Max(Globals.ThisWorkbook.ActiveSheet.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("C" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, Globals.ThisWorkbook.ActiveSheet.Range("D" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)
                If totalfilas > 1 Then
                    For i = totalfilas To 2 Step -1
                        If i > totalfilas Then Exit For
                        ' Ends the fill, leaving every scanned row with a value in both E and F.
                        If Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = Nothing Then
                            Globals.ThisWorkbook.ActiveSheet.Cells(i, 6).Value = 0
                        End If
                    Next
                End If

                ' Brings the sheet forward and finishes with A1 active, as in the other branches.
                Globals.ThisWorkbook.ActiveSheet.Select()
                Globals.ThisWorkbook.ActiveSheet.Activate()
                Globals.ThisWorkbook.ActiveSheet.Cells(1, 1).Select()
                Globals.ThisWorkbook.Application.ScreenUpdating = True
                Globals.ThisWorkbook.Application.ActiveCell.Offset(1, 0).Select()
                Globals.ThisWorkbook.Application.ActiveCell.Offset(-1, 0).Select()
            End If
            ' Every branch reaches this line, so seguir is read only once, and a change made to it
            ' during the branch has no effect.
            Exit Sub
        End While
    End Sub

End Module
