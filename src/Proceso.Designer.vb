<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Proceso
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LabelEjecucion = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelEjecucion
        '
        Me.LabelEjecucion.AutoSize = True
        Me.LabelEjecucion.Font = New System.Drawing.Font("Tahoma", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelEjecucion.Location = New System.Drawing.Point(92, 46)
        Me.LabelEjecucion.Name = "LabelEjecucion"
        Me.LabelEjecucion.Size = New System.Drawing.Size(146, 29)
        Me.LabelEjecucion.TabIndex = 0
        Me.LabelEjecucion.Text = "Processing..."
        Me.LabelEjecucion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Proceso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(333, 130)
        Me.Controls.Add(Me.LabelEjecucion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Proceso"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "General Ledger"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelEjecucion As Label
End Class
