' Stand-in for the host, not Excel itself: the part of Excel's object model
' (Microsoft.Office.Interop.Excel) that General Ledger calls, with only those members. The workbook's
' cells, styles and file are handed to ClosedXML.
Imports System.Runtime.InteropServices
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    Public Enum XlCalculation
        xlCalculationAutomatic = -4105
        xlCalculationManual = -4135
    End Enum

    Public Enum XlHAlign
        xlHAlignCenter = -4108
    End Enum

    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum

    Public Enum XlDirection
        xlUp = -4162
    End Enum

    Public Enum XlPasteType
        xlPasteValues = -4163
    End Enum

    Public Enum XlPasteSpecialOperation
        xlPasteSpecialOperationNone = -4142
    End Enum

    ''' <summary>
    ''' Excel holding the one workbook that the host opened from a file.
    ''' </summary>
    Public Class Application
        Friend ReadOnly Libro As XLWorkbook
        Friend Activa As IXLWorksheet
        Friend Copiado As Range

        Friend Sub New(ruta As String)
            Libro = New XLWorkbook(ruta)
            Activa = If(Libro.Worksheets.FirstOrDefault(Function(hoja) hoja.TabActive), Libro.Worksheet(1))
            Worksheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property Worksheets As Sheets
        Public ReadOnly Property WorksheetFunction As New WorksheetFunction()
        Public Property ScreenUpdating As Boolean = True
        Public Property Calculation As XlCalculation = XlCalculation.xlCalculationAutomatic
        Public Property EnableEvents As Boolean = True
        Public Property DisplayAlerts As Boolean = True
        Public Property UseSystemSeparators As Boolean = True
        Public Property Visible As Boolean = True

        ''' <summary>
        ''' Setting False ends the pending copy.
        ''' </summary>
        Public WriteOnly Property CutCopyMode As Boolean
            Set(value As Boolean)
                If Not value Then Copiado = Nothing
            End Set
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return New Worksheet(Me, Activa)
            End Get
        End Property

        Public ReadOnly Property ActiveCell As Range
            Get
                Dim celda = If(Activa.ActiveCell, Activa.Cell(1, 1))
                Return New Range(ActiveSheet, celda.Address.RowNumber, celda.Address.ColumnNumber)
            End Get
        End Property

        ''' <summary>
        ''' The selection is kept as its active cell.
        ''' </summary>
        Public ReadOnly Property Selection As Range
            Get
                Return ActiveCell
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return New Range(ActiveSheet, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber, Recuento.Filas)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(ActiveSheet, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber, Recuento.Columnas)
            End Get
        End Property
    End Class

    Public Class Sheets
        Friend Sub New(application As Application)
            Me.Application = application
        End Sub

        Public ReadOnly Property Application As Application

        Public ReadOnly Property Count As Integer
            Get
                Return Application.Libro.Worksheets.Count
            End Get
        End Property

        ''' <summary>
        ''' A position counted from 1, or a name found ignoring case; anything else throws as Excel does.
        ''' </summary>
        Default Public ReadOnly Property Item(index As Object) As Worksheet
            Get
                Dim hoja As IXLWorksheet = Nothing
                If TypeOf index Is String Then
                    Application.Libro.TryGetWorksheet(CStr(index), hoja)
                ElseIf CInt(index) >= 1 AndAlso CInt(index) <= Count Then
                    hoja = Application.Libro.Worksheet(CInt(index))
                End If
                If hoja Is Nothing Then Throw New COMException("Invalid index.", &H8002000B)
                Return New Worksheet(Application, hoja)
            End Get
        End Property

        ''' <summary>
        ''' Adds a sheet named as Excel names it, right after After, and activates it.
        ''' </summary>
        Public Function Add(After As Worksheet) As Worksheet
            Dim numero = Count + 1
            While Application.Libro.Worksheets.Contains("Sheet" & numero)
                numero += 1
            End While
            Dim nueva = New Worksheet(Application, Application.Libro.Worksheets.Add("Sheet" & numero, After.XL.Position + 1))
            nueva.Activate()
            Return nueva
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly XL As IXLWorksheet

        Friend Sub New(application As Application, hoja As IXLWorksheet)
            Me.Application = application
            XL = hoja
        End Sub

        Friend ReadOnly Application As Application

        Public Property Name As String
            Get
                Return XL.Name
            End Get
            Set(value As String)
                XL.Name = value
            End Set
        End Property

        Public Sub Activate()
            Application.Activa = XL
        End Sub

        Public Sub [Select]()
            Activate()
        End Sub

        ''' <summary>
        ''' Never prompts; when the sheet was active, the one that takes its place becomes active.
        ''' </summary>
        Public Sub Delete()
            Dim posicion = XL.Position
            Dim activa = Application.Activa Is XL
            XL.Delete()
            If activa Then Application.Activa = Application.Libro.Worksheet(Math.Min(posicion, Application.Libro.Worksheets.Count))
        End Sub

        Public Sub Move(After As Worksheet)
            XL.Position = If(XL.Position <= After.XL.Position, After.XL.Position, After.XL.Position + 1)
        End Sub

        ''' <summary>
        ''' Setting False removes the sheet's filter and shows every row.
        ''' </summary>
        Public Property AutoFilterMode As Boolean
            Get
                Return XL.AutoFilter.IsEnabled
            End Get
            Set(value As Boolean)
                If Not value Then XL.AutoFilter.Clear()
            End Set
        End Property

        ''' <summary>
        ''' An address such as "A1:I1", or the two corner ranges.
        ''' </summary>
        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            If TypeOf Cell1 Is String Then
                Dim direccion = XL.Range(CStr(Cell1)).RangeAddress
                Return New Range(Me, direccion.FirstAddress.RowNumber, direccion.FirstAddress.ColumnNumber, direccion.LastAddress.RowNumber, direccion.LastAddress.ColumnNumber)
            End If
            Dim esquina1 As Range = Cell1, esquina2 As Range = If(Cell2, Cell1)
            Return New Range(Me, esquina1.Fila1, esquina1.Columna1, esquina2.Fila2, esquina2.Columna2)
        End Function

        ''' <summary>
        ''' One cell, or without arguments every cell of the sheet.
        ''' </summary>
        Public ReadOnly Property Cells(Optional RowIndex As Integer = 0, Optional ColumnIndex As Integer = 0) As Range
            Get
                If RowIndex = 0 Then Return New Range(Me, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
                Return New Range(Me, RowIndex, ColumnIndex)
            End Get
        End Property

        ''' <summary>
        ''' Whole columns by their letters, such as "A" or "E:G".
        ''' </summary>
        Public ReadOnly Property Columns(letras As String) As Range
            Get
                Dim partes = letras.Split(":"c)
                Return New Range(Me, 1, XLHelper.GetColumnNumberFromLetter(partes.First()), XLHelper.MaxRowNumber, XLHelper.GetColumnNumberFromLetter(partes.Last()), Recuento.Columnas)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' What Count counts.
    ''' </summary>
    Friend Enum Recuento
        Celdas
        Filas
        Columnas
    End Enum

    ''' <summary>
    ''' A rectangle of cells on one sheet.
    ''' </summary>
    Public Class Range
        Friend ReadOnly Hoja As Worksheet
        Friend ReadOnly Fila1 As Integer, Columna1 As Integer, Fila2 As Integer, Columna2 As Integer
        Private ReadOnly cuenta As Recuento

        Friend Sub New(hoja As Worksheet, fila As Integer, columna As Integer)
            Me.New(hoja, fila, columna, fila, columna)
        End Sub

        Friend Sub New(hoja As Worksheet, fila1 As Integer, columna1 As Integer, fila2 As Integer, columna2 As Integer, Optional cuenta As Recuento = Recuento.Celdas)
            Me.Hoja = hoja
            Me.Fila1 = fila1
            Me.Columna1 = columna1
            Me.Fila2 = fila2
            Me.Columna2 = columna2
            Me.cuenta = cuenta
        End Sub

        Friend ReadOnly Property XL As IXLRange
            Get
                Return Hoja.XL.Range(Fila1, Columna1, Fila2, Columna2)
            End Get
        End Property

        ''' <summary>
        ''' A style over whole rows or columns is kept by the rows or columns, so that cells written later
        ''' take it as in Excel.
        ''' </summary>
        Private ReadOnly Property Estilo As IXLStyle
            Get
                Dim todasLasFilas = Fila1 = 1 AndAlso Fila2 = XLHelper.MaxRowNumber
                Dim todasLasColumnas = Columna1 = 1 AndAlso Columna2 = XLHelper.MaxColumnNumber
                If todasLasFilas AndAlso todasLasColumnas Then Return Hoja.XL.Style
                If todasLasFilas Then Return Hoja.XL.Columns(Columna1, Columna2).Style
                If todasLasColumnas Then Return Hoja.XL.Rows(Fila1, Fila2).Style
                Return XL.Style
            End Get
        End Property

        Public ReadOnly Property Row As Integer
            Get
                Return Fila1
            End Get
        End Property

        ''' <summary>
        ''' Rows of a range of rows, columns of a range of columns, else cells.
        ''' </summary>
        Public ReadOnly Property Count As Long
            Get
                If cuenta = Recuento.Filas Then Return Fila2 - Fila1 + 1
                If cuenta = Recuento.Columnas Then Return Columna2 - Columna1 + 1
                Return CLng(Fila2 - Fila1 + 1) * (Columna2 - Columna1 + 1)
            End Get
        End Property

        ''' <summary>
        ''' The first cell's value: Nothing when empty, numbers as Double, dates as Date.
        ''' </summary>
        Public Property Value As Object
            Get
                Return Valor(Hoja.XL.Cell(Fila1, Columna1))
            End Get
            Set(value As Object)
                XL.Value = XLCellValue.FromObject(value)
            End Set
        End Property

        Friend Shared Function Valor(celda As IXLCell) As Object
            Dim contenido = celda.Value
            Select Case contenido.Type
                Case XLDataType.Blank
                    Return Nothing
                Case XLDataType.Number
                    Return contenido.GetNumber()
                Case XLDataType.DateTime
                    Return contenido.GetDateTime()
                Case XLDataType.Boolean
                    Return contenido.GetBoolean()
                Case Else
                    Return contenido.ToString()
            End Select
        End Function

        ''' <summary>
        ''' Values and formats alike.
        ''' </summary>
        Public Sub Clear()
            XL.Clear()
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Estilo.Font)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Interior(Estilo.Fill)
            End Get
        End Property

        ''' <summary>
        ''' Centered is the one alignment that the project sets.
        ''' </summary>
        Public WriteOnly Property HorizontalAlignment As XlHAlign
            Set(value As XlHAlign)
                Estilo.Alignment.Horizontal = XLAlignmentHorizontalValues.Center
            End Set
        End Property

        Public ReadOnly Property Borders(Index As XlBordersIndex) As Border
            Get
                Select Case Index
                    Case XlBordersIndex.xlEdgeLeft
                        Return New Border(Hoja.XL.Range(Fila1, Columna1, Fila2, Columna1).Style.Border, Index)
                    Case XlBordersIndex.xlEdgeTop
                        Return New Border(Hoja.XL.Range(Fila1, Columna1, Fila1, Columna2).Style.Border, Index)
                    Case XlBordersIndex.xlEdgeBottom
                        Return New Border(Hoja.XL.Range(Fila2, Columna1, Fila2, Columna2).Style.Border, Index)
                    Case XlBordersIndex.xlEdgeRight
                        Return New Border(Hoja.XL.Range(Fila1, Columna2, Fila2, Columna2).Style.Border, Index)
                    Case Else
                        ' Inside vertical: the right edge of every column but the last.
                        Return New Border(If(Columna2 > Columna1, Hoja.XL.Range(Fila1, Columna1, Fila2, Columna2 - 1).Style.Border, Nothing), Index)
                End Select
            End Get
        End Property

        Public WriteOnly Property ColumnWidth As Double
            Set(value As Double)
                Hoja.XL.Columns(Columna1, Columna2).Width = value
            End Set
        End Property

        Public WriteOnly Property NumberFormat As String
            Set(value As String)
                Estilo.NumberFormat.Format = value
            End Set
        End Property

        Public Sub [Select]()
            Hoja.Activate()
            Hoja.XL.Cell(Fila1, Columna1).SetActive()
        End Sub

        Public Function Offset(RowOffset As Integer, ColumnOffset As Integer) As Range
            Return New Range(Hoja, Fila1 + RowOffset, Columna1 + ColumnOffset, Fila2 + RowOffset, Columna2 + ColumnOffset)
        End Function

        ''' <summary>
        ''' Up from the sheet's last row, as the project calls it: the last filled cell of the column, or
        ''' row 1 when the column is empty.
        ''' </summary>
        Public ReadOnly Property [End](Direction As XlDirection) As Range
            Get
                Dim ultima = Hoja.XL.Range(1, Columna1, Fila1, Columna1).LastCellUsed(XLCellsUsedOptions.Contents)
                Return New Range(Hoja, If(ultima Is Nothing, 1, ultima.Address.RowNumber), Columna1)
            End Get
        End Property

        Public Sub Copy()
            Hoja.Application.Copiado = Me
        End Sub

        ''' <summary>
        ''' Values is the one kind of paste that the project makes: each filled cell of the pending copy
        ''' is written here as its value, so formulas give way to their results.
        ''' </summary>
        Public Sub PasteSpecial(Paste As XlPasteType, Operation As XlPasteSpecialOperation, SkipBlanks As Boolean, Transpose As Boolean)
            Dim origen = Hoja.Application.Copiado
            For Each celda In origen.XL.CellsUsed(XLCellsUsedOptions.Contents).ToList()
                Hoja.XL.Cell(Fila1 + celda.Address.RowNumber - origen.Fila1, Columna1 + celda.Address.ColumnNumber - origen.Columna1).Value = celda.Value
            Next
        End Sub

        Public ReadOnly Property Hyperlinks As Hyperlinks
            Get
                Return New Hyperlinks(Me)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Range(Hoja, Fila1, 1, Fila2, XLHelper.MaxColumnNumber, Recuento.Filas)
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(Hoja, 1, Columna1, XLHelper.MaxRowNumber, Columna2, Recuento.Columnas)
            End Get
        End Property

        ''' <summary>
        ''' The project only shows rows and columns (Hidden = False); the sheet's own rows and columns are
        ''' visited, not every address.
        ''' </summary>
        Public WriteOnly Property Hidden As Boolean
            Set(value As Boolean)
                If value Then Return
                If cuenta = Recuento.Filas Then
                    For Each fila In Hoja.XL.Rows().Where(Function(f) f.RowNumber() >= Fila1 AndAlso f.RowNumber() <= Fila2).ToList()
                        fila.Unhide()
                    Next
                Else
                    For Each columna In Hoja.XL.Columns().Where(Function(c) c.ColumnNumber() >= Columna1 AndAlso c.ColumnNumber() <= Columna2).ToList()
                        columna.Unhide()
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' Deletes whole rows; the rows below move up.
        ''' </summary>
        Public Sub Delete()
            Hoja.XL.Rows(Fila1, Fila2).Delete()
        End Sub

        ''' <summary>
        ''' Sets a filter over the region that starts here and ends at the sheet's last filled row and column.
        ''' </summary>
        Public Sub AutoFilter()
            Dim usado = Hoja.XL.RangeUsed()
            If usado Is Nothing Then
                XL.SetAutoFilter()
            Else
                Hoja.XL.Range(Fila1, Columna1, usado.LastRow().RowNumber(), usado.LastColumn().ColumnNumber()).SetAutoFilter()
            End If
        End Sub
    End Class

    Public Class Font
        Private ReadOnly fuente As IXLFont

        Friend Sub New(fuente As IXLFont)
            Me.fuente = fuente
        End Sub

        Public WriteOnly Property Size As Double
            Set(value As Double)
                fuente.FontSize = value
            End Set
        End Property

        Public WriteOnly Property Name As String
            Set(value As String)
                fuente.FontName = value
            End Set
        End Property

        Public WriteOnly Property Bold As Boolean
            Set(value As Boolean)
                fuente.Bold = value
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly relleno As IXLFill

        Friend Sub New(relleno As IXLFill)
            Me.relleno = relleno
        End Sub

        ''' <summary>
        ''' A color as RGB gives it: red in the low byte.
        ''' </summary>
        Public WriteOnly Property Color As Integer
            Set(value As Integer)
                relleno.BackgroundColor = XLColor.FromArgb(value And &HFF, (value >> 8) And &HFF, (value >> 16) And &HFF)
            End Set
        End Property
    End Class

    Public Class Border
        Private ReadOnly bordes As IXLBorder
        Private ReadOnly lado As XlBordersIndex

        Friend Sub New(bordes As IXLBorder, lado As XlBordersIndex)
            Me.bordes = bordes
            Me.lado = lado
        End Sub

        ''' <summary>
        ''' A continuous line is drawn thin, as Excel draws it.
        ''' </summary>
        Public WriteOnly Property LineStyle As XlLineStyle
            Set(value As XlLineStyle)
                If bordes Is Nothing Then Return
                Select Case lado
                    Case XlBordersIndex.xlEdgeLeft
                        bordes.LeftBorder = XLBorderStyleValues.Thin
                    Case XlBordersIndex.xlEdgeTop
                        bordes.TopBorder = XLBorderStyleValues.Thin
                    Case XlBordersIndex.xlEdgeBottom
                        bordes.BottomBorder = XLBorderStyleValues.Thin
                    Case Else
                        bordes.RightBorder = XLBorderStyleValues.Thin
                End Select
            End Set
        End Property
    End Class

    Public Class Hyperlinks
        Private ReadOnly rango As Range

        Friend Sub New(rango As Range)
            Me.rango = rango
        End Sub

        Public Sub Delete()
            For Each celda In rango.XL.CellsUsed(XLCellsUsedOptions.All).Where(Function(c) c.HasHyperlink).ToList()
                celda.GetHyperlink().Delete()
            Next
        End Sub
    End Class

    Public Class WorksheetFunction
        Public Function CountA(Arg1 As Range) As Double
            Return Arg1.XL.CellsUsed(XLCellsUsedOptions.Contents).Count()
        End Function

        Public Function Max(ParamArray Arg() As Object) As Double
            Return Arg.Max(Function(numero) CDbl(numero))
        End Function

        ''' <summary>
        ''' Halves round away from zero, as in Excel.
        ''' </summary>
        Public Function Round(Arg1 As Double, Arg2 As Double) As Double
            Return Math.Round(Arg1, CInt(Arg2), MidpointRounding.AwayFromZero)
        End Function

        ''' <summary>
        ''' Counts the cells equal to the value (text ignoring case); criteria such as "&gt;5" are not read.
        ''' </summary>
        Public Function CountIf(Arg1 As Range, Arg2 As Object) As Double
            Return Arg1.XL.CellsUsed(XLCellsUsedOptions.Contents).Count(Function(celda) String.Equals(Convert.ToString(Range.Valor(celda)), Convert.ToString(Arg2), StringComparison.OrdinalIgnoreCase))
        End Function
    End Class

End Namespace
