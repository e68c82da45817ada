<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DetectaIDEquipo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DetectaIDEquipo))
        Me.btnRegistrarDatos = New System.Windows.Forms.Button()
        Me.lblDisco1 = New System.Windows.Forms.Label()
        Me.lblAvisoDeEdicion = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblSerieCero = New System.Windows.Forms.Label()
        Me.lblSerieTodos = New System.Windows.Forms.Label()
        Me.lblSerieDos = New System.Windows.Forms.Label()
        Me.lblSerieUno = New System.Windows.Forms.Label()
        Me.btnTerminar = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtIngreseRFC = New System.Windows.Forms.Label()
        Me.lblIngreseRFC = New System.Windows.Forms.Label()
        Me.lblSerieTres = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblSegPalab = New System.Windows.Forms.Label()
        Me.lblPrimPalab = New System.Windows.Forms.Label()
        Me.cmbCriptoPref = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnRegistrarCriptoPref = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblEncriptacionPref = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnRegistrarDatos
        '
        Me.btnRegistrarDatos.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnRegistrarDatos, "btnRegistrarDatos")
        Me.btnRegistrarDatos.Name = "btnRegistrarDatos"
        Me.btnRegistrarDatos.UseVisualStyleBackColor = False
        '
        'lblDisco1
        '
        resources.ApplyResources(Me.lblDisco1, "lblDisco1")
        Me.lblDisco1.BackColor = System.Drawing.Color.Transparent
        Me.lblDisco1.ForeColor = System.Drawing.Color.Black
        Me.lblDisco1.Name = "lblDisco1"
        '
        'lblAvisoDeEdicion
        '
        resources.ApplyResources(Me.lblAvisoDeEdicion, "lblAvisoDeEdicion")
        Me.lblAvisoDeEdicion.ForeColor = System.Drawing.Color.Black
        Me.lblAvisoDeEdicion.Name = "lblAvisoDeEdicion"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Name = "Label2"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Name = "Label3"
        '
        'lblSerieCero
        '
        Me.lblSerieCero.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSerieCero, "lblSerieCero")
        Me.lblSerieCero.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblSerieCero.Name = "lblSerieCero"
        '
        'lblSerieTodos
        '
        Me.lblSerieTodos.BackColor = System.Drawing.Color.Turquoise
        Me.lblSerieTodos.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblSerieTodos, "lblSerieTodos")
        Me.lblSerieTodos.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblSerieTodos.Name = "lblSerieTodos"
        '
        'lblSerieDos
        '
        Me.lblSerieDos.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSerieDos, "lblSerieDos")
        Me.lblSerieDos.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblSerieDos.Name = "lblSerieDos"
        '
        'lblSerieUno
        '
        Me.lblSerieUno.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSerieUno, "lblSerieUno")
        Me.lblSerieUno.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblSerieUno.Name = "lblSerieUno"
        '
        'btnTerminar
        '
        Me.btnTerminar.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnTerminar, "btnTerminar")
        Me.btnTerminar.Name = "btnTerminar"
        Me.btnTerminar.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.bg
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.LemonChiffon
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtIngreseRFC
        '
        Me.txtIngreseRFC.BackColor = System.Drawing.Color.Turquoise
        Me.txtIngreseRFC.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.txtIngreseRFC, "txtIngreseRFC")
        Me.txtIngreseRFC.ForeColor = System.Drawing.Color.DarkBlue
        Me.txtIngreseRFC.Name = "txtIngreseRFC"
        '
        'lblIngreseRFC
        '
        resources.ApplyResources(Me.lblIngreseRFC, "lblIngreseRFC")
        Me.lblIngreseRFC.ForeColor = System.Drawing.Color.Black
        Me.lblIngreseRFC.Name = "lblIngreseRFC"
        '
        'lblSerieTres
        '
        Me.lblSerieTres.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblSerieTres, "lblSerieTres")
        Me.lblSerieTres.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblSerieTres.Name = "lblSerieTres"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Name = "Label5"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.lblSerieTres)
        Me.GroupBox1.Controls.Add(Me.btnRegistrarDatos)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.lblDisco1)
        Me.GroupBox1.Controls.Add(Me.txtIngreseRFC)
        Me.GroupBox1.Controls.Add(Me.lblAvisoDeEdicion)
        Me.GroupBox1.Controls.Add(Me.lblIngreseRFC)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.lblSerieCero)
        Me.GroupBox1.Controls.Add(Me.btnTerminar)
        Me.GroupBox1.Controls.Add(Me.lblSerieTodos)
        Me.GroupBox1.Controls.Add(Me.lblSerieUno)
        Me.GroupBox1.Controls.Add(Me.lblSerieDos)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblSegPalab)
        Me.GroupBox2.Controls.Add(Me.lblPrimPalab)
        Me.GroupBox2.Controls.Add(Me.cmbCriptoPref)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.btnRegistrarCriptoPref)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.lblEncriptacionPref)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.ForeColor = System.Drawing.Color.DarkRed
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'lblSegPalab
        '
        Me.lblSegPalab.BackColor = System.Drawing.Color.SteelBlue
        Me.lblSegPalab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblSegPalab, "lblSegPalab")
        Me.lblSegPalab.ForeColor = System.Drawing.Color.Navy
        Me.lblSegPalab.Name = "lblSegPalab"
        '
        'lblPrimPalab
        '
        Me.lblPrimPalab.BackColor = System.Drawing.Color.SteelBlue
        Me.lblPrimPalab.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.lblPrimPalab, "lblPrimPalab")
        Me.lblPrimPalab.ForeColor = System.Drawing.Color.Navy
        Me.lblPrimPalab.Name = "lblPrimPalab"
        '
        'cmbCriptoPref
        '
        resources.ApplyResources(Me.cmbCriptoPref, "cmbCriptoPref")
        Me.cmbCriptoPref.ForeColor = System.Drawing.Color.Navy
        Me.cmbCriptoPref.FormattingEnabled = True
        Me.cmbCriptoPref.Items.AddRange(New Object() {resources.GetString("cmbCriptoPref.Items"), resources.GetString("cmbCriptoPref.Items1"), resources.GetString("cmbCriptoPref.Items2")})
        Me.cmbCriptoPref.Name = "cmbCriptoPref"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.DarkGreen
        Me.Label6.Name = "Label6"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightBlue
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Name = "Label1"
        '
        'btnRegistrarCriptoPref
        '
        Me.btnRegistrarCriptoPref.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.btnRegistrarCriptoPref, "btnRegistrarCriptoPref")
        Me.btnRegistrarCriptoPref.ForeColor = System.Drawing.Color.DarkGreen
        Me.btnRegistrarCriptoPref.Name = "btnRegistrarCriptoPref"
        Me.btnRegistrarCriptoPref.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.MediumAquamarine
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Name = "Label10"
        '
        'lblEncriptacionPref
        '
        Me.lblEncriptacionPref.BackColor = System.Drawing.Color.Turquoise
        Me.lblEncriptacionPref.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.lblEncriptacionPref, "lblEncriptacionPref")
        Me.lblEncriptacionPref.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblEncriptacionPref.Name = "lblEncriptacionPref"
        '
        'DetectaIDEquipo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.FondoCalcs
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "DetectaIDEquipo"
        Me.Opacity = 0.9R
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRegistrarDatos As System.Windows.Forms.Button
    Friend WithEvents lblDisco1 As System.Windows.Forms.Label
    Friend WithEvents lblAvisoDeEdicion As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblSerieCero As System.Windows.Forms.Label
    Friend WithEvents lblSerieTodos As System.Windows.Forms.Label
    Friend WithEvents lblSerieDos As System.Windows.Forms.Label
    Friend WithEvents lblSerieUno As System.Windows.Forms.Label
    Friend WithEvents btnTerminar As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtIngreseRFC As System.Windows.Forms.Label
    Friend WithEvents lblIngreseRFC As System.Windows.Forms.Label
    Friend WithEvents lblSerieTres As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbCriptoPref As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnRegistrarCriptoPref As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblEncriptacionPref As System.Windows.Forms.Label
    Friend WithEvents lblSegPalab As System.Windows.Forms.Label
    Friend WithEvents lblPrimPalab As System.Windows.Forms.Label

End Class
