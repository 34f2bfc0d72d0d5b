Imports Microsoft.Office.Tools.Ribbon

Partial Class RibbonConciliar
    Inherits Microsoft.Office.Tools.Ribbon.RibbonBase

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Necesario para admitir la composición de Windows.Forms
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New(Globals.Factory.GetRibbonFactory())

        'El Diseñador de componentes requiere esta llamada.
        InitializeComponent()

    End Sub

    'Component reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de componentes
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de componentes necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de componentes.
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ConciliarMayor = Me.Factory.CreateRibbonTab
        Me.GroupDatosExternos = Me.Factory.CreateRibbonGroup
        Me.GalleryDatosExternos = Me.Factory.CreateRibbonGallery
        Me.ButtonExcel = Me.Factory.CreateRibbonButton
        Me.ButtonTxt = Me.Factory.CreateRibbonButton
        Me.GroupParametros = Me.Factory.CreateRibbonGroup
        Me.GroupConciliar = Me.Factory.CreateRibbonGroup
        Me.GroupPreparar = Me.Factory.CreateRibbonGroup
        Me.ButtonParametros = Me.Factory.CreateRibbonButton
        Me.ButtonConciliar = Me.Factory.CreateRibbonButton
        Me.GalleryPrepararLibro = Me.Factory.CreateRibbonGallery
        Me.ButtonLimpiar = Me.Factory.CreateRibbonButton
        Me.ButtonLimpiarHoja = Me.Factory.CreateRibbonButton
        Me.ButtonEliminarFilas = Me.Factory.CreateRibbonButton
        Me.ConciliarMayor.SuspendLayout()
        Me.GroupDatosExternos.SuspendLayout()
        Me.GroupParametros.SuspendLayout()
        Me.GroupConciliar.SuspendLayout()
        Me.GroupPreparar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ConciliarMayor
        '
        Me.ConciliarMayor.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.ConciliarMayor.Groups.Add(Me.GroupDatosExternos)
        Me.ConciliarMayor.Groups.Add(Me.GroupParametros)
        Me.ConciliarMayor.Groups.Add(Me.GroupConciliar)
        Me.ConciliarMayor.Groups.Add(Me.GroupPreparar)
        Me.ConciliarMayor.Label = "General Ledger"
        Me.ConciliarMayor.Name = "ConciliarMayor"
        Me.ConciliarMayor.Tag = ""
        '
        'GroupDatosExternos
        '
        Me.GroupDatosExternos.Items.Add(Me.GalleryDatosExternos)
        Me.GroupDatosExternos.Name = "GroupDatosExternos"
        Me.GroupDatosExternos.Tag = ""
        '
        'GalleryDatosExternos
        '
        Me.GalleryDatosExternos.Buttons.Add(Me.ButtonExcel)
        Me.GalleryDatosExternos.Buttons.Add(Me.ButtonTxt)
        Me.GalleryDatosExternos.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GalleryDatosExternos.Enabled = False
        Me.GalleryDatosExternos.Label = "Get external data"
        Me.GalleryDatosExternos.Name = "GalleryDatosExternos"
        Me.GalleryDatosExternos.ScreenTip = "External data"
        Me.GalleryDatosExternos.ShowImage = True
        Me.GalleryDatosExternos.SuperTip = "Get data from another excel workbook or text file"
        Me.GalleryDatosExternos.Visible = False
        '
        'ButtonExcel
        '
        Me.ButtonExcel.Label = "Desde otro libro"
        Me.ButtonExcel.Name = "ButtonExcel"
        Me.ButtonExcel.ScreenTip = "Importa datos desde otro libro Excel"
        Me.ButtonExcel.SuperTip = "Importa datos desde otro libro Excel"
        '
        'ButtonTxt
        '
        Me.ButtonTxt.Label = "Desde un archivo de texto"
        Me.ButtonTxt.Name = "ButtonTxt"
        Me.ButtonTxt.ScreenTip = "Importa datos desde un archivo de texto"
        Me.ButtonTxt.SuperTip = "Importa datos desde un archivo de texto"
        '
        'GroupParametros
        '
        Me.GroupParametros.Items.Add(Me.ButtonParametros)
        Me.GroupParametros.Name = "GroupParametros"
        '
        'GroupConciliar
        '
        Me.GroupConciliar.Items.Add(Me.ButtonConciliar)
        Me.GroupConciliar.Name = "GroupConciliar"
        '
        'GroupPreparar
        '
        Me.GroupPreparar.Items.Add(Me.GalleryPrepararLibro)
        Me.GroupPreparar.Name = "GroupPreparar"
        '
        'ButtonParametros
        '
        Me.ButtonParametros.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonParametros.Image = My.Resources.Resources.Llaves
        Me.ButtonParametros.Label = "Matching Rules"
        Me.ButtonParametros.Name = "ButtonParametros"
        Me.ButtonParametros.ScreenTip = "Matching Rules"
        Me.ButtonParametros.ShowImage = True
        Me.ButtonParametros.SuperTip = "Select matching rules to reconcile, according to the selected, the cells do not " &
    "have to be empty."
        Me.ButtonParametros.Tag = "hola"
        '
        'ButtonConciliar
        '
        Me.ButtonConciliar.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.ButtonConciliar.Image = My.Resources.Resources.CheckBox
        Me.ButtonConciliar.Label = "Reconcile"
        Me.ButtonConciliar.Name = "ButtonConciliar"
        Me.ButtonConciliar.ScreenTip = "Reconcile"
        Me.ButtonConciliar.ShowImage = True
        Me.ButtonConciliar.SuperTip = "Make the reconciliation"
        '
        'GalleryPrepararLibro
        '
        Me.GalleryPrepararLibro.Buttons.Add(Me.ButtonLimpiar)
        Me.GalleryPrepararLibro.Buttons.Add(Me.ButtonLimpiarHoja)
        Me.GalleryPrepararLibro.Buttons.Add(Me.ButtonEliminarFilas)
        Me.GalleryPrepararLibro.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.GalleryPrepararLibro.Image = My.Resources.Resources.Engranajes
        Me.GalleryPrepararLibro.Label = "Prepare workbook"
        Me.GalleryPrepararLibro.Name = "GalleryPrepararLibro"
        Me.GalleryPrepararLibro.ScreenTip = "Prepare workbook"
        Me.GalleryPrepararLibro.ShowImage = True
        Me.GalleryPrepararLibro.SuperTip = "Prepare workbook for another reconciliation, delete rows without data."
        '
        'ButtonLimpiar
        '
        Me.ButtonLimpiar.Label = "Clear Workbook "
        Me.ButtonLimpiar.Name = "ButtonLimpiar"
        Me.ButtonLimpiar.ScreenTip = "Clear this Workbook to do another Reconciliation"
        '
        'ButtonLimpiarHoja
        '
        Me.ButtonLimpiarHoja.Label = "Clear Worksheet"
        Me.ButtonLimpiarHoja.Name = "ButtonLimpiarHoja"
        Me.ButtonLimpiarHoja.ScreenTip = "Clear this Worksheet"
        '
        'ButtonEliminarFilas
        '
        Me.ButtonEliminarFilas.Label = "Delete Empty Rows"
        Me.ButtonEliminarFilas.Name = "ButtonEliminarFilas"
        Me.ButtonEliminarFilas.ScreenTip = "Delete empty rows"
        '
        'RibbonConciliar
        '
        Me.Name = "RibbonConciliar"
        Me.RibbonType = "Microsoft.Excel.Workbook"
        Me.Tabs.Add(Me.ConciliarMayor)
        Me.ConciliarMayor.ResumeLayout(False)
        Me.ConciliarMayor.PerformLayout()
        Me.GroupDatosExternos.ResumeLayout(False)
        Me.GroupDatosExternos.PerformLayout()
        Me.GroupParametros.ResumeLayout(False)
        Me.GroupParametros.PerformLayout()
        Me.GroupConciliar.ResumeLayout(False)
        Me.GroupConciliar.PerformLayout()
        Me.GroupPreparar.ResumeLayout(False)
        Me.GroupPreparar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ConciliarMayor As RibbonTab
    Friend WithEvents GroupDatosExternos As RibbonGroup
    Friend WithEvents GalleryDatosExternos As RibbonGallery
    Friend WithEvents ButtonExcel As RibbonButton
    Friend WithEvents ButtonTxt As RibbonButton
    Friend WithEvents GroupParametros As RibbonGroup
    Friend WithEvents ButtonParametros As RibbonButton
    Friend WithEvents GroupConciliar As RibbonGroup
    Friend WithEvents ButtonConciliar As RibbonButton
    Friend WithEvents GroupPreparar As RibbonGroup
    Friend WithEvents GalleryPrepararLibro As RibbonGallery
    Friend WithEvents ButtonLimpiar As RibbonButton
    Friend WithEvents ButtonEliminarFilas As RibbonButton
    Friend WithEvents ButtonLimpiarHoja As RibbonButton
End Class
