Partial Class ctrlAbout
    Inherits PWUtil5.ctrlPWBase

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
            m_Language = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.TextBox
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblDevelopment As System.Windows.Forms.Label
    Friend WithEvents lblSelbeRo As System.Windows.Forms.Label
    Friend WithEvents lblMail As System.Windows.Forms.Label
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ctrlAbout))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.btOK = New System.Windows.Forms.Button()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.txtVersion = New System.Windows.Forms.TextBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.lblDevelopment = New System.Windows.Forms.Label()
        Me.lblSelbeRo = New System.Windows.Forms.Label()
        Me.lblMail = New System.Windows.Forms.Label()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(52, 10)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(200, 24)
        Me.lblTitle.TabIndex = 14
        Me.lblTitle.Tag = "NOLANG"
        Me.lblTitle.Text = "Addin"
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(8, 8)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 16
        Me.Image1.TabStop = False
        '
        'btOK
        '
        Me.btOK.BackColor = System.Drawing.SystemColors.Control
        Me.btOK.CausesValidation = False
        Me.btOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btOK.Location = New System.Drawing.Point(360, 208)
        Me.btOK.Name = "btOK"
        Me.btOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btOK.Size = New System.Drawing.Size(80, 22)
        Me.btOK.TabIndex = 1
        Me.btOK.Text = "&OK"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(52, 40)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(50, 16)
        Me.lblVersion.TabIndex = 17
        Me.lblVersion.Text = "Version"
        '
        'txtVersion
        '
        Me.txtVersion.BackColor = System.Drawing.SystemColors.Control
        Me.txtVersion.Location = New System.Drawing.Point(112, 38)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.ReadOnly = True
        Me.txtVersion.Size = New System.Drawing.Size(82, 20)
        Me.txtVersion.TabIndex = 18
        Me.txtVersion.Text = ""
        '
        'txtPath
        '
        Me.txtPath.BackColor = System.Drawing.SystemColors.Control
        Me.txtPath.Location = New System.Drawing.Point(112, 62)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(328, 20)
        Me.txtPath.TabIndex = 20
        Me.txtPath.Text = ""
        '
        'lblPath
        '
        Me.lblPath.Location = New System.Drawing.Point(52, 64)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(50, 16)
        Me.lblPath.TabIndex = 19
        Me.lblPath.Text = "Pfad"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(4, 112)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 7)
        Me.GroupBox1.TabIndex = 21
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Tag = "NOLANG"
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(48, 126)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(70, 76)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'lblCopyright
        '
        Me.lblCopyright.Location = New System.Drawing.Point(52, 90)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Size = New System.Drawing.Size(294, 18)
        Me.lblCopyright.TabIndex = 23
        Me.lblCopyright.Tag = "NOLANG"
        Me.lblCopyright.Text = "© Sample Group 2003-2004"
        '
        'lblDevelopment
        '
        Me.lblDevelopment.Location = New System.Drawing.Point(148, 126)
        Me.lblDevelopment.Name = "lblDevelopment"
        Me.lblDevelopment.Size = New System.Drawing.Size(176, 18)
        Me.lblDevelopment.TabIndex = 24
        Me.lblDevelopment.Text = "Softwareentwicklung"
        '
        'lblSelbeRo
        '
        Me.lblSelbeRo.Location = New System.Drawing.Point(148, 150)
        Me.lblSelbeRo.Name = "lblSelbeRo"
        Me.lblSelbeRo.Size = New System.Drawing.Size(176, 18)
        Me.lblSelbeRo.TabIndex = 25
        Me.lblSelbeRo.Tag = "NOLANG"
        Me.lblSelbeRo.Text = "CODEWORKS"
        '
        'lblMail
        '
        Me.lblMail.Location = New System.Drawing.Point(148, 176)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(176, 18)
        Me.lblMail.TabIndex = 26
        Me.lblMail.Tag = "NOLANG"
        Me.lblMail.Text = "info@codeworks.example"
        '
        'ctrlAbout
        '
        Me.Controls.Add(Me.lblMail)
        Me.Controls.Add(Me.lblSelbeRo)
        Me.Controls.Add(Me.lblDevelopment)
        Me.Controls.Add(Me.lblCopyright)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.lblPath)
        Me.Controls.Add(Me.txtVersion)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.Image1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name = "ctrlAbout"
        Me.Size = New System.Drawing.Size(446, 236)
        Me.ResumeLayout(False)

    End Sub
End Class
