' Ribbon handlers for the workbook. On load, the shared parametro form is filled from saved user
' settings. Each button runs one workbook routine with screen updating, automatic calculation,
' events and alerts switched off, and a Finally switches them back on even when the routine
' throws. The conciliate button also saves before and after its run; once the Ejecucion setting
' reaches 2 it deletes the Matched and Unmatched sheets instead of calling ConciliadorMayor.
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel


Public Class RibbonConciliar

    ''' <summary>
    ''' Runs once when the ribbon loads, so the form shows the saved choices the first time it
    ''' opens. Each CheckBoxN takes setting CheckN, and the tolerance box takes Text1.
    ''' </summary>
    Private Sub RibbonConciliar_Load(sender As Object, e As RibbonUIEventArgs) Handles MyBase.Load

        'El formulario se queda guardado en la variable global
        'y se carga con estas lineas
        parametro.CheckBox1.Checked = My.Settings.Check1
        parametro.CheckBox2.Checked = My.Settings.Check2
        parametro.CheckBox3.Checked = My.Settings.Check3
        parametro.CheckBox4.Checked = My.Settings.Check4
        parametro.CheckBox5.Checked = My.Settings.Check5
        parametro.CheckBox6.Checked = My.Settings.Check6
        parametro.CheckBox7.Checked = My.Settings.Check7
        parametro.CheckBox8.Checked = My.Settings.Check8
        parametro.CheckBox9.Checked = My.Settings.Check9
        parametro.CheckBox10.Checked = My.Settings.Check10
        parametro.CheckBox11.Checked = My.Settings.Check11
        parametro.TextBoxTolerancia.Text = My.Settings.Text1.ToString

    End Sub


    Private Sub ButtonParametros_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonParametros.Click

        Try

            ' The dialog is modal, so this handler waits until the user closes the form.
            parametro.ShowDialog()

        Catch ex As TypeInitializationException

            FaltaHojas()

        End Try

    End Sub

    Private Sub ButtonConciliar_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonConciliar.Click

        ' UseSystemSeparators is set to True below but the Finally does not reset it, so it stays
        ' on after the run.
        Globals.ThisWorkbook.Application.ScreenUpdating = False
        Globals.ThisWorkbook.Application.Calculation = XlCalculation.xlCalculationManual
        Globals.ThisWorkbook.Application.EnableEvents = False
        Globals.ThisWorkbook.Activate()
        ' This save stores the workbook as it was before ConciliadorMayor changes it.
        Globals.ThisWorkbook.Save()
        Globals.ThisWorkbook.Application.DisplayAlerts = False
        Globals.ThisWorkbook.Application.UseSystemSeparators = True

        Try

            ' Ejecucion at 0 or 1 runs the reconciliation; at 2 or more only the sheet removal
            ' below runs.
            If My.Settings.Ejecucion < 2 Then

                ConciliadorMayor()

            Else

                MsgBox("Finished your testing period." & Chr(13) & "Contact with us." & Chr(13) & "contact@vendor.example")
                Globals.ThisWorkbook.Activate()


                contarhojas = Globals.ThisWorkbook.Worksheets.Count
                ' Exit For matters because Delete shrinks the collection while contarhojas keeps
                ' the old count. With 5 sheets and Matched at index 3, going on to i = 5 would ask
                ' for a sheet that no longer exists.
                For i = 1 To contarhojas
                    If Globals.ThisWorkbook.Application.Worksheets(i).Name = "Matched" Then
                        Globals.ThisWorkbook.Application.Worksheets("Matched").Delete
                        Exit For
                    End If
                Next


                contarhojas = Globals.ThisWorkbook.Worksheets.Count
                For i = 1 To contarhojas
                    If Globals.ThisWorkbook.Application.Worksheets(i).Name = "Unmatched" Then
                        ' Excel matches sheet names without regard to case, so "UnMatched" finds
                        ' the sheet found as "Unmatched".
                        Globals.ThisWorkbook.Application.Worksheets("UnMatched").Delete
                        Exit For
                    End If
                Next
                Globals.ThisWorkbook.Application.Worksheets("General Ledger").Range("A1").Select
                Globals.ThisWorkbook.Activate()

            End If

        Catch ex As TypeInitializationException

            ' Catch clauses are tried in order, so type-initialization failures land here before
            ' the general Exception branch. The ApplicationException branch is the only one that
            ' skips FaltaHojas and FaltaEncabezados.
            FaltaHojas()
            FaltaEncabezados()

        Catch ex As AccessViolationException

            FaltaHojas()
            FaltaEncabezados()
            SiHayError()
            MsgBox(ex.Message)

        Catch ex As ApplicationException

            SiHayError()
            MsgBox(ex.Message)

        Catch ex As Exception

            FaltaHojas()
            FaltaEncabezados()
            SiHayError()
            MsgBox(ex.Message)

        Finally

            ' Runs on every exit path, including after an error message, and saves again so the
            ' workbook keeps the state the run left.
            Globals.ThisWorkbook.Application.ScreenUpdating = True
            Globals.ThisWorkbook.Application.Calculation = XlCalculation.xlCalculationAutomatic
            Globals.ThisWorkbook.Application.EnableEvents = True
            Globals.ThisWorkbook.Application.DisplayAlerts = True
            Globals.ThisWorkbook.Activate()
            Globals.ThisWorkbook.Save()
            Globals.ThisWorkbook.Application.Visible = True

        End Try

    End Sub

    Private Sub ButtonLimpiar_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonLimpiar.Click

        Globals.ThisWorkbook.Application.ScreenUpdating = False
        Globals.ThisWorkbook.Application.Calculation = XlCalculation.xlCalculationManual
        Globals.ThisWorkbook.Application.EnableEvents = False
        Globals.ThisWorkbook.Application.DisplayAlerts = False

        Try

            ' Unlike the conciliate button, these cleanup handlers do not save the workbook.
            PrepararLibro.LimpiarLibro()

        Catch ex As TypeInitializationException

            FaltaHojas()

        Finally

            Globals.ThisWorkbook.Application.ScreenUpdating = True
            Globals.ThisWorkbook.Application.Calculation = XlCalculation.xlCalculationAutomatic
            Globals.ThisWorkbook.Application.EnableEvents = True
            Globals.ThisWorkbook.Application.DisplayAlerts = True

        End Try

    End Sub

    Private Sub ButtonLimpiarHoja_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonLimpiarHoja.Click

        Globals.ThisWorkbook.Application.ScreenUpdating = False
        Globals.ThisWorkbook.Application.Calculation = XlCalculation.xlCalculationManual
        Globals.ThisWorkbook.Application.EnableEvents = False
        Globals.ThisWorkbook.Application.DisplayAlerts = False

        Try

            PrepararLibro.LimpiarHoja()

        Catch ex As TypeInitializationException

            FaltaHojas()

        Finally

            Globals.ThisWorkbook.Application.ScreenUpdating = True
            Globals.ThisWorkbook.Application.Calculation = XlCalculation.xlCalculationAutomatic
            Globals.ThisWorkbook.Application.EnableEvents = True
            Globals.ThisWorkbook.Application.DisplayAlerts = True

        End Try

    End Sub

    Private Sub ButtonEliminarFilas_Click(sender As Object, e As RibbonControlEventArgs) Handles ButtonEliminarFilas.Click

        Globals.ThisWorkbook.Application.ScreenUpdating = False
        Globals.ThisWorkbook.Application.Calculation = XlCalculation.xlCalculationManual
        Globals.ThisWorkbook.Application.EnableEvents = False
        Globals.ThisWorkbook.Application.DisplayAlerts = False

        Try

            ' With no Catch here, an exception still passes through the Finally, so Excel settings
            ' come back before it propagates.
            PrepararLibro.EliminarFilasVacias()

        Finally

            Globals.ThisWorkbook.Application.ScreenUpdating = True
            Globals.ThisWorkbook.Application.Calculation = XlCalculation.xlCalculationAutomatic
            Globals.ThisWorkbook.Application.EnableEvents = True
            Globals.ThisWorkbook.Application.DisplayAlerts = True

        End Try

    End Sub

End Class
