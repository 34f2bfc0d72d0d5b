Imports System.Drawing
Imports ClosedXML.Excel
Imports Xunit

Public Class ReglasTests

    <Fact>
    Public Sub Pair_rules_1_to_4_match_in_order_and_each_one_s_own_condition_stops_a_pair()
        Usuario(Sub()
                    General_Ledger.My.Settings.Check1 = True
                    General_Ledger.My.Settings.Check2 = True
                    General_Ledger.My.Settings.Check3 = True
                    General_Ledger.My.Settings.Check4 = True
                    Dim cinta = Abrir()
                    ' Each pair that a rule's condition stops is matched by the next rule, but for the last
                    ' two: other dates and other references, and empty references that are no match.
                    Pegar("General Ledger",
                          {#1/1/2026#, 1, "INV", "", 10, 0, Nothing, "A", "B"},
                          {#1/1/2026#, 2, "PAY", "", 0, 10, Nothing, "A", "B"},
                          {#1/2/2026#, 3, "INV", "", 20, 0, Nothing, "C", "D"},
                          {#1/3/2026#, 4, "PAY", "", 0, 20, Nothing, "C", "D"},
                          {#1/4/2026#, 5, "INV", "", 30, 0, Nothing, "E", "F"},
                          {#1/5/2026#, 6, "PAY", "", 0, 30, Nothing, "E", "G"},
                          {#1/6/2026#, 7, "INV", "", 40, 0, Nothing, "H", "I"},
                          {#1/6/2026#, 8, "PAY", "", 0, 40, Nothing, "J", "K"},
                          {#1/7/2026#, 9, "INV", "", 50, 0, Nothing, "L", "M"},
                          {#1/8/2026#, 10, "PAY", "", 0, 50, Nothing, "N", "O"},
                          {#1/9/2026#, 11, "INV", "", 60, 0},
                          {#1/10/2026#, 12, "PAY", "", 0, 60})
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                    ' Each pair takes the number of the first rule that matched it, and MATCH
                    ' numbers the pairs in rule order.
                    Assert.Equal({"NR.|RULE|MATCH", "1|1|1", "2|1|1", "3|2|2", "4|2|2", "5|3|3", "6|3|3", "7|4|4", "8|4|4"}, Hoja("Matched", 2, 10, 11))
                    Assert.Equal({"NR.", "9", "10", "11", "12"}, Hoja("Unmatched", 2))
                End Sub)
    End Sub

    <Fact>
    Public Sub Group_rules_6_to_9_move_a_balanced_group_whole_and_leave_one_off_by_more_than_the_tolerance()
        Usuario(Sub()
                    General_Ledger.My.Settings.Check6 = True
                    General_Ledger.My.Settings.Check7 = "True"
                    General_Ledger.My.Settings.Check8 = True
                    General_Ledger.My.Settings.Check9 = True
                    General_Ledger.My.Settings.Text1 = 0.05
                    Dim cinta = Abrir()
                    ' Rule 6: P/Q rows 1 and 4 (30 + 70 = 100) against row 5's 100.03, which is
                    ' off by 0.03. Rule 7: REFERENCE 1 S, where 50 against 40 + 10 balances even
                    ' though REFERENCE 2 is T or Z. Rule 8: REFERENCE 2 W, 25 against 25.01. Rule
                    ' 9: the three rows dated 2/9, 15 against 5 + 10. Rows 12 and 13 are off by
                    ' 0.10, which is over the tolerance.
                    Pegar("General Ledger",
                          {#2/1/2026#, 1, "INV", "", 30, 0, Nothing, "P", "Q"},
                          {#2/1/2026#, 2, "INV", "", 50, 0, Nothing, "S", "T"},
                          {#2/2/2026#, 3, "PAY", "", 0, 40, Nothing, "S", "T"},
                          {#2/3/2026#, 4, "INV", "", 70, 0, Nothing, "P", "Q"},
                          {#2/4/2026#, 5, "PAY", "", 0, 100.03, Nothing, "P", "Q"},
                          {#2/5/2026#, 6, "PAY", "", 0, 10, Nothing, "S", "Z"},
                          {#2/6/2026#, 7, "INV", "", 25, 0, Nothing, "U", "W"},
                          {#2/7/2026#, 8, "PAY", "", 0, 25.01, Nothing, "V", "W"},
                          {#2/9/2026#, 9, "INV", "", 15, 0},
                          {#2/9/2026#, 10, "PAY", "", 0, 5},
                          {#2/9/2026#, 11, "PAY", "", 0, 10},
                          {#2/10/2026#, 12, "INV", "", 80, 0, Nothing, "X"},
                          {#2/10/2026#, 13, "PAY", "", 0, 79.9, Nothing, "X"})
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                    ' Rows are listed group by group in rule order, and each whole group shares
                    ' one MATCH number.
                    Assert.Equal({"NR.|RULE|MATCH", "1|6|1", "4|6|1", "5|6|1", "2|7|2", "3|7|2", "6|7|2", "7|8|3", "8|8|3", "9|9|4", "10|9|4", "11|9|4"}, Hoja("Matched", 2, 10, 11))
                    Assert.Equal({"NR.", "12", "13"}, Hoja("Unmatched", 2))
                End Sub)
    End Sub

    <Fact>
    Public Sub Rule_10_fills_yellow_the_unmatched_amounts_that_stand_in_both_amount_columns()
        Usuario(Sub()
                    General_Ledger.My.Settings.Check10 = True
                    Dim cinta = Abrir()
                    ' With only rule 10 ticked, nothing pairs, so all four rows land in Unmatched.
                    ' Only 100 stands as both a debit and a credit, while 40 and 60 each stand
                    ' once.
                    Pegar("General Ledger",
                          {#3/1/2026#, 1, "INV", "", 100, 0},
                          {#3/2/2026#, 2, "PAY", "", 0, 100},
                          {#3/3/2026#, 3, "INV", "", 40, 0},
                          {#3/4/2026#, 4, "PAY", "", 0, 60})
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                    Using libro As New XLWorkbook(Documento)
                        ' The Unmatched sheet is read from the saved file, keeping the addresses
                        ' of cells filled yellow. The zeros in column F are not filled even though
                        ' 0 also appears in the debit column.
                        Assert.Equal({"E2", "F3"}, libro.Worksheet("Unmatched").CellsUsed().Where(Function(celda) celda.Style.Fill.BackgroundColor.Color.ToArgb() = Color.Yellow.ToArgb()).Select(Function(celda) celda.Address.ToStringRelative()))
                    End Using
                End Sub)
    End Sub

End Class
