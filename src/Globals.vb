' Holds shared references to two worksheet objects, the workbook, the Excel tools factory and a
' ribbon collection, so any code in the project can reach them without passing them around. Each
' settable reference accepts one assignment and throws NotSupportedException on any later one,
' including a second assignment of the same object. The ribbon collection is built on its first
' read from the factory, so Factory must be set before Ribbons is read.
Option Strict Off
Option Explicit On

<Global.System.Diagnostics.DebuggerNonUserCode(),
 Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "16.0.0.0")>
Friend NotInheritable Class Globals
    Private Shared _Hoja1 As Hoja1
    Private Shared _Hoja2 As Hoja2
    Private Shared _factory As Microsoft.Office.Tools.Excel.Factory
    Private Shared _ThisRibbonCollection As ThisRibbonCollection
    Private Shared _ThisWorkbook As ThisWorkbook

    Friend Shared Property Hoja1() As Hoja1
        Get
            Return _Hoja1
        End Get
        Set(value As Hoja1)
            ' Only the first assignment is kept; assigning Nothing first leaves the slot open for
            ' a later value.
            If _Hoja1 Is Nothing Then
                _Hoja1 = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    Friend Shared Property Hoja2() As Hoja2
        Get
            Return _Hoja2
        End Get
        Set(value As Hoja2)
            If _Hoja2 Is Nothing Then
                _Hoja2 = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    ''' <summary>
    ''' The private constructor blocks instances, so all access goes through the shared members.
    ''' </summary>
    Private Sub New()
    End Sub

    Friend Shared Property ThisWorkbook() As ThisWorkbook
        Get
            Return _ThisWorkbook
        End Get
        Set(value As ThisWorkbook)
            If _ThisWorkbook Is Nothing Then
                _ThisWorkbook = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    Friend Shared Property Factory() As Microsoft.Office.Tools.Excel.Factory
        Get
            Return _factory
        End Get
        Set(value As Microsoft.Office.Tools.Excel.Factory)
            If _factory Is Nothing Then
                _factory = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            ' Reading Ribbons before Factory is set throws NullReferenceException, because
            ' GetRibbonFactory is called on Nothing.
            If _ThisRibbonCollection Is Nothing Then _ThisRibbonCollection = New ThisRibbonCollection(Globals.Factory.GetRibbonFactory)
            Return _ThisRibbonCollection
        End Get
    End Property
End Class
