Imports General_Ledger
Imports Xunit

Public Class InicioTests

    <Fact>
    Public Sub Start_sets_the_host_items_and_copies_the_saved_settings_into_the_dialog()
        Usuario(Sub()
                    General_Ledger.My.Settings.Check3 = True
                    ' Check7 is a string setting, and "True" shows as a ticked box, as the
                    ' CheckBox7 assertion below confirms.
                    General_Ledger.My.Settings.Check7 = "True"
                    General_Ledger.My.Settings.Text1 = 0.25
                    Abrir()
                    Assert.Equal("General Ledger", Globals.Hoja1.InnerObject.Name)
                    Assert.Equal("List", Globals.Hoja2.InnerObject.Name)
                    Assert.True(Dialogo().CheckBox3.Checked)
                    Assert.True(Dialogo().CheckBox7.Checked)
                    ' A setting that was not set leaves its box unticked.
                    Assert.False(Dialogo().CheckBox5.Checked)
                    Assert.Equal("0.25", Dialogo().TextBoxTolerancia.Text)
                End Sub)
    End Sub

    <Fact>
    Public Sub Matching_Rules_refuses_a_tolerance_out_of_range_and_the_next_start_shows_what_was_saved()
        Usuario(Sub()
                    Dim cinta = Abrir()
                    ' Each handler given to Pulsar is applied in turn to the next window that
                    ' opens: the rules dialog, then the message box, and so on.
                    Dim mensajes = Pulsar(cinta.ButtonParametros,
                        Sub(dialogo)
                            Dim reglas = CType(dialogo, FormParametros)
                            reglas.CheckBox5.Checked = True
                            reglas.TextBoxTolerancia.Focus()
                            ' A tolerance of 5 is above the allowed maximum of 1, so the box
                            ' refuses it when focus leaves, and the OK answer that follows closes
                            ' the message.
                            reglas.TextBoxTolerancia.Text = "5"
                            ' Leaving the box validates it.
                            reglas.ButtonAceptar.Focus()
                        End Sub,
                        Responder("OK"),
                        Sub(dialogo)
                            Dim reglas = CType(dialogo, FormParametros)
                            ' A lone separator cannot be read.
                            reglas.TextBoxTolerancia.Text = "."
                            reglas.ButtonAceptar.Focus()
                        End Sub,
                        Responder("OK"),
                        Sub(dialogo)
                            Dim reglas = CType(dialogo, FormParametros)
                            ' A tolerance of 0.05 is within 0 to 1, so clicking Accept saves it
                            ' together with the ticked rule 5.
                            reglas.TextBoxTolerancia.Text = "0.05"
                            reglas.ButtonAceptar.PerformClick()
                        End Sub)
                    Assert.Equal({"Tolerance amount must be greater than or equal to ZERO and less than or equal to ONE.",
                                  "Tolerance amount must be greater than or equal to ZERO and less than or equal to ONE."}, mensajes)
                    Assert.True(General_Ledger.My.Settings.Check5)
                    ' Closed with text that cannot be read, the dialog keeps the saved tolerance.
                    Pulsar(cinta.ButtonParametros,
                        Sub(dialogo)
                            ' A lone comma cannot be read as a number either.
                            CType(dialogo, FormParametros).TextBoxTolerancia.Text = ","
                            dialogo.Close()
                        End Sub)
                    ' After the dialog closes, the saved tolerance is still the 0.05 from the
                    ' earlier Accept.
                    Assert.Equal(0.05, General_Ledger.My.Settings.Text1)
                End Sub,
                Sub()
                    ' A new opening shows that the settings were kept from the previous session.
                    Abrir()
                    Assert.True(Dialogo().CheckBox5.Checked)
                    Assert.Equal("0.05", Dialogo().TextBoxTolerancia.Text)
                End Sub,
                Sub()
                    ' Where the decimal separator is a comma, the dialog shows and saves the same tolerance.
                    Dim cultura = Threading.Thread.CurrentThread.CurrentCulture
                    ' Spanish culture uses a comma as its decimal separator.
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
                    Try
                        Dim cinta = Abrir()
                        ' Accepting without any edits must save back the same number that the
                        ' dialog shows.
                        Pulsar(cinta.ButtonParametros, Responder("Accept"))
                        ' The dialog shows 0.05 as "0,05" in this culture.
                        Assert.Equal("0,05", Dialogo().TextBoxTolerancia.Text)
                        Assert.Equal(0.05, General_Ledger.My.Settings.Text1)
                    Finally
                        ' The culture is restored so that later tests run under the culture they
                        ' started with.
                        Threading.Thread.CurrentThread.CurrentCulture = cultura
                    End Try
                End Sub)
    End Sub

End Class
