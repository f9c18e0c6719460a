<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form17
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.EdoCuenta = New System.Windows.Forms.DataGridView()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DateTimePicker4 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker5 = New System.Windows.Forms.DateTimePicker()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker6 = New System.Windows.Forms.DateTimePicker()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        CType(Me.EdoCuenta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.Text = "Proveedor"
        Me.Controls.Add(Me.Label1)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(75, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.TextBox1)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(180, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(30, 22)
        Me.Button1.Text = "..."
        Me.Controls.Add(Me.Button1)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(215, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(250, 13)
        Me.Label2.Text = ""
        Me.Controls.Add(Me.Label2)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(470, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.Text = "Tipo"
        Me.Controls.Add(Me.Label3)
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"", "COTZ", "O/C", "N/E", "DEV N/E", "ESP"})
        Me.ComboBox1.Location = New System.Drawing.Point(505, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(90, 21)
        Me.Controls.Add(Me.ComboBox1)
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(12, 40)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(60, 20)
        Me.CheckBox1.Text = "Desde"
        Me.Controls.Add(Me.CheckBox1)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker1.Location = New System.Drawing.Point(75, 40)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.DateTimePicker1)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(180, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.Text = "Hasta"
        Me.Controls.Add(Me.Label4)
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker2.Location = New System.Drawing.Point(215, 40)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.DateTimePicker2)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(325, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.Text = "Buscar"
        Me.Controls.Add(Me.Label5)
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(370, 40)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.TextBox2)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(530, 39)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 23)
        Me.Button2.Text = "Buscar"
        Me.Controls.Add(Me.Button2)
        '
        'EdoCuenta
        '
        Me.EdoCuenta.AllowUserToAddRows = False
        Me.EdoCuenta.AllowUserToDeleteRows = False
        Me.EdoCuenta.ReadOnly = True
        Me.EdoCuenta.MultiSelect = True
        Me.EdoCuenta.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.EdoCuenta.RowHeadersVisible = False
        Me.EdoCuenta.Location = New System.Drawing.Point(12, 70)
        Me.EdoCuenta.Name = "EdoCuenta"
        Me.EdoCuenta.Size = New System.Drawing.Size(976, 300)
        Me.Controls.Add(Me.EdoCuenta)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 383)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.Text = "Documento"
        Me.Controls.Add(Me.Label6)
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(117, 380)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(300, 20)
        Me.Controls.Add(Me.TextBox3)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 409)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 13)
        Me.Label7.Text = "Número"
        Me.Controls.Add(Me.Label7)
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(117, 406)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.TextBox4)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 435)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.Text = "Nro. control"
        Me.Controls.Add(Me.Label8)
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(117, 432)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.TextBox5)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 461)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 13)
        Me.Label9.Text = "Orden de compra"
        Me.Controls.Add(Me.Label9)
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(117, 458)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.TextBox6)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(435, 383)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 13)
        Me.Label10.Text = "Tipo de operación"
        Me.Controls.Add(Me.Label10)
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(540, 380)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.TextBox7)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(435, 409)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 13)
        Me.Label11.Text = "Usuario"
        Me.Controls.Add(Me.Label11)
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(540, 406)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.TextBox8)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(435, 435)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 13)
        Me.Label12.Text = "Emisión"
        Me.Controls.Add(Me.Label12)
        '
        'DateTimePicker4
        '
        Me.DateTimePicker4.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker4.Location = New System.Drawing.Point(540, 432)
        Me.DateTimePicker4.Name = "DateTimePicker4"
        Me.DateTimePicker4.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.DateTimePicker4)
        '
        'DateTimePicker5
        '
        Me.DateTimePicker5.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker5.ShowUpDown = True
        Me.DateTimePicker5.Location = New System.Drawing.Point(645, 432)
        Me.DateTimePicker5.Name = "DateTimePicker5"
        Me.DateTimePicker5.Size = New System.Drawing.Size(90, 20)
        Me.Controls.Add(Me.DateTimePicker5)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(435, 461)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 13)
        Me.Label13.Text = "Vencimiento"
        Me.Controls.Add(Me.Label13)
        '
        'DateTimePicker3
        '
        Me.DateTimePicker3.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker3.Location = New System.Drawing.Point(540, 458)
        Me.DateTimePicker3.Name = "DateTimePicker3"
        Me.DateTimePicker3.Size = New System.Drawing.Size(100, 20)
        Me.Controls.Add(Me.DateTimePicker3)
        '
        'DateTimePicker6
        '
        Me.DateTimePicker6.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DateTimePicker6.ShowUpDown = True
        Me.DateTimePicker6.Location = New System.Drawing.Point(645, 458)
        Me.DateTimePicker6.Name = "DateTimePicker6"
        Me.DateTimePicker6.Size = New System.Drawing.Size(90, 20)
        Me.Controls.Add(Me.DateTimePicker6)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(12, 530)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(90, 25)
        Me.Button3.Text = "Eliminar"
        Me.Controls.Add(Me.Button3)
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(110, 530)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(90, 25)
        Me.Button4.Text = "Modificar"
        Me.Controls.Add(Me.Button4)
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(208, 530)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 25)
        Me.Button5.Text = "Cambiar proveedor"
        Me.Controls.Add(Me.Button5)
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(336, 530)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(120, 25)
        Me.Button6.Text = "Imprimir / Enviar"
        Me.Controls.Add(Me.Button6)
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(908, 530)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(80, 25)
        Me.Button7.Text = "Cerrar"
        Me.Controls.Add(Me.Button7)
        '
        'Form17
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 570)
        Me.Name = "Form17"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Documentos de compras"
        CType(Me.EdoCuenta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents EdoCuenta As System.Windows.Forms.DataGridView
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker4 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker5 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker6 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
End Class
