Imports General_Ledger
Imports Xunit

Public Class PrepararLibroTests

    <Fact>
    Public Sub Clear_Workbook_answered_Yes_leaves_the_List_and_the_ledger_with_their_headers_alone()
        Usuario(Sub()
                    General_Ledger.My.Settings.Check5 = True
                    Dim cinta = Abrir()
                    Pegar("General Ledger", {#1/5/2026#, 1, "INV", "Invoice", 100, 0}, {#1/6/2026#, 2, "PAY", "Payment", 0, 100})
                    Pegar("List", {"ACME", "North"})
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                    ' Clear Workbook asks whether to clear the List as well, and Yes clears it.
                    Assert.Equal({"Do you want to delete data in List Sheet?"}, Pulsar(cinta.ButtonLimpiar, Responder("Yes")))
                    Globals.ThisWorkbook.Save()
                    ' Matched and Unmatched are gone, and List now stands ahead of the ledger.
                    Assert.Equal({"List", "General Ledger"}, Hojas())
                    ' The ledger keeps all nine headers and loses every data row.
                    Assert.Equal({"DATE|NR.|TYPE|DESCRIPTION|DEBIT|CREDIT|BALANCE|REFERENCE 1|REFERENCE 2"}, Hoja("General Ledger", 1, 2, 3, 4, 5, 6, 7, 8, 9))
                    Assert.Equal({"REFERENCE/LIST 1|REFERENCE/LIST 2"}, Hoja("List", 1, 2))
                End Sub,
                Sub()
                    ' Without a List sheet the clearing fails, and Excel's settings come back all the same.
                    Dim cinta = Abrir()
                    ' List is deleted in this session before Clear Workbook is clicked.
                    Globals.ThisWorkbook.Worksheets("List").Delete()
                    ' Without a List sheet, Clear Workbook throws an exception.
                    Assert.ThrowsAny(Of Exception)(Function() Pulsar(cinta.ButtonLimpiar))
                    Dim excel = Globals.ThisWorkbook.Application
                    ' Screen updating, events and alerts are all back on even though the clearing
                    ' threw.
                    Assert.True(excel.ScreenUpdating And excel.EnableEvents And excel.DisplayAlerts)
                    Assert.Equal(Microsoft.Office.Interop.Excel.XlCalculation.xlCalculationAutomatic, excel.Calculation)
                End Sub)
    End Sub

    <Fact>
    Public Sub Clear_Worksheet_clears_the_rows_below_the_header_of_the_active_sheet_only()
        Usuario(Sub()
                    Dim cinta = Abrir()
                    Pegar("General Ledger", {#1/5/2026#, 1, "INV", "Invoice", 100, 0})
                    Pegar("List", {"ACME", "North"})
                    Globals.ThisWorkbook.Worksheets("General Ledger").Activate()
                    ' Clear Worksheet acts on the active ledger and shows no message.
                    Assert.Empty(Pulsar(cinta.ButtonLimpiarHoja))
                    Globals.ThisWorkbook.Save()
                    Assert.Equal({"DATE|DEBIT"}, Hoja("General Ledger", 1, 5))
                    ' List keeps its data row because it was not the active sheet.
                    Assert.Equal({"REFERENCE/LIST 1|REFERENCE/LIST 2", "ACME|North"}, Hoja("List", 1, 2))
                End Sub)
    End Sub

    <Fact>
    Public Sub Delete_Empty_Rows_drops_rows_without_amounts_or_references_and_fills_the_blanks_with_zero()
        Usuario(Sub()
                    Dim cinta = Abrir()
                    ' Row 1 has a blank credit and row 4 a blank debit. Row 2 has no amounts at
                    ' all. Row 3 has zero on both sides. Row 5 has a dash as its debit.
                    Pegar("General Ledger",
                          {#1/5/2026#, 1, "INV", "Invoice", 100},
                          {#1/6/2026#, 2, "NOTE", "No amounts"},
                          {#1/7/2026#, 3, "ADJ", "Zero", 0, 0},
                          {#1/8/2026#, 4, "PAY", "Payment", Nothing, 50},
                          {#1/9/2026#, 5, "NOTE", "Dash", "-"})
                    ' List rows: ACME with a blank second column, a fully empty row, and a blank
                    ' first column beside North.
                    Pegar("List", {"ACME"}, {}, {Nothing, "North"})
                    Dim mayor = Globals.ThisWorkbook.Worksheets("General Ledger")
                    ' The ledger is filtered before the click, to check that the filter survives
                    ' it.
                    mayor.Range("A1").AutoFilter()
                    mayor.Activate()
                    Assert.Empty(Pulsar(cinta.ButtonEliminarFilas))
                    ' A filtered sheet keeps its filter; one without a filter is left without.
                    Assert.True(mayor.AutoFilterMode)
                    Globals.ThisWorkbook.Worksheets("List").Activate()
                    Assert.Empty(Pulsar(cinta.ButtonEliminarFilas))
                    ' List had no filter before the click and has none after it.
                    Assert.False(Globals.ThisWorkbook.Worksheets("List").AutoFilterMode)
                    Globals.ThisWorkbook.Save()
                    ' Rows 2 and 3 are dropped. The blanks in rows 1, 4 and 5 become 0.00, and row
                    ' 5's dash is kept as text.
                    Assert.Equal({"NR.|DEBIT|CREDIT", "1|100.00|0.00", "4|0.00|50.00", "5|-|0.00"}, Hoja("General Ledger", 2, 5, 6))
                    ' The empty row is dropped and each blank cell beside a value becomes 0.
                    Assert.Equal({"REFERENCE/LIST 1|REFERENCE/LIST 2", "ACME|0", "0|North"}, Hoja("List", 1, 2))
                End Sub)
    End Sub

End Class
