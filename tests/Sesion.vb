Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports ClosedXML.Excel
Imports General_Ledger
Imports Microsoft.Office.Tools.Ribbon
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test is one new user: a settings folder of its own and a temporary copy of the document. Each of
''' the user's starts runs in an AppDomain of its own, so that Globals, the module variables and
''' My.Settings begin as they do when the host opens the document.
''' </summary>
Module Sesion

    Public Sub Usuario(ParamArray inicios() As CrossAppDomainDelegate)
        Dim carpeta = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(carpeta)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Path.Combine(carpeta, "config"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(carpeta, "data"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "GeneralLedger.xlsx"), Path.Combine(carpeta, "GeneralLedger.xlsx"))
        For Each inicio In inicios
            Dim dominio = AppDomain.CreateDomain("Inicio", Nothing, AppDomain.CurrentDomain.SetupInformation)
            Try
                dominio.SetData("carpeta", carpeta)
                CType(dominio.CreateInstanceAndUnwrap(GetType(Inicio).Assembly.FullName, GetType(Inicio).FullName), Inicio).Ejecutar(inicio)
            Finally
                AppDomain.Unload(dominio)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Runs one start inside its AppDomain. A failure comes back as its text: xunit's exceptions do not
    ''' cross AppDomains.
    ''' </summary>
    Public Class Inicio
        Inherits MarshalByRefObject

        Public Sub Ejecutar(accion As CrossAppDomainDelegate)
            Try
                ' An error in a window's handler is kept for Pulsar, rather than shown in Mono's error window.
                AddHandler Application.ThreadException, Sub(origen, evento) fallo = evento.Exception
                accion()
            Catch ex As Exception
                Throw New Exception(ex.ToString())
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' The error that a window's handler threw during the start, if any.
    ''' </summary>
    Private fallo As Exception

    Public ReadOnly Property Documento As String
        Get
            Return Path.Combine(CStr(AppDomain.CurrentDomain.GetData("carpeta")), "GeneralLedger.xlsx")
        End Get
    End Property

    ''' <summary>
    ''' Opens the document as the host does: ThisWorkbook on the stand-in's Factory, then the ribbon's Load.
    ''' </summary>
    Public Function Abrir() As RibbonConciliar
        Dim libro As New ThisWorkbook(New Microsoft.Office.Tools.Excel.Factory(Documento))
        libro.LoadRibbons()
        Return Globals.Ribbons.RibbonConciliar
    End Function

    ''' <summary>
    ''' The shared Matching Rules dialog. It is read here rather than in a test's body: Mono sets up the
    ''' module variables when it compiles a method that reads them, and they need the started workbook.
    ''' </summary>
    <Runtime.CompilerServices.MethodImpl(Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function Dialogo() As FormParametros
        Return parametro
    End Function

    ''' <summary>
    ''' Pastes the rows into the sheet from row 2, as a user would.
    ''' </summary>
    Public Sub Pegar(hoja As String, ParamArray filas()() As Object)
        For renglon As Integer = 0 To filas.Length - 1
            For campo As Integer = 0 To filas(renglon).Length - 1
                Globals.ThisWorkbook.Worksheets(hoja).Cells(renglon + 2, campo + 1).Value = filas(renglon)(campo)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Clicks the ribbon button and hands each dialog that opens meanwhile to the next step. Returns the
    ''' texts of the message boxes shown. A dialog left with no step is closed, so a test fails rather
    ''' than waits.
    ''' </summary>
    Public Function Pulsar(boton As RibbonButton, ParamArray pasos() As Action(Of Form)) As List(Of String)
        Dim mensajes As New List(Of String)
        Dim siguientes As New Queue(Of Action(Of Form))(pasos)
        Dim enEspera As Boolean
        Dim reloj As New Timer With {.Interval = 50}
        AddHandler reloj.Tick,
            Sub()
                Dim dialogo = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(ventana) ventana.Visible AndAlso Not TypeOf ventana Is Proceso)
                If dialogo Is Nothing OrElse enEspera Then Return
                ' After an error the dialog is let go without closing it, which may fail again.
                If fallo IsNot Nothing Then dialogo.Dispose() : Return
                Dim texto = dialogo.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                If texto IsNot Nothing Then mensajes.Add(CStr(texto.GetValue(dialogo)))
                If siguientes.Count = 0 Then
                    dialogo.Close()
                Else
                    ' The step is posted rather than run here: it may open a dialog of its own, and the
                    ' timer does not tick while this handler runs.
                    Dim paso = siguientes.Dequeue()
                    enEspera = True
                    dialogo.BeginInvoke(New Action(Sub()
                                                       enEspera = False
                                                       paso(dialogo)
                                                   End Sub))
                End If
            End Sub
        reloj.Start()
        Try
            boton.PerformClick()
        Finally
            reloj.Dispose()
        End Try
        Assert.Null(fallo)
        Assert.Empty(siguientes)
        Return mensajes
    End Function

    ''' <summary>
    ''' The step that clicks the dialog's button of that text.
    ''' </summary>
    Public Function Responder(texto As String) As Action(Of Form)
        Return Sub(dialogo) dialogo.Controls.OfType(Of Button)().First(Function(boton) boton.Text = texto).PerformClick()
    End Function

    ''' <summary>
    ''' The saved document's sheet, a line a row from the header down: the formatted cells of the columns
    ''' asked, joined by "|".
    ''' </summary>
    Public Function Hoja(nombre As String, ParamArray columnas() As Integer) As String()
        Using libro As New XLWorkbook(Documento)
            Dim celdas = libro.Worksheet(nombre)
            Return Enumerable.Range(1, celdas.LastRowUsed().RowNumber()).Select(Function(renglon) String.Join("|", columnas.Select(Function(campo) celdas.Cell(renglon, campo).GetFormattedString()))).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' The saved document's sheet names, in order.
    ''' </summary>
    Public Function Hojas() As String()
        Using libro As New XLWorkbook(Documento)
            Return libro.Worksheets.Select(Function(celdas) celdas.Name).ToArray()
        End Using
    End Function

End Module
