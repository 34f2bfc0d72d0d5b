Imports ClosedXML.Excel
Imports General_Ledger
Imports Xunit

Public Class ConciliarTests

    <Fact>
    Public Sub Reconcile_moves_pairs_of_equal_amounts_within_the_tolerance_to_Matched()
        Usuario(Sub()
                    ' Check5 selects rule 5, which the RULE column later shows, and Text1 is the
                    ' tolerance, so amounts may differ by at most 0.05.
                    General_Ledger.My.Settings.Check5 = True
                    General_Ledger.My.Settings.Text1 = 0.05
                    Dim cinta = Abrir()
                    ' Rows 1 and 2 differ by 0.04, which is within 0.05, so they pair. Rows 3 and
                    ' 4 are equal at 50. Row 5 has zero on both sides. Rows 6 and 7 differ by
                    ' 0.06, which is over the tolerance.
                    Pegar("General Ledger",
                          {#1/5/2026#, 1, "INV", "Invoice A", 100, Nothing, Nothing, "R1", "X"},
                          {#1/6/2026#, 2, "PAY", "Payment A", Nothing, 100.04, Nothing, "R1", "X"},
                          {#1/7/2026#, 3, "INV", "Invoice B", 50, 0},
                          {#1/8/2026#, 4, "PAY", "Payment B", 0, 50},
                          {#1/9/2026#, 5, "ADJ", "Nothing", 0, 0},
                          {#1/10/2026#, 6, "INV", "Invoice C", 70},
                          {#1/11/2026#, 7, "PAY", "Payment C", Nothing, 70.06})
                    ' An empty result means the click raised no message.
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                    ' Reconcile puts Matched and Unmatched after the ledger and ahead of List.
                    Assert.Equal({"General Ledger", "Matched", "Unmatched", "List"}, Hojas())
                    ' The column numbers pick DATE, NR., DEBIT, CREDIT, REFERENCE 2, RULE and
                    ' MATCH. Amounts come out with two decimals and a blank amount stays blank.
                    ' MATCH numbers the pairs 1 and 2 in ledger order.
                    Assert.Equal({"DATE|NR.|DEBIT|CREDIT|REFERENCE 2|RULE|MATCH", "1/5/2026|1|100.00||X|5|1", "1/6/2026|2||100.04|X|5|1", "1/7/2026|3|50.00|0.00||5|2", "1/8/2026|4|0.00|50.00||5|2"}, Hoja("Matched", 1, 2, 5, 6, 9, 10, 11))
                    ' Row 5, with zero on both sides, is neither paired nor dropped. Row 6's 70
                    ' and row 7's 70.06 stay apart because they differ by 0.06.
                    Assert.Equal({"DATE|NR.|DEBIT|CREDIT", "1/9/2026|5|0.00|0.00", "1/10/2026|6|70.00|", "1/11/2026|7||70.06"}, Hoja("Unmatched", 1, 2, 5, 6))
                    ' The ledger still holds its header and all seven rows, so Reconcile copies
                    ' rows to the result sheets rather than moving them.
                    Assert.Equal(8, Hoja("General Ledger", 2).Length)
                    ' Ejecucion counts the successful runs: one here.
                    Assert.Equal(1, General_Ledger.My.Settings.Ejecucion)
                End Sub)
    End Sub

    <Fact>
    Public Sub The_List_fills_an_empty_reference_with_its_first_value_that_stands_in_the_description()
        Usuario(Sub()
                    General_Ledger.My.Settings.Check2 = True
                    ' Check11 makes Reconcile fill empty references from the List before rule 2
                    ' pairs rows.
                    General_Ledger.My.Settings.Check11 = True
                    Dim cinta = Abrir()
                    Pegar("List", {"ACME", "North"}, {"CME", "South"})
                    ' Row 3's REFERENCE 1 becomes CME and its REFERENCE 2 stays empty, since
                    ' neither North nor South is in "Refund CME". Row 2 gets ACME even though CME
                    ' also stands in "ACME", because ACME comes first. Row 2 keeps its own North
                    ' although South is in its description.
                    Pegar("General Ledger",
                          {#1/5/2026#, 1, "INV", "Invoice ACME North", 100, 0},
                          {#1/6/2026#, 2, "PAY", "Payment ACME South", 0, 100, Nothing, Nothing, "North"},
                          {#1/7/2026#, 3, "PAY", "Refund CME", 0, 100})
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                    ' Rows 1 and 2 now share ACME and North, so rule 2 pairs them.
                    Assert.Equal({"NR.|REFERENCE 1|REFERENCE 2|RULE", "1|ACME|North|2", "2|ACME|North|2"}, Hoja("Matched", 2, 8, 9, 10))
                    Assert.Equal({"NR.|REFERENCE 1|REFERENCE 2", "3|CME|"}, Hoja("Unmatched", 2, 8, 9))
                End Sub)
    End Sub

    <Fact>
    Public Sub The_third_Reconcile_of_a_user_ends_the_testing_period_and_removes_the_results()
        ' Each Sub given to Usuario is a separate opening. This first one runs Reconcile twice, so
        ' the first click in the next one is the third run.
        Usuario(Sub()
                    General_Ledger.My.Settings.Check5 = True
                    Dim cinta = Abrir()
                    Pegar("General Ledger", {#1/5/2026#, 1, "INV", "Invoice", 100, 0}, {#1/6/2026#, 2, "PAY", "Payment", 0, 100})
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                End Sub,
                Sub()
                    Dim cinta = Abrir()
                    ' The third click shows the end-of-testing message, answered with OK.
                    Assert.Equal({"Finished your testing period." & vbCr & "Contact with us." & vbCr & "contact@vendor.example"}, Pulsar(cinta.ButtonConciliar, Responder("OK")))
                    ' Matched and Unmatched from the earlier runs are removed, leaving only the
                    ' ledger and List.
                    Assert.Equal({"General Ledger", "List"}, Hojas())
                    ' The refused third run is not counted, so Ejecucion stays at 2.
                    Assert.Equal(2, General_Ledger.My.Settings.Ejecucion)
                End Sub)
    End Sub

    <Fact>
    Public Sub Reconcile_asks_for_a_rule_and_for_data_and_a_failed_run_removes_the_results_and_counts_nothing()
        Usuario(Sub()
                    Dim cinta = Abrir()
                    Pegar("General Ledger", {#1/5/2026#, 1, "INV", "Invoice", 100, 0}, {#1/6/2026#, 2, "PAY", "Payment", 0, 100})
                    ' With no rule ticked, Reconcile stops with this message.
                    Assert.Equal({"Select at least one matching rule."}, Pulsar(cinta.ButtonConciliar, Responder("OK")))
                    ' Ticking the box in the rules dialog is enough for the next click to run.
                    Dialogo().CheckBox5.Checked = True
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                    Globals.ThisWorkbook.Worksheets("General Ledger").Range("A2:F3").Clear()
                    Globals.ThisWorkbook.Worksheets("List").Activate()
                    ' Reconcile is clicked here while List is the active sheet.
                    Assert.Equal({"There is no data to reconcile in General Ledger."}, Pulsar(cinta.ButtonConciliar, Responder("OK")))
                    ' The failed run removes the result sheets that the earlier successful run had
                    ' made.
                    Assert.Equal({"General Ledger", "List"}, Hojas())
                    ' After the failure, General Ledger is the active sheet again.
                    Assert.Equal("General Ledger", Globals.ThisWorkbook.ActiveSheet.Name)
                    ' Only the earlier successful run is counted.
                    Assert.Equal(1, General_Ledger.My.Settings.Ejecucion)
                End Sub)
    End Sub

    <Fact>
    Public Sub A_failed_Reconcile_adds_the_missing_List_and_names_the_headers_that_General_Ledger_lacks()
        Usuario(Sub()
                    ' The workbook file is changed with ClosedXML before it is opened: List is
                    ' deleted and the DEBIT header in E1 becomes DEBE.
                    Using libro As New XLWorkbook(Documento)
                        libro.Worksheet("List").Delete()
                        libro.Worksheet("General Ledger").Cell("E1").Value = "DEBE"
                        libro.Save()
                    End Using
                    General_Ledger.My.Settings.Check5 = True
                    General_Ledger.My.Settings.Check11 = True
                    Dim cinta = Abrir()
                    ' Hoja2 is Nothing when the workbook opens without a List sheet.
                    Assert.Null(Globals.Hoja2)
                    Pegar("General Ledger", {#1/5/2026#, 1, "INV", "Invoice", 100, 0})
                    ' Three messages come in order, each answered OK. The header message names all
                    ' nine headers, not just the DEBIT header that was changed.
                    Assert.Equal({"The sheet List was missing, so it has been added with its headers.",
                                  "The sheet General Ledger must have these headers in row 1: DATE, NR., TYPE, DESCRIPTION, DEBIT, CREDIT, BALANCE, REFERENCE 1, REFERENCE 2.",
                                  "Invalid index."},
                                 Pulsar(cinta.ButtonConciliar, Responder("OK"), Responder("OK"), Responder("OK")))
                    Assert.Equal({"General Ledger", "List"}, Hojas())
                    ' The recreated List holds its header row only.
                    Assert.Equal({"REFERENCE/LIST 1|REFERENCE/LIST 2"}, Hoja("List", 1, 2))
                    ' Nothing is counted, because no run succeeded in this session.
                    Assert.Equal(0, General_Ledger.My.Settings.Ejecucion)
                End Sub)
    End Sub

End Class
