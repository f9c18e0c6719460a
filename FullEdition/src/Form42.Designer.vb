<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form42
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
        Me.DatosProv = New System.Windows.Forms.DataGridView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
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
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button12 = New System.Windows.Forms.Button()
        CType(Me.DatosProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.Text = "Buscar"
        Me.Controls.Add(Me.Label1)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(60, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(220, 20)
        Me.Controls.Add(Me.TextBox1)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(285, 11)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 22)
        Me.Button1.Text = "Buscar"
        Me.Controls.Add(Me.Button1)
        '
        'DatosProv
        '
        Me.DatosProv.AllowUserToAddRows = False
        Me.DatosProv.AllowUserToDeleteRows = False
        Me.DatosProv.ReadOnly = True
        Me.DatosProv.MultiSelect = False
        Me.DatosProv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DatosProv.RowHeadersVisible = False
        Me.DatosProv.Location = New System.Drawing.Point(12, 40)
        Me.DatosProv.Name = "DatosProv"
        Me.DatosProv.Size = New System.Drawing.Size(348, 490)
        Me.Controls.Add(Me.DatosProv)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(380, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 13)
        Me.Label2.Text = "Código"
        Me.Controls.Add(Me.Label2)
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(485, 12)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(120, 20)
        Me.Controls.Add(Me.TextBox2)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(380, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 13)
        Me.Label3.Text = "Nombre"
        Me.Controls.Add(Me.Label3)
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(485, 38)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(300, 20)
        Me.Controls.Add(Me.TextBox3)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(380, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 13)
        Me.Label4.Text = "RNC / RIF"
        Me.Controls.Add(Me.Label4)
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(485, 64)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.TextBox4)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(380, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.Text = "Clase"
        Me.Controls.Add(Me.Label5)
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(485, 90)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.TextBox5)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(380, 119)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.Text = "% Retención"
        Me.Controls.Add(Me.Label6)
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(485, 116)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(80, 20)
        Me.Controls.Add(Me.TextBox6)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(380, 145)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 13)
        Me.Label7.Text = "Días de crédito"
        Me.Controls.Add(Me.Label7)
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(485, 142)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(80, 20)
        Me.Controls.Add(Me.TextBox7)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(380, 171)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 13)
        Me.Label8.Text = "Dirección"
        Me.Controls.Add(Me.Label8)
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(485, 168)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(300, 20)
        Me.Controls.Add(Me.TextBox8)
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(485, 194)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(300, 20)
        Me.Controls.Add(Me.TextBox9)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(380, 223)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 13)
        Me.Label9.Text = "Teléfono"
        Me.Controls.Add(Me.Label9)
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(485, 220)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.TextBox10)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(380, 249)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 13)
        Me.Label10.Text = "Móvil"
        Me.Controls.Add(Me.Label10)
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(485, 246)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.TextBox11)
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(380, 275)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 13)
        Me.Label11.Text = "Email"
        Me.Controls.Add(Me.Label11)
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(485, 272)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(300, 20)
        Me.Controls.Add(Me.TextBox12)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(380, 301)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 13)
        Me.Label12.Text = "Zona postal"
        Me.Controls.Add(Me.Label12)
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(485, 298)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(80, 20)
        Me.Controls.Add(Me.TextBox13)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(380, 327)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 13)
        Me.Label13.Text = "Observaciones"
        Me.Controls.Add(Me.Label13)
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(485, 324)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(300, 20)
        Me.Controls.Add(Me.TextBox14)
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(380, 353)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 13)
        Me.Label14.Text = "Representante"
        Me.Controls.Add(Me.Label14)
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(485, 350)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(300, 20)
        Me.Controls.Add(Me.TextBox15)
        '
        'Button5
        '
        Me.Button5.Visible = False
        Me.Button5.Location = New System.Drawing.Point(640, 37)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(90, 22)
        Me.Button5.Text = "Verificar ID"
        Me.Controls.Add(Me.Button5)
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(380, 379)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 13)
        Me.Label15.Text = "Retención IVA"
        Me.Controls.Add(Me.Label15)
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"No es agente", "Agente de retención"})
        Me.ComboBox1.Location = New System.Drawing.Point(485, 376)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(150, 21)
        Me.Controls.Add(Me.ComboBox1)
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(380, 405)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(100, 13)
        Me.Label16.Text = "Tipo de proveedor"
        Me.Controls.Add(Me.Label16)
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Items.AddRange(New Object() {"Nacional", "Extranjero"})
        Me.ComboBox2.Location = New System.Drawing.Point(485, 402)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(150, 21)
        Me.Controls.Add(Me.ComboBox2)
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(380, 431)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(100, 13)
        Me.Label17.Text = "Fecha de registro"
        Me.Controls.Add(Me.Label17)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DateTimePicker1.Location = New System.Drawing.Point(485, 428)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(150, 20)
        Me.Controls.Add(Me.DateTimePicker1)
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(485, 454)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(80, 20)
        Me.CheckBox1.Text = "Activo"
        Me.Controls.Add(Me.CheckBox1)
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(570, 454)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(100, 20)
        Me.CheckBox2.Text = "Retiene ISLR"
        Me.Controls.Add(Me.CheckBox2)
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(675, 454)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(120, 20)
        Me.CheckBox3.Text = "Moneda extranjera"
        Me.Controls.Add(Me.CheckBox3)
        '
        'PictureBox2
        '
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.Location = New System.Drawing.Point(800, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(150, 150)
        Me.Controls.Add(Me.PictureBox2)
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(800, 168)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(72, 23)
        Me.Button11.Text = "Imagen..."
        Me.Controls.Add(Me.Button11)
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(878, 168)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(72, 23)
        Me.Button10.Text = "Quitar"
        Me.Controls.Add(Me.Button10)
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(12, 540)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(80, 25)
        Me.Button7.Text = "Nuevo"
        Me.Controls.Add(Me.Button7)
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(100, 540)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(80, 25)
        Me.Button8.Text = "Modificar"
        Me.Controls.Add(Me.Button8)
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(188, 540)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(80, 25)
        Me.Button9.Text = "Borrar"
        Me.Controls.Add(Me.Button9)
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(385, 540)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(90, 25)
        Me.Button6.Text = "Guardar"
        Me.Controls.Add(Me.Button6)
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(870, 540)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(80, 25)
        Me.Button12.Text = "Cerrar"
        Me.Controls.Add(Me.Button12)
        '
        'Form42
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(970, 580)
        Me.Name = "Form42"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Proveedores"
        CType(Me.DatosProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DatosProv As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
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
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button
End Class
