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
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.DatosProv = New System.Windows.Forms.DataGridView()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox1)
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(12, 40)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox2)
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(12, 68)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox3)
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(12, 96)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox4)
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(12, 124)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox5)
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(12, 152)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox6)
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(12, 180)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox7)
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(12, 208)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox8)
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(12, 236)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox9)
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(12, 264)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox10)
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(12, 292)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox11)
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(12, 320)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox12)
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(12, 348)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox13)
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(12, 376)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox14)
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(12, 404)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.TextBox15)
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(12, 432)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.ComboBox1)
        '
        'ComboBox2
        '
        Me.ComboBox2.Location = New System.Drawing.Point(12, 460)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.ComboBox2)
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(12, 488)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.CheckBox1)
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(12, 516)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.CheckBox2)
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(12, 544)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.CheckBox3)
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(12, 572)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.DateTimePicker1)
        '
        'PictureBox2
        '
        Me.PictureBox2.Location = New System.Drawing.Point(12, 600)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(200, 22)
        Me.Controls.Add(Me.PictureBox2)
        '
        'DatosProv
        '
        Me.DatosProv.Location = New System.Drawing.Point(12, 628)
        Me.DatosProv.Name = "DatosProv"
        Me.DatosProv.Size = New System.Drawing.Size(560, 200)
        Me.Controls.Add(Me.DatosProv)
        '
        'Form42
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 858)
        Me.Name = "Form42"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Proveedores"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox9 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox13 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox14 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox15 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents DatosProv As System.Windows.Forms.DataGridView
End Class
