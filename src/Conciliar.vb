Imports Microsoft.Office.Interop.Excel

''' <summary>
''' The reconciliation of General Ledger by the rules chosen in the Matching Rules dialog, and what the
''' Reconcile button calls when a run fails.
''' </summary>
Module Conciliar

    ''' <summary>
    ''' The header rows that Limpieza writes, by sheet.
    ''' </summary>
    Private ReadOnly Encabezados As New Dictionary(Of String, String()) From {
        {"General Ledger", {"DATE", "NR.", "TYPE", "DESCRIPTION", "DEBIT", "CREDIT", "BALANCE", "REFERENCE 1", "REFERENCE 2"}},
        {"List", {"REFERENCE/LIST 1", "REFERENCE/LIST 2"}}}

    ''' <summary>
    ''' The Processing window, open while a run lasts.
    ''' </summary>
    Private ventana As Proceso

    ''' <summary>
    ''' During a run: the ledger's rows (A to I) still unmatched, and the matched ones with their rule
    ''' (J) and match number (K), in the order they matched.
    ''' </summary>
    Private pendientes As List(Of Object()), conciliadas As List(Of Object())

    Public Sub Valor_Parametros()

        parametro1 = parametro.CheckBox1.Checked
        parametro2 = parametro.CheckBox2.Checked
        parametro3 = parametro.CheckBox3.Checked
        parametro4 = parametro.CheckBox4.Checked
        parametro5 = parametro.CheckBox5.Checked
        parametro6 = parametro.CheckBox6.Checked
        parametro7 = parametro.CheckBox7.Checked
        parametro8 = parametro.CheckBox8.Checked
        parametro9 = parametro.CheckBox9.Checked
        parametro10 = parametro.CheckBox10.Checked
        parametro11 = parametro.CheckBox11.Checked

        If parametro.TextBoxTolerancia.Text = "" Then
            ValorTolerancia = 0
        Else
            ValorTolerancia = formula.Round(Double.Parse(parametro.TextBoxTolerancia.Text), 2)
        End If

    End Sub

    Public Sub ConciliadorMayor()

        Valor_Parametros()

        If Not (parametro1 Or parametro2 Or parametro3 Or parametro4 Or parametro5 Or parametro6 Or parametro7 Or parametro8 Or parametro9 Or parametro10) Then
            Throw New ApplicationException("Select at least one matching rule.")
        End If

        Dim mayor As Worksheet = Globals.ThisWorkbook.Worksheets("General Ledger")

        ' The last row is the highest last filled row among columns A to I.
        totalfilas = 1
        For j = 1 To 9
            totalfilas = formula.Max(totalfilas, mayor.Cells(Globals.ThisWorkbook.Application.Rows.Count, j).End(XlDirection.xlUp).Row)
        Next

        If totalfilas < 2 Then
            Throw New ApplicationException("There is no data to reconcile in General Ledger.")
        End If

        ventana = New Proceso()
        ventana.Show()
        ventana.Refresh()

        BorrarResultados()

        pendientes = New List(Of Object())
        For i = 2 To totalfilas
            Dim movimiento(8) As Object
            For j = 1 To 9
                movimiento(j - 1) = mayor.Cells(i, j).Value
            Next
            pendientes.Add(movimiento)
        Next

        If parametro11 = True Then
            RellenarReferencias()
        End If

        ' Each checked rule runs in the order of its number, on the rows that the rules before it left.
        conciliadas = New List(Of Object())
        contar = 0
        Dim reglas As Boolean() = {parametro1, parametro2, parametro3, parametro4, parametro5, parametro6, parametro7, parametro8, parametro9}
        For regla As Integer = 1 To 9
            If reglas(regla - 1) = True Then
                If regla <= 5 Then
                    ConciliarPares(regla)
                Else
                    ConciliarGrupos(regla)
                End If
            End If
        Next

        ' Unmatched is added first, so Matched stands between General Ledger and Unmatched.
        Dim hojaPendientes As Worksheet = Globals.ThisWorkbook.Worksheets.Add(After:=mayor)
        hojaPendientes.Name = "Unmatched"
        Escribir(hojaPendientes, mayor, pendientes)

        Dim hojaConciliadas As Worksheet = Globals.ThisWorkbook.Worksheets.Add(After:=mayor)
        hojaConciliadas.Name = "Matched"
        Escribir(hojaConciliadas, mayor, conciliadas)
        hojaConciliadas.Range("J1").Value = "RULE"
        hojaConciliadas.Range("K1").Value = "MATCH"

        If parametro10 = True Then
            ResaltarRepetidos(hojaPendientes)
        End If

        ' Only a completed run counts toward the testing period.
        My.Settings.Ejecucion = My.Settings.Ejecucion + 1
        My.Settings.Save()

        ventana.Close()
        ventana = Nothing

    End Sub

    ''' <summary>
    ''' Use List of References: a row whose REFERENCE 1 is empty takes the first value of List's column A
    ''' that stands in its DESCRIPTION; REFERENCE 2 likewise from column B.
    ''' </summary>
    Private Sub RellenarReferencias()

        Dim lista As Worksheet = Globals.ThisWorkbook.Worksheets("List")

        totalfilaslista = formula.Max(lista.Range("A" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row, lista.Range("B" & Globals.ThisWorkbook.Application.Rows.Count).End(XlDirection.xlUp).Row)

        ' List column j fills the reference at index 6 + j: H for A, I for B. Once filled, a reference
        ' keeps the first value that fitted.
        For j = 1 To 2
            For y = 2 To totalfilaslista
                referencia = lista.Cells(y, j).Value
                If Not referencia = Nothing Then
                    For Each movimiento As Object() In pendientes
                        If movimiento(6 + j) = Nothing And InStr(CStr(movimiento(3)), CStr(referencia)) > 0 Then
                            movimiento(6 + j) = referencia
                        End If
                    Next
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Rules 1 to 5: top to bottom, each debit row takes the first other credit row still unmatched
    ''' whose CREDIT passes the tolerance test against its DEBIT and that the rule's own condition lets
    ''' through. The pair moves, the debit row first, under the next match number.
    ''' </summary>
    Private Sub ConciliarPares(regla As Integer)

        Dim movida(pendientes.Count - 1) As Boolean

        For x = 0 To pendientes.Count - 1
            If Not movida(x) And CDbl(pendientes(x)(4)) <> 0 Then
                For y = 0 To pendientes.Count - 1
                    If y <> x And Not movida(y) And CDbl(pendientes(y)(5)) <> 0 Then
                        If EnTolerancia(CDbl(pendientes(x)(4)), CDbl(pendientes(y)(5))) And Coinciden(regla, pendientes(x), pendientes(y)) Then
                            contar = contar + 1
                            Mover(pendientes(x), regla)
                            Mover(pendientes(y), regla)
                            movida(x) = True
                            movida(y) = True
                            Exit For
                        End If
                    End If
                Next
            End If
        Next

        pendientes = pendientes.Where(Function(movimiento, indice) Not movida(indice)).ToList()

    End Sub

    ''' <summary>
    ''' Rules 6 to 9: the unmatched rows that share the rule's key form a group. A group with a debit row
    ''' and a credit row whose DEBIT and CREDIT totals pass the tolerance test moves whole, in sheet
    ''' order, under one match number.
    ''' </summary>
    Private Sub ConciliarGrupos(regla As Integer)

        Dim vista(pendientes.Count - 1) As Boolean, movida(pendientes.Count - 1) As Boolean

        For x = 0 To pendientes.Count - 1
            ' A row whose key cells are empty shares no key, not even with itself.
            If Not vista(x) And Coinciden(regla, pendientes(x), pendientes(x)) Then
                Dim grupo As New List(Of Integer)
                For y = x To pendientes.Count - 1
                    If Coinciden(regla, pendientes(x), pendientes(y)) Then
                        grupo.Add(y)
                        vista(y) = True
                    End If
                Next
                Dim debitos = grupo.Sum(Function(miembro) CDbl(pendientes(miembro)(4)))
                Dim creditos = grupo.Sum(Function(miembro) CDbl(pendientes(miembro)(5)))
                If grupo.Any(Function(miembro) CDbl(pendientes(miembro)(4)) <> 0) And grupo.Any(Function(miembro) CDbl(pendientes(miembro)(5)) <> 0) And EnTolerancia(debitos, creditos) Then
                    contar = contar + 1
                    For Each miembro As Integer In grupo
                        Mover(pendientes(miembro), regla)
                        movida(miembro) = True
                    Next
                End If
            End If
        Next

        pendientes = pendientes.Where(Function(movimiento, indice) Not movida(indice)).ToList()

    End Sub

    Private Function EnTolerancia(debito As Double, credito As Double) As Boolean
        Return formula.Round(Math.Abs(debito - credito), 2) <= ValorTolerancia
    End Function

    ''' <summary>
    ''' The rule's own condition on two rows: the cells that it compares must not be empty and must hold
    ''' the same value. A is DATE (0), H is REFERENCE 1 (7), I is REFERENCE 2 (8); rule 5 compares none.
    ''' </summary>
    Private Function Coinciden(regla As Integer, fila1 As Object(), fila2 As Object()) As Boolean
        Select Case regla
            Case 1
                Return Iguales(fila1(0), fila2(0)) And Iguales(fila1(7), fila2(7)) And Iguales(fila1(8), fila2(8))
            Case 2, 6
                Return Iguales(fila1(7), fila2(7)) And Iguales(fila1(8), fila2(8))
            Case 3
                Return Iguales(fila1(7), fila2(7)) Or Iguales(fila1(8), fila2(8))
            Case 4, 9
                Return Iguales(fila1(0), fila2(0))
            Case 7
                Return Iguales(fila1(7), fila2(7))
            Case 8
                Return Iguales(fila1(8), fila2(8))
            Case Else
                Return True
        End Select
    End Function

    Private Function Iguales(celda1 As Object, celda2 As Object) As Boolean
        Return Not celda1 = Nothing AndAlso Not celda2 = Nothing AndAlso celda1.Equals(celda2)
    End Function

    ''' <summary>
    ''' Adds the row to Matched with its rule and the current match number.
    ''' </summary>
    Private Sub Mover(fila As Object(), regla As Integer)
        Dim conciliada(10) As Object
        fila.CopyTo(conciliada, 0)
        conciliada(9) = regla
        conciliada(10) = contar
        conciliadas.Add(conciliada)
    End Sub

    ''' <summary>
    ''' Writes General Ledger's header row and the rows below it, with the ledger's formats.
    ''' </summary>
    Private Sub Escribir(hoja As Worksheet, mayor As Worksheet, filas As List(Of Object()))

        For j = 1 To 9
            hoja.Cells(1, j).Value = mayor.Cells(1, j).Value
        Next

        For i = 1 To filas.Count
            For j = 1 To filas(i - 1).Length
                hoja.Cells(i + 1, j).Value = filas(i - 1)(j - 1)
            Next
        Next

        hoja.Range("A1:K1").Font.Bold = True
        hoja.Columns("A").NumberFormat = "m/d/yyyy"
        hoja.Columns("E:G").NumberFormat = "#,##0.00"

    End Sub

    ''' <summary>
    ''' Rule 10: in Unmatched, each DEBIT other than 0 that also stands in the CREDIT column, and each such
    ''' CREDIT, is filled yellow.
    ''' </summary>
    Private Sub ResaltarRepetidos(hoja As Worksheet)

        totalfilas = pendientes.Count + 1

        ' Column j is looked up in the other amount column, 11 - j: F for E, E for F.
        For i = 2 To totalfilas
            For j = 5 To 6
                valorCelda1 = hoja.Cells(i, j).Value
                If valorCelda1 <> 0 Then
                    ValorRepetido = formula.CountIf(hoja.Range(hoja.Cells(2, 11 - j), hoja.Cells(totalfilas, 11 - j)), valorCelda1)
                    If ValorRepetido > 0 Then
                        hoja.Cells(i, j).Interior.Color = RGB(255, 255, 0)
                    End If
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Removes the Matched and Unmatched sheets, where they stand.
    ''' </summary>
    Private Sub BorrarResultados()

        For Each nombre In {"Matched", "Unmatched"}
            contarhojas = Globals.ThisWorkbook.Worksheets.Count
            For i = 1 To contarhojas
                If Globals.ThisWorkbook.Worksheets(i).Name = nombre Then
                    Globals.ThisWorkbook.Worksheets(i).Delete()
                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Adds General Ledger or List, where the workbook lacks it, at the end with its header row, and
    ''' tells the user which sheet was added.
    ''' </summary>
    Public Sub FaltaHojas()

        For Each hoja In Encabezados
            Dim existe As Boolean = False
            For indice As Integer = 1 To Globals.ThisWorkbook.Worksheets.Count
                If Globals.ThisWorkbook.Worksheets(indice).Name = hoja.Key Then existe = True
            Next
            If Not existe Then
                Dim nueva As Worksheet = Globals.ThisWorkbook.Worksheets.Add(After:=Globals.ThisWorkbook.Worksheets(Globals.ThisWorkbook.Worksheets.Count))
                nueva.Name = hoja.Key
                For columna As Integer = 1 To hoja.Value.Length
                    nueva.Cells(1, columna).Value = hoja.Value(columna - 1)
                Next
                MsgBox("The sheet " & hoja.Key & " was missing, so it has been added with its headers.", MsgBoxStyle.Exclamation, "General Ledger")
            End If
        Next

    End Sub

    ''' <summary>
    ''' Tells the user which sheet's header row differs from the one expected, and what is expected.
    ''' </summary>
    Public Sub FaltaEncabezados()

        For Each hoja In Encabezados
            For columna As Integer = 1 To hoja.Value.Length
                If CStr(Globals.ThisWorkbook.Worksheets(hoja.Key).Cells(1, columna).Value) <> hoja.Value(columna - 1) Then
                    MsgBox("The sheet " & hoja.Key & " must have these headers in row 1: " & String.Join(", ", hoja.Value) & ".", MsgBoxStyle.Exclamation, "General Ledger")
                    Exit For
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' After a failed run: closes the Processing window, removes the Matched and Unmatched sheets, and
    ''' activates General Ledger where it stands.
    ''' </summary>
    Public Sub SiHayError()

        If ventana IsNot Nothing Then
            ventana.Close()
            ventana = Nothing
        End If

        BorrarResultados()

        For i = 1 To Globals.ThisWorkbook.Worksheets.Count
            If Globals.ThisWorkbook.Worksheets(i).Name = "General Ledger" Then
                Globals.ThisWorkbook.Worksheets(i).Activate()
            End If
        Next

    End Sub

End Module
