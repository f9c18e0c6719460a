<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form31
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(20, 15)
        Me.Button1.Size = New System.Drawing.Size(260, 28)
        Me.Button1.Text = "Formato 606 (Compras)"
        Me.Button1.Name = "Button1"
        Me.Controls.Add(Me.Button1)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(20, 50)
        Me.Button2.Size = New System.Drawing.Size(260, 28)
        Me.Button2.Text = "Formato 607 (Ventas)"
        Me.Button2.Name = "Button2"
        Me.Controls.Add(Me.Button2)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(20, 85)
        Me.Button3.Size = New System.Drawing.Size(260, 28)
        Me.Button3.Text = "Formato 608 (Anulados)"
        Me.Button3.Name = "Button3"
        Me.Controls.Add(Me.Button3)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(20, 120)
        Me.Button4.Size = New System.Drawing.Size(260, 28)
        Me.Button4.Text = "Cantidad NCF Emitidos"
        Me.Button4.Name = "Button4"
        Me.Controls.Add(Me.Button4)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(20, 155)
        Me.Button5.Size = New System.Drawing.Size(260, 28)
        Me.Button5.Text = "Descargas DGII"
        Me.Button5.Name = "Button5"
        Me.Controls.Add(Me.Button5)
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(20, 205)
        Me.Button6.Size = New System.Drawing.Size(260, 28)
        Me.Button6.Text = "Volver"
        Me.Button6.Name = "Button6"
        Me.Controls.Add(Me.Button6)
        '
        'Form31
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 250)
        Me.Name = "Form31"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Impuestos RD"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
End Class
