<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form38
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 250)
        Me.Label1.Text = "RNC / Cédula" & vbNewLine & "Nombre o razón social" & vbNewLine & "Nombre comercial" & vbNewLine & "Actividad económica" & vbNewLine & "Fecha de registro" & vbNewLine & "Estado" & vbNewLine & "Régimen de pago" & vbNewLine & "Estatus" & vbNewLine & "Tipo de consulta" & vbNewLine & "Consultas"
        Me.Controls.Add(Me.Label1)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(145, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(400, 250)
        Me.Label2.Text = ""
        Me.Controls.Add(Me.Label2)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(319, 270)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 26)
        Me.Button1.Text = "Aceptar"
        Me.Controls.Add(Me.Button1)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(435, 270)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(110, 26)
        Me.Button2.Text = "Cancelar"
        Me.Controls.Add(Me.Button2)
        '
        'Form38
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 308)
        Me.AcceptButton = Me.Button1
        Me.CancelButton = Me.Button2
        Me.Name = "Form38"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Consulta RNC"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
End Class
