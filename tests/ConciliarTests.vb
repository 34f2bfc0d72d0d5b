Imports General_Ledger
Imports Xunit

Public Class ConciliarTests

    <Fact>
    Public Sub Reconcile_moves_pairs_of_equal_amounts_within_the_tolerance_to_Matched()
        Usuario(Sub()
                    General_Ledger.My.Settings.Check5 = True
                    General_Ledger.My.Settings.Text1 = 0.05
                    Dim cinta = Abrir()
                    Pegar("General Ledger",
                          {#1/5/2026#, 1, "INV", "Invoice A", 100, Nothing, Nothing, "R1", "X"},
                          {#1/6/2026#, 2, "PAY", "Payment A", Nothing, 100.04, Nothing, "R1", "X"},
                          {#1/7/2026#, 3, "INV", "Invoice B", 50, 0, Nothing},
                          {#1/8/2026#, 4, "PAY", "Payment B", 0, 50},
                          {#1/9/2026#, 5, "ADJ", "Nothing", 0, 0},
                          {#1/10/2026#, 6, "INV", "Invoice C", 70},
                          {#1/11/2026#, 7, "PAY", "Payment C", Nothing, 70.06})
                    Assert.Empty(Pulsar(cinta.ButtonConciliar))
                    Assert.Equal({"NR.|RULE|MATCH", "1|5|1", "2|5|1", "3|5|2", "4|5|2"}, Hoja("Matched", 2, 10, 11))
                    Assert.Equal({"NR.", "5", "6", "7"}, Hoja("Unmatched", 2))
                    Assert.Equal(1, General_Ledger.My.Settings.Ejecucion)
                End Sub)
    End Sub

End Class
