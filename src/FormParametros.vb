''' <summary>
''' Edits stored parameters: eleven check boxes and a tolerance between zero and one. Load fills the
''' controls from My.Settings. Each check box writes its state back to its setting the moment it
''' changes. The tolerance box filters keys as they are typed, refuses values out of range when it
''' loses focus, and on close is turned into ValorTolerancia and saved together with every other
''' setting. Both buttons call Conciliar.Valor_Parametros before closing, so both go through
''' FormClosing.
''' </summary>
Public Class FormParametros

    ''' <summary>
    ''' Cancel does the same as Aceptar: check box changes are already in My.Settings, and
    ''' FormClosing saves them whichever button is used.
    ''' </summary>
    Private Sub ButtonCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonCancelar.Click
        Conciliar.Valor_Parametros()
        Me.Close()
    End Sub

    Private Sub ButtonAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAceptar.Click
        Conciliar.Valor_Parametros()
        Me.Close()
    End Sub

    Private Sub TextBoxTolerancia_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxTolerancia.KeyPress
        ' Backspace is let through so typed digits can still be erased.
        If e.KeyChar = ChrW(Keys.Back) Then
            e.Handled = False
        Else
            ' Either separator key is swapped for the current culture's decimal separator, so
            ' typing "." under a culture that uses "," enters ",".
            If e.KeyChar = "." Or e.KeyChar = "," Then
                e.KeyChar = Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator
            End If

            ' After the swap only numeric characters and the two separators pass. More than one
            ' separator can still be typed, which is why Validating and FormClosing fall back when
            ' parsing fails.
            If Not Char.IsNumber(e.KeyChar) And e.KeyChar <> "." And e.KeyChar <> "," Then
                e.Handled = True
                MsgBox("Enter only numeric values.", MsgBoxStyle.Exclamation)
            End If
        End If
    End Sub

    Private Sub TextBoxTolerancia_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxTolerancia.Validating
        ' An empty box counts as zero, which is inside the allowed range.
        If parametro.TextBoxTolerancia.Text = "" Then
            ValorTolerancia = 0
        Else
            ' Text that Double.TryParse cannot read, such as a lone separator, is refused like a
            ' value out of range.
            If Not Double.TryParse(parametro.TextBoxTolerancia.Text, ValorTolerancia) Then ValorTolerancia = -1
        End If

        ' Both limits are inclusive: 0 and 1 pass, 1.5 or the -1 set for unreadable text is
        ' refused. Cancelling keeps focus in the box until the value is fixed.
        If ValorTolerancia > 1 Or ValorTolerancia < 0 Then
            MsgBox("Tolerance amount must be greater than or equal to ZERO and less than or equal to ONE.", MsgBoxStyle.Exclamation)
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Each check box handler mirrors Checked into its own setting. Assigning Checked in Load also
    ''' fires these handlers, which write back the value just read.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            My.Settings.Check1 = True
        Else
            My.Settings.Check1 = False
        End If
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = True Then
            My.Settings.Check2 = True
        Else
            My.Settings.Check2 = False
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            My.Settings.Check3 = True
        Else
            My.Settings.Check3 = False
        End If
    End Sub

    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        If CheckBox4.Checked = True Then
            My.Settings.Check4 = True
        Else
            My.Settings.Check4 = False
        End If
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked = True Then
            My.Settings.Check5 = True
        Else
            My.Settings.Check5 = False
        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            My.Settings.Check6 = True
        Else
            My.Settings.Check6 = False
        End If
    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked = True Then
            ' Check7 is stored as text. Load reads it back with CBool, so both sides must keep the
            ' "True"/"False" form.
            My.Settings.Check7 = CStr(True)
        Else
            My.Settings.Check7 = CStr(False)
        End If
    End Sub

    Private Sub CheckBox8_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked = True Then
            My.Settings.Check8 = True
        Else
            My.Settings.Check8 = False
        End If
    End Sub

    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            My.Settings.Check9 = True
        Else
            My.Settings.Check9 = False
        End If
    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        If CheckBox10.Checked = True Then
            My.Settings.Check10 = True
        Else
            My.Settings.Check10 = False
        End If
    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        If CheckBox11.Checked = True Then
            My.Settings.Check11 = True
        Else
            My.Settings.Check11 = False
        End If
    End Sub

    Private Sub FormParametros_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' An empty box is shown and saved as zero.
        If parametro.TextBoxTolerancia.Text = "" Then
            ValorTolerancia = 0
            parametro.TextBoxTolerancia.Text = "0.00"
            My.Settings.Text1 = Double.Parse(Me.TextBoxTolerancia.Text)
        Else
            ' The dialog can close with text that cannot be read, such as a lone separator: the saved
            ' tolerance takes its place.
            If Not Double.TryParse(parametro.TextBoxTolerancia.Text, Nothing) Then parametro.TextBoxTolerancia.Text = My.Settings.Text1.ToString
            ' ValorTolerancia gets the value rounded by formula.Round to two places.
            ' My.Settings.Text1 keeps the parsed value without that rounding.
            ValorTolerancia = formula.Round(Double.Parse(parametro.TextBoxTolerancia.Text), 2)
            My.Settings.Text1 = Double.Parse(Me.TextBoxTolerancia.Text)
        End If
        ' Saves every setting, including the check boxes changed while the dialog was open.
        My.Settings.Save()
    End Sub

    Private Sub FormParametros_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CheckBox1.Checked = My.Settings.Check1
        Me.CheckBox2.Checked = My.Settings.Check2
        Me.CheckBox3.Checked = My.Settings.Check3
        Me.CheckBox4.Checked = My.Settings.Check4
        Me.CheckBox5.Checked = My.Settings.Check5
        Me.CheckBox6.Checked = My.Settings.Check6
        Me.CheckBox7.Checked = CBool(My.Settings.Check7)
        Me.CheckBox8.Checked = My.Settings.Check8
        Me.CheckBox9.Checked = My.Settings.Check9
        Me.CheckBox10.Checked = My.Settings.Check10
        Me.CheckBox11.Checked = My.Settings.Check11

        Me.TextBoxTolerancia.Text = My.Settings.Text1.ToString
        ' Shows the saved tolerance with two decimals and group separators, so 0.5 appears as
        ' "0.50" under a culture using ".".
        Me.TextBoxTolerancia.Text = Format(CDbl(Me.TextBoxTolerancia.Text), "#,##0.00")
    End Sub

End Class
