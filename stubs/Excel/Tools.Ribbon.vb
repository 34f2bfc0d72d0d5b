' Stand-in for the host, not the VSTO runtime itself: the ribbon classes of
' Microsoft.Office.Tools.Ribbon and Microsoft.Office.Core that General Ledger's designer code calls, with
' only those members. Nothing is drawn: the host finds a button by its label and clicks it.
Imports System.ComponentModel

Namespace Microsoft.Office.Core

    Public Enum RibbonControlSize
        RibbonControlSizeRegular = 0
        RibbonControlSizeLarge = 1
    End Enum

End Namespace

Namespace Microsoft.Office.Tools.Ribbon

    Public Enum RibbonControlIdType
        Custom = 0
        Office = 1
    End Enum

    Public Class RibbonControlId
        Public Property ControlIdType As RibbonControlIdType
    End Class

    ''' <summary>
    ''' Carries no members, unlike the VSTO interface of this name, which exposes the RibbonUI.
    ''' </summary>
    Public Class RibbonUIEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' Carries no members, unlike the VSTO interface of this name, which exposes the clicked
    ''' Control and the RibbonUI; a handler here cannot read the sender's control from its
    ''' arguments.
    ''' </summary>
    Public Class RibbonControlEventArgs
        Inherits EventArgs
    End Class

    Public Class RibbonFactory
        Friend ReadOnly Ribbons As New List(Of RibbonBase)

        Public Function CreateRibbonTab() As RibbonTab
            Return New RibbonTab()
        End Function

        Public Function CreateRibbonGroup() As RibbonGroup
            Return New RibbonGroup()
        End Function

        Public Function CreateRibbonGallery() As RibbonGallery
            Return New RibbonGallery()
        End Function

        Public Function CreateRibbonButton() As RibbonButton
            Return New RibbonButton()
        End Function
    End Class

    ''' <summary>
    ''' The layout calls do nothing: there is no ribbon to draw here.
    ''' </summary>
    Public MustInherit Class RibbonComponent
        Inherits Component

        Public Property Name As String
        Public Property Tag As Object

        Public Sub SuspendLayout()
        End Sub

        Public Sub ResumeLayout(performLayout As Boolean)
        End Sub

        Public Sub PerformLayout()
        End Sub
    End Class

    Public Class RibbonTab
        Inherits RibbonComponent

        Public Property Label As String
        Public ReadOnly Property ControlId As New RibbonControlId()
        Public ReadOnly Property Groups As New List(Of RibbonGroup)
    End Class

    Public Class RibbonGroup
        Inherits RibbonComponent

        Public ReadOnly Property Items As New List(Of RibbonControl)
    End Class

    Public MustInherit Class RibbonControl
        Inherits RibbonComponent

        Public Property Label As String
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property ScreenTip As String
        Public Property SuperTip As String
        Public Property ControlSize As Global.Microsoft.Office.Core.RibbonControlSize
        Public Property Image As System.Drawing.Image
        Public Property ShowImage As Boolean
    End Class

    Public Class RibbonGallery
        Inherits RibbonControl

        Public ReadOnly Property Buttons As New List(Of RibbonButton)
    End Class

    Public Class RibbonButton
        Inherits RibbonControl

        Public Event Click(sender As Object, e As RibbonControlEventArgs)

        ''' <summary>
        ''' The host's call, as a user's click.
        ''' </summary>
        Public Sub PerformClick()
            RaiseEvent Click(Me, New RibbonControlEventArgs())
        End Sub
    End Class

    Public MustInherit Class RibbonBase
        Inherits RibbonComponent

        Protected Sub New(factory As RibbonFactory)
            Me.Factory = factory
            factory.Ribbons.Add(Me)
        End Sub

        Public ReadOnly Property Factory As RibbonFactory
        Public ReadOnly Property Tabs As New List(Of RibbonTab)
        Public Property RibbonType As String

        Public Event Load(sender As Object, e As RibbonUIEventArgs)

        Friend Sub OnLoad()
            RaiseEvent Load(Me, New RibbonUIEventArgs())
        End Sub
    End Class

    ''' <summary>
    ''' Finds a ribbon among those that the factory created.
    ''' </summary>
    Public MustInherit Class RibbonCollectionBase
        Private ReadOnly factory As RibbonFactory

        Protected Sub New(factory As RibbonFactory)
            Me.factory = factory
        End Sub

        Protected Function GetRibbon(Of T As RibbonBase)() As T
            Return factory.Ribbons.OfType(Of T)().FirstOrDefault()
        End Function
    End Class

End Namespace
