Partial Public Class FormScan
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents CHKUI As System.Windows.Forms.CheckBox
    Friend WithEvents BTNBROWSE As System.Windows.Forms.Button
    Friend WithEvents EDTFILE As System.Windows.Forms.TextBox
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents BTNCANCEL As System.Windows.Forms.Button
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents EDTLEFT As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents MEASUREMENT As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents BTNOK As System.Windows.Forms.Button
    Friend WithEvents EDTBOTTOM As System.Windows.Forms.TextBox
    Friend WithEvents EDTRIGHT As System.Windows.Forms.TextBox
    Friend WithEvents EDTTOP As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormScan))
        Me.CHKUI = New System.Windows.Forms.CheckBox
        Me.BTNBROWSE = New System.Windows.Forms.Button
        Me.EDTFILE = New System.Windows.Forms.TextBox
        Me.label1 = New System.Windows.Forms.Label
        Me.BTNCANCEL = New System.Windows.Forms.Button
        Me.groupBox1 = New System.Windows.Forms.GroupBox
        Me.EDTBOTTOM = New System.Windows.Forms.TextBox
        Me.label6 = New System.Windows.Forms.Label
        Me.EDTRIGHT = New System.Windows.Forms.TextBox
        Me.label5 = New System.Windows.Forms.Label
        Me.EDTTOP = New System.Windows.Forms.TextBox
        Me.label4 = New System.Windows.Forms.Label
        Me.EDTLEFT = New System.Windows.Forms.TextBox
        Me.label3 = New System.Windows.Forms.Label
        Me.MEASUREMENT = New System.Windows.Forms.Label
        Me.label2 = New System.Windows.Forms.Label
        Me.pictureBox1 = New System.Windows.Forms.PictureBox
        Me.BTNOK = New System.Windows.Forms.Button
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CHKUI
        '
        Me.CHKUI.Checked = True
        Me.CHKUI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKUI.Location = New System.Drawing.Point(16, 267)
        Me.CHKUI.Name = "CHKUI"
        Me.CHKUI.Size = New System.Drawing.Size(136, 16)
        Me.CHKUI.TabIndex = 13
        Me.CHKUI.Text = "&Display User Interface"
        '
        'BTNBROWSE
        '
        Me.BTNBROWSE.Location = New System.Drawing.Point(272, 32)
        Me.BTNBROWSE.Name = "BTNBROWSE"
        Me.BTNBROWSE.TabIndex = 9
        Me.BTNBROWSE.Text = "Browse..."
        '
        'EDTFILE
        '
        Me.EDTFILE.Location = New System.Drawing.Point(8, 32)
        Me.EDTFILE.MaxLength = 255
        Me.EDTFILE.Name = "EDTFILE"
        Me.EDTFILE.ReadOnly = True
        Me.EDTFILE.Size = New System.Drawing.Size(248, 20)
        Me.EDTFILE.TabIndex = 8
        Me.EDTFILE.Text = ""
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(168, 16)
        Me.label1.TabIndex = 7
        Me.label1.Text = "The Output File Path and Name:"
        '
        'BTNCANCEL
        '
        Me.BTNCANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTNCANCEL.Location = New System.Drawing.Point(184, 264)
        Me.BTNCANCEL.Name = "BTNCANCEL"
        Me.BTNCANCEL.TabIndex = 12
        Me.BTNCANCEL.Text = "&Cancel"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.EDTBOTTOM, Me.label6, Me.EDTRIGHT, Me.label5, Me.EDTTOP, Me.label4, Me.EDTLEFT, Me.label3, Me.MEASUREMENT, Me.label2, Me.pictureBox1})
        Me.groupBox1.Location = New System.Drawing.Point(8, 72)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(344, 176)
        Me.groupBox1.TabIndex = 10
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "Scan Area"
        '
        'EDTBOTTOM
        '
        Me.EDTBOTTOM.Location = New System.Drawing.Point(288, 120)
        Me.EDTBOTTOM.MaxLength = 7
        Me.EDTBOTTOM.Name = "EDTBOTTOM"
        Me.EDTBOTTOM.Size = New System.Drawing.Size(40, 20)
        Me.EDTBOTTOM.TabIndex = 10
        Me.EDTBOTTOM.Text = ""
        '
        'label6
        '
        Me.label6.Location = New System.Drawing.Point(240, 122)
        Me.label6.Name = "label6"
        Me.label6.Size = New System.Drawing.Size(40, 16)
        Me.label6.TabIndex = 9
        Me.label6.Text = "Bottom:"
        '
        'EDTRIGHT
        '
        Me.EDTRIGHT.Location = New System.Drawing.Point(184, 120)
        Me.EDTRIGHT.MaxLength = 7
        Me.EDTRIGHT.Name = "EDTRIGHT"
        Me.EDTRIGHT.Size = New System.Drawing.Size(40, 20)
        Me.EDTRIGHT.TabIndex = 8
        Me.EDTRIGHT.Text = ""
        '
        'label5
        '
        Me.label5.Location = New System.Drawing.Point(152, 122)
        Me.label5.Name = "label5"
        Me.label5.Size = New System.Drawing.Size(32, 16)
        Me.label5.TabIndex = 7
        Me.label5.Text = "Right:"
        '
        'EDTTOP
        '
        Me.EDTTOP.Location = New System.Drawing.Point(288, 72)
        Me.EDTTOP.MaxLength = 7
        Me.EDTTOP.Name = "EDTTOP"
        Me.EDTTOP.Size = New System.Drawing.Size(40, 20)
        Me.EDTTOP.TabIndex = 6
        Me.EDTTOP.Text = ""
        '
        'label4
        '
        Me.label4.Location = New System.Drawing.Point(256, 74)
        Me.label4.Name = "label4"
        Me.label4.Size = New System.Drawing.Size(32, 16)
        Me.label4.TabIndex = 5
        Me.label4.Text = "Top:"
        '
        'EDTLEFT
        '
        Me.EDTLEFT.Location = New System.Drawing.Point(184, 72)
        Me.EDTLEFT.MaxLength = 7
        Me.EDTLEFT.Name = "EDTLEFT"
        Me.EDTLEFT.Size = New System.Drawing.Size(40, 20)
        Me.EDTLEFT.TabIndex = 4
        Me.EDTLEFT.Text = ""
        '
        'label3
        '
        Me.label3.Location = New System.Drawing.Point(152, 74)
        Me.label3.Name = "label3"
        Me.label3.Size = New System.Drawing.Size(32, 16)
        Me.label3.TabIndex = 3
        Me.label3.Text = "Left:"
        '
        'MEASUREMENT
        '
        Me.MEASUREMENT.Location = New System.Drawing.Point(232, 32)
        Me.MEASUREMENT.Name = "MEASUREMENT"
        Me.MEASUREMENT.Size = New System.Drawing.Size(104, 16)
        Me.MEASUREMENT.TabIndex = 2
        Me.MEASUREMENT.Text = "Inch"
        '
        'label2
        '
        Me.label2.Location = New System.Drawing.Point(152, 32)
        Me.label2.Name = "label2"
        Me.label2.Size = New System.Drawing.Size(80, 16)
        Me.label2.TabIndex = 1
        Me.label2.Text = "Measurement:"
        '
        'pictureBox1
        '
        Me.pictureBox1.Image = CType(resources.GetObject("pictureBox1.Image"), System.Drawing.Bitmap)
        Me.pictureBox1.Location = New System.Drawing.Point(16, 24)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(128, 144)
        Me.pictureBox1.TabIndex = 0
        Me.pictureBox1.TabStop = False
        '
        'BTNOK
        '
        Me.BTNOK.Location = New System.Drawing.Point(280, 264)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.TabIndex = 11
        Me.BTNOK.Text = "&OK"
        '
        'FormScan
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(362, 295)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.CHKUI, Me.BTNBROWSE, Me.EDTFILE, Me.label1, Me.BTNCANCEL, Me.groupBox1, Me.BTNOK})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormScan"
        Me.ShowInTaskbar = False
        Me.Text = "Scan Options Dialog"
        Me.groupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
