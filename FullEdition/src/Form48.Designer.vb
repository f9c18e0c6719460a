<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form48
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.EdoCuenta = New System.Windows.Forms.DataGridView()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker5 = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 20)
        Me.Label1.Text = "Cliente"
        Me.Controls.Add(Me.Label1)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(62, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 22)
        Me.Controls.Add(Me.TextBox1)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(164, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(30, 24)
        Me.Button1.Text = "..."
        Me.Controls.Add(Me.Button1)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(198, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(220, 20)
        Me.Label2.Text = ""
        Me.Controls.Add(Me.Label2)
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(420, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(90, 22)
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Controls.Add(Me.ComboBox1)
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(514, 12)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(130, 22)
        Me.Controls.Add(Me.TextBox2)
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(650, 13)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(70, 20)
        Me.CheckBox1.Text = "Fechas"
        Me.Controls.Add(Me.CheckBox1)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(722, 12)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(95, 22)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Controls.Add(Me.DateTimePicker1)
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(820, 12)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(95, 22)
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Controls.Add(Me.DateTimePicker2)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(920, 11)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(68, 24)
        Me.Button2.Text = "Buscar"
        Me.Controls.Add(Me.Button2)
        '
        'EdoCuenta
        '
        Me.EdoCuenta.Location = New System.Drawing.Point(12, 42)
        Me.EdoCuenta.Name = "EdoCuenta"
        Me.EdoCuenta.Size = New System.Drawing.Size(976, 260)
        Me.EdoCuenta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.EdoCuenta.MultiSelect = False
        Me.EdoCuenta.ReadOnly = True
        Me.EdoCuenta.AllowUserToAddRows = False
        Me.EdoCuenta.AllowUserToDeleteRows = False
        Me.Controls.Add(Me.EdoCuenta)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 308)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(110, 26)
        Me.Button3.Text = "Modificar"
        Me.Controls.Add(Me.Button3)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(127, 308)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(110, 26)
        Me.Button4.Text = "Eliminar"
        Me.Controls.Add(Me.Button4)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(242, 308)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 26)
        Me.Button5.Text = "Cambiar cliente"
        Me.Controls.Add(Me.Button5)
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(367, 308)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(110, 26)
        Me.Button6.Text = "Pagar N/E"
        Me.Controls.Add(Me.Button6)
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(482, 308)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(130, 26)
        Me.Button7.Text = "Imprimir / Enviar"
        Me.Controls.Add(Me.Button7)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 347)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.Text = "Documento"
        Me.Controls.Add(Me.Label3)
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(127, 344)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(250, 22)
        Me.Controls.Add(Me.TextBox3)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 375)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.Text = "Nuevo número"
        Me.Controls.Add(Me.Label4)
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(127, 372)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(250, 22)
        Me.Controls.Add(Me.TextBox4)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 403)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.Text = "Nro. control"
        Me.Controls.Add(Me.Label5)
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(127, 400)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(250, 22)
        Me.Controls.Add(Me.TextBox5)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 431)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.Text = "Operación"
        Me.Controls.Add(Me.Label6)
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(127, 428)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(250, 22)
        Me.Controls.Add(Me.TextBox6)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(500, 347)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.Text = "Vendedor"
        Me.Controls.Add(Me.Label7)
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(615, 344)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(150, 22)
        Me.Controls.Add(Me.TextBox7)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(500, 375)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.Text = "Usuario"
        Me.Controls.Add(Me.Label8)
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(615, 372)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(150, 22)
        Me.Controls.Add(Me.TextBox8)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(500, 403)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.Text = "Orden de compra"
        Me.Controls.Add(Me.Label9)
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(615, 400)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(150, 22)
        Me.Controls.Add(Me.TextBox9)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(500, 431)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.Text = "Emisión"
        Me.Controls.Add(Me.Label10)
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Location = New System.Drawing.Point(615, 428)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(100, 22)
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Controls.Add(Me.DateTimePicker3)
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.Location = New System.Drawing.Point(720, 428)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(90, 22)
        Me.DateTimePicker5.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker5.ShowUpDown = True
        Me.Controls.Add(Me.DateTimePicker5)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(500, 459)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 20)
        Me.Label11.Text = "Vencimiento"
        Me.Controls.Add(Me.Label11)
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Location = New System.Drawing.Point(615, 456)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(100, 22)
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.Controls.Add(Me.DateTimePicker4)
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Location = New System.Drawing.Point(720, 456)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(90, 22)
        Me.DateTimePicker6.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker6.ShowUpDown = True
        Me.Controls.Add(Me.DateTimePicker6)
        '
        'Form48
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 490)
        Me.Name = "Form48"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Documentos de Ventas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents EdoCuenta As System.Windows.Forms.DataGridView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker6 As System.Windows.Forms.DateTimePicker
End Class
