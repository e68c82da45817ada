<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCargaDaldeVan
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCargaDaldeVan))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.lblVerionExcel = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblRegStatus = New System.Windows.Forms.Label()
        Me.lblEnviarCorreo = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtLicenseKey = New System.Windows.Forms.TextBox()
        Me.lblDelRFC = New System.Windows.Forms.Label()
        Me.lblContratante = New System.Windows.Forms.Label()
        Me.lblAvisoRojo = New System.Windows.Forms.Label()
        Me.lblExpires = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RectangleShape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.LineShape2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.LineShape1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.lblEstatusDelActivacion = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.bg
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox1.Location = New System.Drawing.Point(19, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(137, 45)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 84
        Me.PictureBox1.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.BackgroundImage = My.Resources.Resources.NomTDIExCalc
        Me.PictureBox3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox3.Location = New System.Drawing.Point(160, 17)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(300, 39)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 92
        Me.PictureBox3.TabStop = False
        '
        'lblVerionExcel
        '
        Me.lblVerionExcel.BackColor = System.Drawing.Color.Transparent
        Me.lblVerionExcel.Font = New System.Drawing.Font("Calibri", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVerionExcel.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblVerionExcel.Location = New System.Drawing.Point(15, 58)
        Me.lblVerionExcel.Name = "lblVerionExcel"
        Me.lblVerionExcel.Size = New System.Drawing.Size(447, 21)
        Me.lblVerionExcel.TabIndex = 93
        Me.lblVerionExcel.Text = "Cargador de Funciones de AS-FisCalc de BELRALIO para Microsoft Excel" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblVerionExcel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial Narrow", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(73, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(337, 17)
        Me.Label2.TabIndex = 100
        Me.Label2.Text = "PARA ASESORIA Y SOPORTE TECNICO, CONTACTE A: "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Firebrick
        Me.lblVersion.Location = New System.Drawing.Point(352, 221)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(43, 14)
        Me.lblVersion.TabIndex = 103
        Me.lblVersion.Text = "Version"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRegStatus
        '
        Me.lblRegStatus.AutoSize = True
        Me.lblRegStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblRegStatus.Location = New System.Drawing.Point(238, 221)
        Me.lblRegStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRegStatus.Name = "lblRegStatus"
        Me.lblRegStatus.Size = New System.Drawing.Size(42, 13)
        Me.lblRegStatus.TabIndex = 104
        Me.lblRegStatus.Text = "Estatus"
        '
        'lblEnviarCorreo
        '
        Me.lblEnviarCorreo.BackColor = System.Drawing.Color.Transparent
        Me.lblEnviarCorreo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblEnviarCorreo.Font = New System.Drawing.Font("Calibri", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEnviarCorreo.ForeColor = System.Drawing.Color.Navy
        Me.lblEnviarCorreo.Location = New System.Drawing.Point(70, 105)
        Me.lblEnviarCorreo.Name = "lblEnviarCorreo"
        Me.lblEnviarCorreo.Size = New System.Drawing.Size(340, 18)
        Me.lblEnviarCorreo.TabIndex = 105
        Me.lblEnviarCorreo.Text = "solicitosoporte@velvavo.mx"
        Me.lblEnviarCorreo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblEnviarCorreo.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Revue BT", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label6.Location = New System.Drawing.Point(52, 165)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(378, 23)
        Me.Label6.TabIndex = 106
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label6.Visible = False
        '
        'txtLicenseKey
        '
        Me.txtLicenseKey.Location = New System.Drawing.Point(12, 164)
        Me.txtLicenseKey.Name = "txtLicenseKey"
        Me.txtLicenseKey.Size = New System.Drawing.Size(457, 20)
        Me.txtLicenseKey.TabIndex = 107
        Me.txtLicenseKey.Visible = False
        '
        'lblDelRFC
        '
        Me.lblDelRFC.BackColor = System.Drawing.Color.Transparent
        Me.lblDelRFC.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelRFC.Font = New System.Drawing.Font("Calibri", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDelRFC.ForeColor = System.Drawing.Color.DarkRed
        Me.lblDelRFC.Location = New System.Drawing.Point(14, 208)
        Me.lblDelRFC.Name = "lblDelRFC"
        Me.lblDelRFC.Size = New System.Drawing.Size(210, 38)
        Me.lblDelRFC.TabIndex = 108
        Me.lblDelRFC.Text = "El RFC"
        Me.lblDelRFC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblContratante
        '
        Me.lblContratante.BackColor = System.Drawing.Color.Transparent
        Me.lblContratante.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblContratante.Font = New System.Drawing.Font("Calibri", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContratante.ForeColor = System.Drawing.Color.Black
        Me.lblContratante.Location = New System.Drawing.Point(12, 246)
        Me.lblContratante.Name = "lblContratante"
        Me.lblContratante.Size = New System.Drawing.Size(213, 33)
        Me.lblContratante.TabIndex = 109
        Me.lblContratante.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblAvisoRojo
        '
        Me.lblAvisoRojo.BackColor = System.Drawing.Color.Transparent
        Me.lblAvisoRojo.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvisoRojo.ForeColor = System.Drawing.Color.Red
        Me.lblAvisoRojo.Location = New System.Drawing.Point(12, 220)
        Me.lblAvisoRojo.Name = "lblAvisoRojo"
        Me.lblAvisoRojo.Size = New System.Drawing.Size(211, 61)
        Me.lblAvisoRojo.TabIndex = 110
        Me.lblAvisoRojo.Text = "La primera vez que inicie este control, puede elegir NO usar la Licencia activa y " &
    "SOLICITAR una NUEVA de 60 días de uso."
        Me.lblAvisoRojo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblExpires
        '
        Me.lblExpires.AutoSize = True
        Me.lblExpires.BackColor = System.Drawing.Color.Transparent
        Me.lblExpires.Font = New System.Drawing.Font("Calibri", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExpires.Location = New System.Drawing.Point(238, 204)
        Me.lblExpires.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblExpires.Name = "lblExpires"
        Me.lblExpires.Size = New System.Drawing.Size(58, 14)
        Me.lblExpires.TabIndex = 111
        Me.lblExpires.Text = "Expiración"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.Font = New System.Drawing.Font("Calibri", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(241, 240)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(97, 41)
        Me.btnClose.TabIndex = 113
        Me.btnClose.Text = "   &Cerrar"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.Color.Transparent
        Me.btnSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSave.Font = New System.Drawing.Font("Calibri", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(348, 240)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(114, 41)
        Me.btnSave.TabIndex = 114
        Me.btnSave.Text = "&ACTIVAR:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "AS-FisCalc"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.RectangleShape1, Me.LineShape2, Me.LineShape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(481, 293)
        Me.ShapeContainer1.TabIndex = 115
        Me.ShapeContainer1.TabStop = False
        '
        'RectangleShape1
        '
        Me.RectangleShape1.BorderColor = System.Drawing.Color.Turquoise
        Me.RectangleShape1.BorderWidth = 2
        Me.RectangleShape1.Location = New System.Drawing.Point(10, 200)
        Me.RectangleShape1.Name = "RectangleShape1"
        Me.RectangleShape1.Size = New System.Drawing.Size(224, 78)
        '
        'LineShape2
        '
        Me.LineShape2.BorderColor = System.Drawing.Color.Turquoise
        Me.LineShape2.BorderWidth = 2
        Me.LineShape2.Name = "LineShape2"
        Me.LineShape2.X1 = 242
        Me.LineShape2.X2 = 472
        Me.LineShape2.Y1 = 199
        Me.LineShape2.Y2 = 199
        '
        'LineShape1
        '
        Me.LineShape1.BorderColor = System.Drawing.Color.Turquoise
        Me.LineShape1.BorderWidth = 2
        Me.LineShape1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.LineShape1.Name = "LineShape1"
        Me.LineShape1.X1 = 10
        Me.LineShape1.X2 = 472
        Me.LineShape1.Y1 = 175
        Me.LineShape1.Y2 = 175
        '
        'lblEstatusDelActivacion
        '
        Me.lblEstatusDelActivacion.BackColor = System.Drawing.Color.Transparent
        Me.lblEstatusDelActivacion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblEstatusDelActivacion.Font = New System.Drawing.Font("Calibri", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstatusDelActivacion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblEstatusDelActivacion.Location = New System.Drawing.Point(51, 133)
        Me.lblEstatusDelActivacion.Name = "lblEstatusDelActivacion"
        Me.lblEstatusDelActivacion.Size = New System.Drawing.Size(379, 32)
        Me.lblEstatusDelActivacion.TabIndex = 116
        Me.lblEstatusDelActivacion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmCargaDaldeVan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(481, 293)
        Me.Controls.Add(Me.lblEstatusDelActivacion)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lblExpires)
        Me.Controls.Add(Me.lblDelRFC)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblEnviarCorreo)
        Me.Controls.Add(Me.lblRegStatus)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblVerionExcel)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblContratante)
        Me.Controls.Add(Me.lblAvisoRojo)
        Me.Controls.Add(Me.txtLicenseKey)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCargaDaldeVan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Cargador de AS-FisCalc"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents lblVerionExcel As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblVersion As Label
    Friend WithEvents lblRegStatus As Label
    Friend WithEvents lblEnviarCorreo As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtLicenseKey As TextBox
    Friend WithEvents lblDelRFC As Label
    Friend WithEvents lblContratante As Label
    Friend WithEvents lblAvisoRojo As Label
    Friend WithEvents lblExpires As Label
    Friend WithEvents btnClose As Button
    Friend WithEvents btnSave As Button
    Private WithEvents ShapeContainer1 As PowerPacks.ShapeContainer
    Private WithEvents LineShape2 As PowerPacks.LineShape
    Private WithEvents LineShape1 As PowerPacks.LineShape
    Private WithEvents RectangleShape1 As PowerPacks.RectangleShape
    Friend WithEvents lblEstatusDelActivacion As Label
End Class
