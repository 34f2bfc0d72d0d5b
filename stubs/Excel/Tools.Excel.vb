' Stand-in for the host, not the VSTO runtime itself: the document-level classes of
' Microsoft.Office.Tools.Excel that General Ledger derives from or calls, with only those members.
Imports Microsoft.Office.Tools.Ribbon

Namespace Microsoft.Office.Tools.Excel

    ''' <summary>
    ''' What the host hands the customization: the workbook that it opened from a file, and the ribbon
    ''' factory.
    ''' </summary>
    Public Class Factory
        Friend ReadOnly Application As Global.Microsoft.Office.Interop.Excel.Application
        Private ReadOnly ribbonFactory As New RibbonFactory()

        Public Sub New(path As String)
            Application = New Global.Microsoft.Office.Interop.Excel.Application(path)
        End Sub

        Public Function GetRibbonFactory() As RibbonFactory
            Return ribbonFactory
        End Function
    End Class

    Public MustInherit Class WorkbookBase
        Protected Sub New(factory As Factory)
            Application = factory.Application
        End Sub

        Public ReadOnly Property Application As Global.Microsoft.Office.Interop.Excel.Application

        Public ReadOnly Property Worksheets As Global.Microsoft.Office.Interop.Excel.Sheets
            Get
                Return Application.Worksheets
            End Get
        End Property

        Public ReadOnly Property Sheets As Global.Microsoft.Office.Interop.Excel.Sheets
            Get
                Return Application.Worksheets
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Global.Microsoft.Office.Interop.Excel.Worksheet
            Get
                Return Application.ActiveSheet
            End Get
        End Property

        ''' <summary>
        ''' The host holds this one workbook, so it is always the active one.
        ''' </summary>
        Public Sub Activate()
        End Sub

        ''' <summary>
        ''' Writes the file that the workbook was opened from.
        ''' </summary>
        Public Sub Save()
            Application.Libro.Save()
        End Sub

        Protected Overridable Function CreateRibbonObjects() As RibbonBase()
            Return {}
        End Function

        ''' <summary>
        ''' The host's call: creates the customization's ribbons and raises their Load.
        ''' </summary>
        Public Function LoadRibbons() As RibbonBase()
            Dim ribbons = CreateRibbonObjects()
            For Each item In ribbons
                item.OnLoad()
            Next
            Return ribbons
        End Function
    End Class

    Public MustInherit Class WorksheetBase
        Protected Sub New(worksheet As Global.Microsoft.Office.Interop.Excel.Worksheet)
            InnerObject = worksheet
        End Sub

        Public ReadOnly Property InnerObject As Global.Microsoft.Office.Interop.Excel.Worksheet
    End Class

End Namespace
