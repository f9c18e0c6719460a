<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ReportesTip1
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportesTip1))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BunifuElipse1 = New Bunifu.Framework.UI.BunifuElipse(Me.components)
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Btn_Whatsapp = New System.Windows.Forms.PictureBox()
        Me.Btn_Pantalla = New System.Windows.Forms.PictureBox()
        Me.Btn_Pdf = New System.Windows.Forms.PictureBox()
        Me.Btn_Email = New System.Windows.Forms.PictureBox()
        Me.Btn_Imprimir = New System.Windows.Forms.PictureBox()
        Me.BunifuElipse2 = New Bunifu.Framework.UI.BunifuElipse(Me.components)
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Btn_Whatsapp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Btn_Pantalla, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Btn_Pdf, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Btn_Email, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Btn_Imprimir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label8)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Location = New System.Drawing.Point(169, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(167, 99)
        Me.Panel2.TabIndex = 255
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Century Gothic", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(28, 82)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(115, 15)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Cargando Adjunto..."
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'BunifuElipse1
        '
        Me.BunifuElipse1.ElipseRadius = 20
        Me.BunifuElipse1.TargetControl = Me
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox4.Image = My.Resources.Resources.x
        Me.PictureBox4.Location = New System.Drawing.Point(466, 4)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(33, 30)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox4.TabIndex = 239
        Me.PictureBox4.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = My.Resources.Resources.load
        Me.PictureBox2.Location = New System.Drawing.Point(20, 3)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(123, 80)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'Btn_Whatsapp
        '
        Me.Btn_Whatsapp.Image = My.Resources.Resources.WhatsappN
        Me.Btn_Whatsapp.Location = New System.Drawing.Point(6, 40)
        Me.Btn_Whatsapp.Name = "Btn_Whatsapp"
        Me.Btn_Whatsapp.Size = New System.Drawing.Size(94, 75)
        Me.Btn_Whatsapp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Btn_Whatsapp.TabIndex = 256
        Me.Btn_Whatsapp.TabStop = False
        '
        'Btn_Pantalla
        '
        Me.Btn_Pantalla.Image = My.Resources.Resources.MonitorN
        Me.Btn_Pantalla.Location = New System.Drawing.Point(406, 40)
        Me.Btn_Pantalla.Name = "Btn_Pantalla"
        Me.Btn_Pantalla.Size = New System.Drawing.Size(94, 75)
        Me.Btn_Pantalla.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Btn_Pantalla.TabIndex = 240
        Me.Btn_Pantalla.TabStop = False
        '
        'Btn_Pdf
        '
        Me.Btn_Pdf.Image = My.Resources.Resources.PDFN
        Me.Btn_Pdf.Location = New System.Drawing.Point(306, 40)
        Me.Btn_Pdf.Name = "Btn_Pdf"
        Me.Btn_Pdf.Size = New System.Drawing.Size(94, 75)
        Me.Btn_Pdf.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Btn_Pdf.TabIndex = 2
        Me.Btn_Pdf.TabStop = False
        '
        'Btn_Email
        '
        Me.Btn_Email.Image = My.Resources.Resources.SobreN
        Me.Btn_Email.Location = New System.Drawing.Point(106, 40)
        Me.Btn_Email.Name = "Btn_Email"
        Me.Btn_Email.Size = New System.Drawing.Size(94, 75)
        Me.Btn_Email.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Btn_Email.TabIndex = 0
        Me.Btn_Email.TabStop = False
        '
        'Btn_Imprimir
        '
        Me.Btn_Imprimir.Image = My.Resources.Resources.ImpreN
        Me.Btn_Imprimir.Location = New System.Drawing.Point(206, 40)
        Me.Btn_Imprimir.Name = "Btn_Imprimir"
        Me.Btn_Imprimir.Size = New System.Drawing.Size(94, 75)
        Me.Btn_Imprimir.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Btn_Imprimir.TabIndex = 1
        Me.Btn_Imprimir.TabStop = False
        '
        'BunifuElipse2
        '
        Me.BunifuElipse2.ElipseRadius = 20
        Me.BunifuElipse2.TargetControl = Me.Panel2
        '
        'ReportesTip1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(41, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(226, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(506, 149)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Btn_Whatsapp)
        Me.Controls.Add(Me.Btn_Pantalla)
        Me.Controls.Add(Me.Btn_Pdf)
        Me.Controls.Add(Me.Btn_Email)
        Me.Controls.Add(Me.Btn_Imprimir)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ReportesTip1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Enviando Email"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Btn_Whatsapp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Btn_Pantalla, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Btn_Pdf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Btn_Email, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Btn_Imprimir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Btn_Email As PictureBox
    Friend WithEvents Btn_Imprimir As PictureBox
    Friend WithEvents Btn_Pdf As PictureBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents Btn_Pantalla As PictureBox
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label8 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents PrintDialog1 As PrintDialog
    Friend WithEvents Btn_Whatsapp As PictureBox
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BunifuElipse1 As Bunifu.Framework.UI.BunifuElipse
    Friend WithEvents BunifuElipse2 As Bunifu.Framework.UI.BunifuElipse
End Class
