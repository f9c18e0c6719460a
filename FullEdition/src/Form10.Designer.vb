<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form10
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
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Fact = New System.Windows.Forms.DataGridView()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 20)
        Me.Label1.Text = "Buscar"
        Me.Controls.Add(Me.Label1)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(62, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox1)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(275, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(45, 20)
        Me.Label2.Text = "Desde"
        Me.Controls.Add(Me.Label2)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(320, 12)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(100, 22)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Controls.Add(Me.DateTimePicker1)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(430, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 20)
        Me.Label3.Text = "Hasta"
        Me.Controls.Add(Me.Label3)
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(475, 12)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(100, 22)
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Controls.Add(Me.DateTimePicker2)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(585, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 24)
        Me.Button1.Text = "Buscar"
        Me.Controls.Add(Me.Button1)
        '
        'Fact
        '
        Me.Fact.Location = New System.Drawing.Point(12, 42)
        Me.Fact.Name = "Fact"
        Me.Fact.Size = New System.Drawing.Size(776, 260)
        Me.Fact.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Fact.MultiSelect = True
        Me.Fact.ReadOnly = True
        Me.Fact.AllowUserToAddRows = False
        Me.Fact.AllowUserToDeleteRows = False
        Me.Controls.Add(Me.Fact)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 315)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.Text = "Factura"
        Me.Controls.Add(Me.Label4)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(127, 312)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 22)
        Me.Label9.Text = ""
        Me.Controls.Add(Me.Label9)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 343)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.Text = "Tipo"
        Me.Controls.Add(Me.Label5)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(127, 340)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(150, 22)
        Me.Label10.Text = ""
        Me.Controls.Add(Me.Label10)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 371)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.Text = "Contado"
        Me.Controls.Add(Me.Label6)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(127, 368)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(150, 22)
        Me.Label13.Text = ""
        Me.Controls.Add(Me.Label13)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(300, 315)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.Text = "Crédito"
        Me.Controls.Add(Me.Label7)
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(415, 312)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(150, 22)
        Me.Controls.Add(Me.TextBox2)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(300, 343)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.Text = "Tarjeta / Transf."
        Me.Controls.Add(Me.Label8)
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(415, 340)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(150, 22)
        Me.Controls.Add(Me.TextBox3)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(300, 371)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.Label11.Text = "Cheque"
        Me.Controls.Add(Me.Label11)
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(415, 368)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(150, 22)
        Me.Controls.Add(Me.TextBox4)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(300, 399)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 20)
        Me.Label12.Text = "Efectivo"
        Me.Controls.Add(Me.Label12)
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(415, 396)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(150, 22)
        Me.Controls.Add(Me.TextBox5)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(600, 312)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(140, 26)
        Me.Button2.Text = "Guardar"
        Me.Controls.Add(Me.Button2)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(600, 342)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(140, 26)
        Me.Button3.Text = "Instrumentos de pago"
        Me.Controls.Add(Me.Button3)
        '
        'Form10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 430)
        Me.Name = "Form10"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Formas de Pago"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Fact As System.Windows.Forms.DataGridView
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
