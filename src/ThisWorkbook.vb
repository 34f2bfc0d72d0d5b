Imports Microsoft.Office.Tools.Ribbon

''' <summary>
''' The document's own class. The host creates it when it opens the workbook and then loads the ribbon
''' that it hands back.
''' </summary>
Public NotInheritable Class ThisWorkbook
    Inherits Microsoft.Office.Tools.Excel.WorkbookBase

    Public Sub New(ByVal factory As Microsoft.Office.Tools.Excel.Factory)
        MyBase.New(factory)
        Globals.Factory = factory
        Globals.ThisWorkbook = Me
        ' A sheet that is absent leaves its item unset.
        For hoja As Integer = 1 To Me.Worksheets.Count
            If Me.Worksheets(hoja).Name = "General Ledger" Then Globals.Hoja1 = New Hoja1(Me.Worksheets(hoja))
            If Me.Worksheets(hoja).Name = "List" Then Globals.Hoja2 = New Hoja2(Me.Worksheets(hoja))
        Next
    End Sub

    Protected Overrides Function CreateRibbonObjects() As RibbonBase()
        Return {New RibbonConciliar()}
    End Function
End Class

''' <summary>
''' The sheet General Ledger.
''' </summary>
Public Class Hoja1
    Inherits Microsoft.Office.Tools.Excel.WorksheetBase

    Public Sub New(ByVal hoja As Microsoft.Office.Interop.Excel.Worksheet)
        MyBase.New(hoja)
    End Sub
End Class

''' <summary>
''' The sheet List.
''' </summary>
Public Class Hoja2
    Inherits Microsoft.Office.Tools.Excel.WorksheetBase

    Public Sub New(ByVal hoja As Microsoft.Office.Interop.Excel.Worksheet)
        MyBase.New(hoja)
    End Sub
End Class
