<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Me.Conexiones = New System.Windows.Forms.DataGridView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        CType(Me.Conexiones, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Conexiones
        '
        Me.Conexiones.AllowUserToAddRows = False
        Me.Conexiones.AllowUserToDeleteRows = False
        Me.Conexiones.ReadOnly = True
        Me.Conexiones.MultiSelect = False
        Me.Conexiones.RowHeadersVisible = False
        Me.Conexiones.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Conexiones.Location = New System.Drawing.Point(12, 12)
        Me.Conexiones.Size = New System.Drawing.Size(560, 200)
        Me.Conexiones.Name = "Conexiones"
        Me.Controls.Add(Me.Conexiones)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 222)
        Me.Button1.Size = New System.Drawing.Size(130, 28)
        Me.Button1.Text = "Seleccionar"
        Me.Button1.Name = "Button1"
        Me.Controls.Add(Me.Button1)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(152, 222)
        Me.Button2.Size = New System.Drawing.Size(130, 28)
        Me.Button2.Text = "Eliminar"
        Me.Button2.Name = "Button2"
        Me.Controls.Add(Me.Button2)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(292, 222)
        Me.Button3.Size = New System.Drawing.Size(130, 28)
        Me.Button3.Text = "Nueva conexión"
        Me.Button3.Name = "Button3"
        Me.Controls.Add(Me.Button3)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(442, 222)
        Me.Button4.Size = New System.Drawing.Size(130, 28)
        Me.Button4.Text = "Cerrar"
        Me.Button4.Name = "Button4"
        Me.Controls.Add(Me.Button4)
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 262)
        Me.Name = "Form3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conexiones"
        CType(Me.Conexiones, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Conexiones As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
