''' <summary>
''' Class whose Load handler is empty, so loading runs no code of its own.
''' </summary>
Public Class Proceso
    Private Sub Proceso_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
