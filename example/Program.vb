' The host's part, standing in for Excel opening the document:
'   example <workbook.xlsx> [sheet name | ribbon button label]...
' opens the workbook, creates the customization's ThisWorkbook, lets its ribbon load, then activates each
' named sheet or clicks each named button, in order, and saves the workbook.
Imports Microsoft.Office.Tools.Ribbon

Module Program

    <STAThread>
    Sub Main(args As String())
        Dim workbook As New General_Ledger.ThisWorkbook(New Microsoft.Office.Tools.Excel.Factory(args(0)))
        Dim ribbons = workbook.LoadRibbons()
        For Each name In args.Skip(1)
            Dim button = FindButton(ribbons, name)
            If button IsNot Nothing Then
                button.PerformClick()
            Else
                workbook.Worksheets(name).Activate()
            End If
        Next
        workbook.Save()
    End Sub

    ''' <summary>
    ''' A button of the ribbons' groups or galleries, its label compared without the outer spaces.
    ''' </summary>
    Function FindButton(ribbons As RibbonBase(), label As String) As RibbonButton
        Return ribbons.SelectMany(Function(ribbon) ribbon.Tabs).SelectMany(Function(tab) tab.Groups).SelectMany(Function(group) group.Items) _
            .SelectMany(Function(control) If(TypeOf control Is RibbonGallery, CType(control, RibbonGallery).Buttons.Cast(Of RibbonControl)(), {control})) _
            .OfType(Of RibbonButton)().FirstOrDefault(Function(button) button.Label.Trim() = label.Trim())
    End Function

End Module
