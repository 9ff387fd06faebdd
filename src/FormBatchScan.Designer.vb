Partial Class FormBatchScan
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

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
    Friend WithEvents CBCOMPRESSION As System.Windows.Forms.ComboBox
    Friend WithEvents label8 As System.Windows.Forms.Label
    Friend WithEvents EDTNUMIMGS As System.Windows.Forms.TextBox
    Friend WithEvents label7 As System.Windows.Forms.Label
    Friend WithEvents BTNBROWSE As System.Windows.Forms.Button
    Friend WithEvents EDTFILE As System.Windows.Forms.TextBox
    Friend WithEvents BTNCANCEL As System.Windows.Forms.Button
    Friend WithEvents BTNOK As System.Windows.Forms.Button
    Friend WithEvents label1 As System.Windows.Forms.Label
    Friend WithEvents groupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents label6 As System.Windows.Forms.Label
    Friend WithEvents label5 As System.Windows.Forms.Label
    Friend WithEvents label4 As System.Windows.Forms.Label
    Friend WithEvents EDTLEFT As System.Windows.Forms.TextBox
    Friend WithEvents label3 As System.Windows.Forms.Label
    Friend WithEvents MEASUREMENT As System.Windows.Forms.Label
    Friend WithEvents label2 As System.Windows.Forms.Label
    Friend WithEvents pictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents EDTBOTTOM As System.Windows.Forms.TextBox
    Friend WithEvents EDTRIGHT As System.Windows.Forms.TextBox
    Friend WithEvents EDTTOP As System.Windows.Forms.TextBox
    Friend WithEvents g1 As System.Windows.Forms.GroupBox
    Friend WithEvents CHKSCANMULTIPAGE As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormBatchScan))
        Me.g1 = New System.Windows.Forms.GroupBox()
        Me.CHKUI = New System.Windows.Forms.CheckBox()
        Me.CHKSCANMULTIPAGE = New System.Windows.Forms.CheckBox()
        Me.CBCOMPRESSION = New System.Windows.Forms.ComboBox()
        Me.label8 = New System.Windows.Forms.Label()
        Me.EDTNUMIMGS = New System.Windows.Forms.TextBox()
        Me.label7 = New System.Windows.Forms.Label()
        Me.BTNBROWSE = New System.Windows.Forms.Button()
        Me.EDTFILE = New System.Windows.Forms.TextBox()
        Me.BTNCANCEL = New System.Windows.Forms.Button()
        Me.BTNOK = New System.Windows.Forms.Button()
        Me.label1 = New System.Windows.Forms.Label()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.EDTBOTTOM = New System.Windows.Forms.TextBox()
        Me.label6 = New System.Windows.Forms.Label()
        Me.EDTRIGHT = New System.Windows.Forms.TextBox()
        Me.label5 = New System.Windows.Forms.Label()
        Me.EDTTOP = New System.Windows.Forms.TextBox()
        Me.label4 = New System.Windows.Forms.Label()
        Me.EDTLEFT = New System.Windows.Forms.TextBox()
        Me.label3 = New System.Windows.Forms.Label()
        Me.MEASUREMENT = New System.Windows.Forms.Label()
        Me.label2 = New System.Windows.Forms.Label()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.g1.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'g1
        '
        Me.g1.Controls.AddRange(New System.Windows.Forms.Control() {Me.CHKUI, Me.CHKSCANMULTIPAGE, Me.CBCOMPRESSION, Me.label8, Me.EDTNUMIMGS, Me.label7})
        Me.g1.Location = New System.Drawing.Point(8, 256)
        Me.g1.Name = "g1"
        Me.g1.Size = New System.Drawing.Size(344, 120)
        Me.g1.TabIndex = 21
        Me.g1.TabStop = False
        Me.g1.Text = "Batch Scanning Options"
        '
        'CHKUI
        '
        Me.CHKUI.Checked = True
        Me.CHKUI.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKUI.Location = New System.Drawing.Point(192, 88)
        Me.CHKUI.Name = "CHKUI"
        Me.CHKUI.Size = New System.Drawing.Size(136, 16)
        Me.CHKUI.TabIndex = 14
        Me.CHKUI.Text = "&Display User Interface"
        '
        'CHKSCANMULTIPAGE
        '
        Me.CHKSCANMULTIPAGE.Checked = True
        Me.CHKSCANMULTIPAGE.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CHKSCANMULTIPAGE.Location = New System.Drawing.Point(16, 88)
        Me.CHKSCANMULTIPAGE.Name = "CHKSCANMULTIPAGE"
        Me.CHKSCANMULTIPAGE.Size = New System.Drawing.Size(168, 16)
        Me.CHKSCANMULTIPAGE.TabIndex = 4
        Me.CHKSCANMULTIPAGE.Text = "&Scan to Multipage File"
        '
        'CBCOMPRESSION
        '
        Me.CBCOMPRESSION.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CBCOMPRESSION.Location = New System.Drawing.Point(136, 54)
        Me.CBCOMPRESSION.Name = "CBCOMPRESSION"
        Me.CBCOMPRESSION.Size = New System.Drawing.Size(136, 21)
        Me.CBCOMPRESSION.TabIndex = 3
        '
        'label8
        '
        Me.label8.Location = New System.Drawing.Point(16, 56)
        Me.label8.Name = "label8"
        Me.label8.Size = New System.Drawing.Size(112, 16)
        Me.label8.TabIndex = 2
        Me.label8.Text = "&Image Compression:"
        '
        'EDTNUMIMGS
        '
        Me.EDTNUMIMGS.Location = New System.Drawing.Point(160, 22)
        Me.EDTNUMIMGS.MaxLength = 4
        Me.EDTNUMIMGS.Name = "EDTNUMIMGS"
        Me.EDTNUMIMGS.Size = New System.Drawing.Size(40, 20)
        Me.EDTNUMIMGS.TabIndex = 1
        Me.EDTNUMIMGS.Text = "0"
        '
        'label7
        '
        Me.label7.Location = New System.Drawing.Point(16, 24)
        Me.label7.Name = "label7"
        Me.label7.Size = New System.Drawing.Size(144, 16)
        Me.label7.TabIndex = 0
        Me.label7.Text = "&Number of Images to Scan:"
        '
        'BTNBROWSE
        '
        Me.BTNBROWSE.Location = New System.Drawing.Point(272, 32)
        Me.BTNBROWSE.Name = "BTNBROWSE"
        Me.BTNBROWSE.TabIndex = 17
        Me.BTNBROWSE.Text = "Browse..."
        '
        'EDTFILE
        '
        Me.EDTFILE.Location = New System.Drawing.Point(8, 32)
        Me.EDTFILE.MaxLength = 255
        Me.EDTFILE.Name = "EDTFILE"
        Me.EDTFILE.ReadOnly = True
        Me.EDTFILE.Size = New System.Drawing.Size(248, 20)
        Me.EDTFILE.TabIndex = 16
        Me.EDTFILE.Text = ""
        '
        'BTNCANCEL
        '
        Me.BTNCANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTNCANCEL.Location = New System.Drawing.Point(168, 384)
        Me.BTNCANCEL.Name = "BTNCANCEL"
        Me.BTNCANCEL.TabIndex = 20
        Me.BTNCANCEL.Text = "&Cancel"
        '
        'BTNOK
        '
        Me.BTNOK.Location = New System.Drawing.Point(272, 384)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.TabIndex = 19
        Me.BTNOK.Text = "&OK"
        '
        'label1
        '
        Me.label1.Location = New System.Drawing.Point(8, 8)
        Me.label1.Name = "label1"
        Me.label1.Size = New System.Drawing.Size(168, 16)
        Me.label1.TabIndex = 15
        Me.label1.Text = "The Output File Path and Name:"
        '
        'groupBox1
        '
        Me.groupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.EDTBOTTOM, Me.label6, Me.EDTRIGHT, Me.label5, Me.EDTTOP, Me.label4, Me.EDTLEFT, Me.label3, Me.MEASUREMENT, Me.label2, Me.pictureBox1})
        Me.groupBox1.Location = New System.Drawing.Point(8, 72)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(344, 176)
        Me.groupBox1.TabIndex = 18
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
        'FormBatchScan
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(362, 415)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.g1, Me.BTNBROWSE, Me.EDTFILE, Me.BTNCANCEL, Me.BTNOK, Me.label1, Me.groupBox1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormBatchScan"
        Me.Text = "Batch Scan Options Dialog"
        Me.g1.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
