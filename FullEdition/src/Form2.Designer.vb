<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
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
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 15)
        Me.Label2.Size = New System.Drawing.Size(110, 20)
        Me.Label2.Text = "Servidor SQL"
        Me.Label2.Name = "Label2"
        Me.Controls.Add(Me.Label2)
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 43)
        Me.Label3.Size = New System.Drawing.Size(110, 20)
        Me.Label3.Text = "Base de datos"
        Me.Label3.Name = "Label3"
        Me.Controls.Add(Me.Label3)
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 71)
        Me.Label4.Size = New System.Drawing.Size(110, 20)
        Me.Label4.Text = "Usuario SQL"
        Me.Label4.Name = "Label4"
        Me.Controls.Add(Me.Label4)
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 99)
        Me.Label5.Size = New System.Drawing.Size(110, 20)
        Me.Label5.Text = "Contraseña SQL"
        Me.Label5.Name = "Label5"
        Me.Controls.Add(Me.Label5)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 127)
        Me.Label6.Size = New System.Drawing.Size(110, 20)
        Me.Label6.Text = "Empresa"
        Me.Label6.Name = "Label6"
        Me.Controls.Add(Me.Label6)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 155)
        Me.Label7.Size = New System.Drawing.Size(110, 20)
        Me.Label7.Text = "ID Canal"
        Me.Label7.Name = "Label7"
        Me.Controls.Add(Me.Label7)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 183)
        Me.Label8.Size = New System.Drawing.Size(110, 20)
        Me.Label8.Text = "País"
        Me.Label8.Name = "Label8"
        Me.Controls.Add(Me.Label8)
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(130, 12)
        Me.TextBox1.Size = New System.Drawing.Size(250, 20)
        Me.TextBox1.Name = "TextBox1"
        Me.Controls.Add(Me.TextBox1)
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(130, 40)
        Me.TextBox2.Size = New System.Drawing.Size(250, 20)
        Me.TextBox2.Name = "TextBox2"
        Me.Controls.Add(Me.TextBox2)
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(130, 68)
        Me.TextBox3.Size = New System.Drawing.Size(250, 20)
        Me.TextBox3.Name = "TextBox3"
        Me.Controls.Add(Me.TextBox3)
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(130, 96)
        Me.TextBox4.Size = New System.Drawing.Size(250, 20)
        Me.TextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox4.Name = "TextBox4"
        Me.Controls.Add(Me.TextBox4)
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(130, 124)
        Me.TextBox5.Size = New System.Drawing.Size(250, 20)
        Me.TextBox5.Name = "TextBox5"
        Me.Controls.Add(Me.TextBox5)
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(130, 152)
        Me.TextBox6.Size = New System.Drawing.Size(250, 20)
        Me.TextBox6.Name = "TextBox6"
        Me.Controls.Add(Me.TextBox6)
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(130, 180)
        Me.ComboBox1.Size = New System.Drawing.Size(250, 21)
        Me.ComboBox1.Name = "ComboBox1"
        Me.Controls.Add(Me.ComboBox1)
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(390, 151)
        Me.Button1.Size = New System.Drawing.Size(110, 24)
        Me.Button1.Text = "Validar canal"
        Me.Button1.Name = "Button1"
        Me.Controls.Add(Me.Button1)
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 211)
        Me.Label9.Size = New System.Drawing.Size(110, 20)
        Me.Label9.Text = "Canal"
        Me.Label9.Name = "Label9"
        Me.Controls.Add(Me.Label9)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(130, 211)
        Me.Label12.Size = New System.Drawing.Size(370, 20)
        Me.Label12.Text = ""
        Me.Label12.Name = "Label12"
        Me.Controls.Add(Me.Label12)
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 236)
        Me.Label10.Size = New System.Drawing.Size(110, 20)
        Me.Label10.Text = "Representante"
        Me.Label10.Name = "Label10"
        Me.Controls.Add(Me.Label10)
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(130, 236)
        Me.Label20.Size = New System.Drawing.Size(370, 20)
        Me.Label20.Text = ""
        Me.Label20.Name = "Label20"
        Me.Controls.Add(Me.Label20)
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(390, 180)
        Me.ProgressBar2.Size = New System.Drawing.Size(110, 20)
        Me.ProgressBar2.Visible = False
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.Controls.Add(Me.ProgressBar2)
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(130, 265)
        Me.Button2.Size = New System.Drawing.Size(120, 28)
        Me.Button2.Text = "Instalar / Conectar"
        Me.Button2.Name = "Button2"
        Me.Controls.Add(Me.Button2)
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(260, 265)
        Me.Button3.Size = New System.Drawing.Size(120, 28)
        Me.Button3.Text = "Cancelar"
        Me.Button3.Name = "Button3"
        Me.Controls.Add(Me.Button3)
        '
        'Panel1
        '
        Me.Panel1.Location = New System.Drawing.Point(12, 302)
        Me.Panel1.Size = New System.Drawing.Size(488, 50)
        Me.Panel1.Visible = False
        Me.Panel1.Name = "Panel1"
        Me.Controls.Add(Me.Panel1)
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Size = New System.Drawing.Size(488, 20)
        Me.Label1.Text = ""
        Me.Label1.Name = "Label1"
        Me.Panel1.Controls.Add(Me.Label1)
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(0, 24)
        Me.ProgressBar1.Size = New System.Drawing.Size(488, 20)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(512, 362)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Instalación / Nueva conexión"
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
