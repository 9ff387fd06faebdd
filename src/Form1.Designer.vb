<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.BTNEXIT = New System.Windows.Forms.Button
        Me.BTNABOUT = New System.Windows.Forms.Button
        Me.groupBox4 = New System.Windows.Forms.GroupBox
        Me.BTNCLEAR = New System.Windows.Forms.Button
        Me.LBLIST = New System.Windows.Forms.ListBox
        Me.groupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckKeepTwainDialogOpen = New System.Windows.Forms.CheckBox
        Me.BTNSCAN = New System.Windows.Forms.Button
        Me.CHKVIEWIMAGE = New System.Windows.Forms.CheckBox
        Me.RBHWBATCH = New System.Windows.Forms.RadioButton
        Me.RBSWBATCH = New System.Windows.Forms.RadioButton
        Me.RBCLIPBOARD = New System.Windows.Forms.RadioButton
        Me.RBFILE = New System.Windows.Forms.RadioButton
        Me.RBDISPLAY = New System.Windows.Forms.RadioButton
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.BOX = New System.Windows.Forms.GroupBox
        Me.EDTSET = New System.Windows.Forms.TextBox
        Me.BTNRESET = New System.Windows.Forms.Button
        Me.BTNSET = New System.Windows.Forms.Button
        Me.LBVALUES = New System.Windows.Forms.ListBox
        Me.BTNGETDEFAULT = New System.Windows.Forms.Button
        Me.BTNGETCURRENT = New System.Windows.Forms.Button
        Me.BTNGET = New System.Windows.Forms.Button
        Me.STCONTAINER = New System.Windows.Forms.Label
        Me.label5 = New System.Windows.Forms.Label
        Me.STTYPE = New System.Windows.Forms.Label
        Me.label4 = New System.Windows.Forms.Label
        Me.LBCAPS = New System.Windows.Forms.ListBox
        Me.BTNSELECTSOURCE = New System.Windows.Forms.Button
        Me.EDTSTSOURCE = New System.Windows.Forms.Label
        Me.pictureBox1 = New System.Windows.Forms.PictureBox
        Me.label2 = New System.Windows.Forms.Label
        Me.label3 = New System.Windows.Forms.Label
        Me.label1 = New System.Windows.Forms.Label
        Me.BiTwain = New AxBITWAINLib.AxBiTwain
        Me.groupBox4.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.BOX.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BiTwain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BTNEXIT
        '
        Me.BTNEXIT.Location = New System.Drawing.Point(472, 632)
        Me.BTNEXIT.Name = "BTNEXIT"
        Me.BTNEXIT.Size = New System.Drawing.Size(75, 23)
        Me.BTNEXIT.TabIndex = 21
        Me.BTNEXIT.Text = "E&xit"
        '
        'BTNABOUT
        '
        Me.BTNABOUT.Location = New System.Drawing.Point(368, 632)
        Me.BTNABOUT.Name = "BTNABOUT"
        Me.BTNABOUT.Size = New System.Drawing.Size(75, 23)
        Me.BTNABOUT.TabIndex = 20
        Me.BTNABOUT.Text = "Ab&out"
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.BTNCLEAR)
        Me.groupBox4.Controls.Add(Me.LBLIST)
        Me.groupBox4.Location = New System.Drawing.Point(8, 512)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(544, 112)
        Me.groupBox4.TabIndex = 19
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "Messages"
        '
        'BTNCLEAR
        '
        Me.BTNCLEAR.Location = New System.Drawing.Point(464, 80)
        Me.BTNCLEAR.Name = "BTNCLEAR"
        Me.BTNCLEAR.Size = New System.Drawing.Size(72, 24)
        Me.BTNCLEAR.TabIndex = 1
        Me.BTNCLEAR.Text = "Cle&ar List"
        '
        'LBLIST
        '
        Me.LBLIST.Location = New System.Drawing.Point(8, 16)
        Me.LBLIST.Name = "LBLIST"
        Me.LBLIST.Size = New System.Drawing.Size(528, 56)
        Me.LBLIST.TabIndex = 0
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.CheckKeepTwainDialogOpen)
        Me.groupBox3.Controls.Add(Me.BTNSCAN)
        Me.groupBox3.Controls.Add(Me.CHKVIEWIMAGE)
        Me.groupBox3.Controls.Add(Me.RBHWBATCH)
        Me.groupBox3.Controls.Add(Me.RBSWBATCH)
        Me.groupBox3.Controls.Add(Me.RBCLIPBOARD)
        Me.groupBox3.Controls.Add(Me.RBFILE)
        Me.groupBox3.Controls.Add(Me.RBDISPLAY)
        Me.groupBox3.Location = New System.Drawing.Point(8, 392)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(544, 112)
        Me.groupBox3.TabIndex = 18
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "Scanning"
        '
        'CheckKeepTwainDialogOpen
        '
        Me.CheckKeepTwainDialogOpen.AutoSize = True
        Me.CheckKeepTwainDialogOpen.Location = New System.Drawing.Point(179, 83)
        Me.CheckKeepTwainDialogOpen.Name = "CheckKeepTwainDialogOpen"
        Me.CheckKeepTwainDialogOpen.Size = New System.Drawing.Size(237, 17)
        Me.CheckKeepTwainDialogOpen.TabIndex = 8
        Me.CheckKeepTwainDialogOpen.Text = "Keep Twain scan dialog open after scanning"
        Me.CheckKeepTwainDialogOpen.UseVisualStyleBackColor = True
        '
        'BTNSCAN
        '
        Me.BTNSCAN.Location = New System.Drawing.Point(456, 80)
        Me.BTNSCAN.Name = "BTNSCAN"
        Me.BTNSCAN.Size = New System.Drawing.Size(75, 23)
        Me.BTNSCAN.TabIndex = 6
        Me.BTNSCAN.Text = "S&can"
        '
        'CHKVIEWIMAGE
        '
        Me.CHKVIEWIMAGE.Location = New System.Drawing.Point(16, 83)
        Me.CHKVIEWIMAGE.Name = "CHKVIEWIMAGE"
        Me.CHKVIEWIMAGE.Size = New System.Drawing.Size(168, 16)
        Me.CHKVIEWIMAGE.TabIndex = 5
        Me.CHKVIEWIMAGE.Text = "&View Image After Scanning"
        '
        'RBHWBATCH
        '
        Me.RBHWBATCH.Location = New System.Drawing.Point(376, 48)
        Me.RBHWBATCH.Name = "RBHWBATCH"
        Me.RBHWBATCH.Size = New System.Drawing.Size(160, 16)
        Me.RBHWBATCH.TabIndex = 4
        Me.RBHWBATCH.Text = "&Hardware Batch Scanning"
        '
        'RBSWBATCH
        '
        Me.RBSWBATCH.Location = New System.Drawing.Point(376, 24)
        Me.RBSWBATCH.Name = "RBSWBATCH"
        Me.RBSWBATCH.Size = New System.Drawing.Size(152, 16)
        Me.RBSWBATCH.TabIndex = 3
        Me.RBSWBATCH.Text = "Soft&ware Batch Scanning"
        '
        'RBCLIPBOARD
        '
        Me.RBCLIPBOARD.Location = New System.Drawing.Point(248, 24)
        Me.RBCLIPBOARD.Name = "RBCLIPBOARD"
        Me.RBCLIPBOARD.Size = New System.Drawing.Size(120, 16)
        Me.RBCLIPBOARD.TabIndex = 2
        Me.RBCLIPBOARD.Text = "Scan &to Clipboard"
        '
        'RBFILE
        '
        Me.RBFILE.Location = New System.Drawing.Point(136, 24)
        Me.RBFILE.Name = "RBFILE"
        Me.RBFILE.Size = New System.Drawing.Size(88, 16)
        Me.RBFILE.TabIndex = 1
        Me.RBFILE.Text = "Scan to &File"
        '
        'RBDISPLAY
        '
        Me.RBDISPLAY.Location = New System.Drawing.Point(16, 24)
        Me.RBDISPLAY.Name = "RBDISPLAY"
        Me.RBDISPLAY.Size = New System.Drawing.Size(104, 16)
        Me.RBDISPLAY.TabIndex = 0
        Me.RBDISPLAY.Text = "Scan to D&isplay"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.BOX)
        Me.groupBox1.Controls.Add(Me.LBCAPS)
        Me.groupBox1.Location = New System.Drawing.Point(8, 112)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(544, 272)
        Me.groupBox1.TabIndex = 17
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Supported Capabilities"
        '
        'BOX
        '
        Me.BOX.Controls.Add(Me.EDTSET)
        Me.BOX.Controls.Add(Me.BTNRESET)
        Me.BOX.Controls.Add(Me.BTNSET)
        Me.BOX.Controls.Add(Me.LBVALUES)
        Me.BOX.Controls.Add(Me.BTNGETDEFAULT)
        Me.BOX.Controls.Add(Me.BTNGETCURRENT)
        Me.BOX.Controls.Add(Me.BTNGET)
        Me.BOX.Controls.Add(Me.STCONTAINER)
        Me.BOX.Controls.Add(Me.label5)
        Me.BOX.Controls.Add(Me.STTYPE)
        Me.BOX.Controls.Add(Me.label4)
        Me.BOX.Location = New System.Drawing.Point(200, 16)
        Me.BOX.Name = "BOX"
        Me.BOX.Size = New System.Drawing.Size(336, 248)
        Me.BOX.TabIndex = 1
        Me.BOX.TabStop = False
        '
        'EDTSET
        '
        Me.EDTSET.Location = New System.Drawing.Point(16, 216)
        Me.EDTSET.MaxLength = 32
        Me.EDTSET.Name = "EDTSET"
        Me.EDTSET.Size = New System.Drawing.Size(304, 20)
        Me.EDTSET.TabIndex = 10
        '
        'BTNRESET
        '
        Me.BTNRESET.Location = New System.Drawing.Point(240, 184)
        Me.BTNRESET.Name = "BTNRESET"
        Me.BTNRESET.Size = New System.Drawing.Size(75, 23)
        Me.BTNRESET.TabIndex = 9
        Me.BTNRESET.Text = "&Reset"
        '
        'BTNSET
        '
        Me.BTNSET.Location = New System.Drawing.Point(16, 184)
        Me.BTNSET.Name = "BTNSET"
        Me.BTNSET.Size = New System.Drawing.Size(56, 23)
        Me.BTNSET.TabIndex = 8
        Me.BTNSET.Text = "&Set"
        '
        'LBVALUES
        '
        Me.LBVALUES.Location = New System.Drawing.Point(16, 96)
        Me.LBVALUES.Name = "LBVALUES"
        Me.LBVALUES.Size = New System.Drawing.Size(304, 69)
        Me.LBVALUES.TabIndex = 7
        '
        'BTNGETDEFAULT
        '
        Me.BTNGETDEFAULT.Location = New System.Drawing.Point(232, 56)
        Me.BTNGETDEFAULT.Name = "BTNGETDEFAULT"
        Me.BTNGETDEFAULT.Size = New System.Drawing.Size(88, 24)
        Me.BTNGETDEFAULT.TabIndex = 6
        Me.BTNGETDEFAULT.Text = "Get &Default"
        '
        'BTNGETCURRENT
        '
        Me.BTNGETCURRENT.Location = New System.Drawing.Point(112, 56)
        Me.BTNGETCURRENT.Name = "BTNGETCURRENT"
        Me.BTNGETCURRENT.Size = New System.Drawing.Size(88, 24)
        Me.BTNGETCURRENT.TabIndex = 5
        Me.BTNGETCURRENT.Text = "Get C&urrent"
        '
        'BTNGET
        '
        Me.BTNGET.Location = New System.Drawing.Point(16, 56)
        Me.BTNGET.Name = "BTNGET"
        Me.BTNGET.Size = New System.Drawing.Size(56, 24)
        Me.BTNGET.TabIndex = 4
        Me.BTNGET.Text = "&Get"
        '
        'STCONTAINER
        '
        Me.STCONTAINER.Location = New System.Drawing.Point(216, 24)
        Me.STCONTAINER.Name = "STCONTAINER"
        Me.STCONTAINER.Size = New System.Drawing.Size(104, 16)
        Me.STCONTAINER.TabIndex = 3
        Me.STCONTAINER.Text = "label6"
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(160, 24)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(56, 16)
        Me.label5.TabIndex = 2
        Me.label5.Text = "Container:"
        '
        'STTYPE
        '
        Me.STTYPE.Location = New System.Drawing.Point(56, 24)
        Me.STTYPE.Name = "STTYPE"
        Me.STTYPE.Size = New System.Drawing.Size(96, 16)
        Me.STTYPE.TabIndex = 1
        Me.STTYPE.Text = "label5"
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(16, 24)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(40, 16)
        Me.label4.TabIndex = 0
        Me.label4.Text = "Type:"
        '
        'LBCAPS
        '
        Me.LBCAPS.Location = New System.Drawing.Point(16, 24)
        Me.LBCAPS.Name = "LBCAPS"
        Me.LBCAPS.Size = New System.Drawing.Size(176, 238)
        Me.LBCAPS.Sorted = True
        Me.LBCAPS.TabIndex = 0
        '
        'BTNSELECTSOURCE
        '
        Me.BTNSELECTSOURCE.Location = New System.Drawing.Point(456, 85)
        Me.BTNSELECTSOURCE.Name = "BTNSELECTSOURCE"
        Me.BTNSELECTSOURCE.Size = New System.Drawing.Size(88, 23)
        Me.BTNSELECTSOURCE.TabIndex = 16
        Me.BTNSELECTSOURCE.Text = "S&elect Source"
        '
        'EDTSTSOURCE
        '
        Me.EDTSTSOURCE.Location = New System.Drawing.Point(128, 88)
        Me.EDTSTSOURCE.Name = "EDTSTSOURCE"
        Me.EDTSTSOURCE.Size = New System.Drawing.Size(312, 16)
        Me.EDTSTSOURCE.TabIndex = 15
        Me.EDTSTSOURCE.Text = "label4"
        '
        'pictureBox1
        '
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Image)
        Me.pictureBox1.Location = New System.Drawing.Point(16, 24)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.pictureBox1.TabIndex = 11
        Me.pictureBox1.TabStop = False
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(64, 32)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(504, 40)
        Me.label2.TabIndex = 13
        Me.label2.Text = resources.GetString("label2.Text")
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(16, 88)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(128, 16)
        Me.label3.TabIndex = 14
        Me.label3.Text = "Current Data Source:"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(64, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(192, 16)
        Me.label1.TabIndex = 12
        Me.label1.Text = "Twain VB.NET Sample v3.0"
        '
        'BiTwain
        '
        Me.BiTwain.Enabled = True
        Me.BiTwain.Location = New System.Drawing.Point(400, 16)
        Me.BiTwain.Name = "BiTwain"
        Me.BiTwain.OcxState = CType(resources.GetObject("BiTwain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.BiTwain.Size = New System.Drawing.Size(100, 50)
        Me.BiTwain.TabIndex = 22
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(562, 663)
        Me.Controls.Add(Me.BiTwain)
        Me.Controls.Add(Me.BTNEXIT)
        Me.Controls.Add(Me.BTNABOUT)
        Me.Controls.Add(Me.groupBox4)
        Me.Controls.Add(Me.groupBox3)
        Me.Controls.Add(Me.groupBox1)
        Me.Controls.Add(Me.BTNSELECTSOURCE)
        Me.Controls.Add(Me.EDTSTSOURCE)
        Me.Controls.Add(Me.pictureBox1)
        Me.Controls.Add(Me.label2)
        Me.Controls.Add(Me.label3)
        Me.Controls.Add(Me.label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Twain VB.NET Sample"
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox3.PerformLayout()
        Me.groupBox1.ResumeLayout(False)
        Me.BOX.ResumeLayout(False)
        Me.BOX.PerformLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BiTwain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CheckKeepTwainDialogOpen As System.Windows.Forms.CheckBox
    Friend WithEvents BTNEXIT As System.Windows.Forms.Button
    Friend WithEvents BTNABOUT As System.Windows.Forms.Button
    Friend WithEvents groupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents BTNCLEAR As System.Windows.Forms.Button
    Friend WithEvents LBLIST As System.Windows.Forms.ListBox
    Friend WithEvents groupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BTNSCAN As System.Windows.Forms.Button
    Friend WithEvents CHKVIEWIMAGE As System.Windows.Forms.CheckBox
    Friend WithEvents RBHWBATCH As System.Windows.Forms.RadioButton
    Friend WithEvents RBSWBATCH As System.Windows.Forms.RadioButton
    Friend WithEvents RBCLIPBOARD As System.Windows.Forms.RadioButton
    Friend WithEvents RBFILE As System.Windows.Forms.RadioButton
    Friend WithEvents RBDISPLAY As System.Windows.Forms.RadioButton
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents EDTSET As System.Windows.Forms.TextBox
    Friend WithEvents BTNRESET As System.Windows.Forms.Button
    Friend WithEvents BTNSET As System.Windows.Forms.Button
    Friend WithEvents LBVALUES As System.Windows.Forms.ListBox
    Friend WithEvents BTNGETDEFAULT As System.Windows.Forms.Button
    Friend WithEvents BTNGETCURRENT As System.Windows.Forms.Button
    Friend WithEvents BTNGET As System.Windows.Forms.Button
    Friend WithEvents STCONTAINER As System.Windows.Forms.Label
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents STTYPE As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents LBCAPS As System.Windows.Forms.ListBox
    Friend WithEvents BTNSELECTSOURCE As System.Windows.Forms.Button
    Friend WithEvents EDTSTSOURCE As System.Windows.Forms.Label
    Friend WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents BiTwain As AxBITWAINLib.AxBiTwain
    Friend WithEvents BOX As System.Windows.Forms.GroupBox

End Class
