' Shared program-wide state: a parameters form instance, a tolerance, eleven Boolean flags plus
' seguir, Excel range and worksheet-function handles, and counters and cell holders any code may
' read or overwrite.
Imports Microsoft.Office.Interop.Excel
Imports System.Windows.Forms

Module Variables
    Public parametro As New FormParametros, ValorTolerancia As Double
    ''' <summary>
    ''' Only seguir starts True; the numbered flags start False.
    ''' </summary>
    Public parametro1 As Boolean, parametro2 As Boolean, parametro3 As Boolean, parametro4 As Boolean, parametro5 As Boolean, parametro6 As Boolean, parametro7 As Boolean, parametro8 As Boolean, parametro9 As Boolean, parametro10 As Boolean, parametro11 As Boolean, seguir As Boolean = True
    Public columna As Range = Globals.ThisWorkbook.Sheets.Application.Columns
    Public fila As Range = Globals.ThisWorkbook.Sheets.Application.Rows
    ''' <summary>
    ''' Read once when the module initializes, so it keeps that moment's selection rather than
    ''' following later changes.
    ''' </summary>
    Public seleccion As Range = Globals.ThisWorkbook.Sheets.Application.Selection
    Public formula As WorksheetFunction = Globals.ThisWorkbook.Application.WorksheetFunction
    Public i As Long, j As Long, x As Long, y As Long, contarhojas As Long, totalfilas As Long, totalfilaslista As Long
    Public referencia As Object, valorCelda1 As Object, valorCelda2 As Object, filaInicio As Long, filaFinal As Long, ReferenciaCelda1 As Object, ReferenciaCelda2 As Object
    Public ValorRepetido As Long, contar As Long, Respuesta As DialogResult
End Module
