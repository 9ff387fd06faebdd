' Part of the stand-in for the vendor's TWAIN control (see AxBiTwain.vb): the data source dialog
' that Action = 1 opens. OK makes the chosen source current; Cancel keeps the current one.

Friend Class SourceDialog
    Inherits System.Windows.Forms.Form

    Friend WithEvents LBSOURCES As System.Windows.Forms.ListBox
    Friend WithEvents BTNOK As System.Windows.Forms.Button
    Friend WithEvents BTNCANCEL As System.Windows.Forms.Button

    Friend Sub New(ByVal sources As DataSource(), ByVal iCurrent As Integer)
        InitializeComponent()
        For Each source As DataSource In sources
            LBSOURCES.Items.Add(source.Name)
        Next
        LBSOURCES.SelectedIndex = iCurrent
    End Sub

    Private Sub InitializeComponent()
        Me.LBSOURCES = New System.Windows.Forms.ListBox
        Me.BTNOK = New System.Windows.Forms.Button
        Me.BTNCANCEL = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LBSOURCES
        '
        Me.LBSOURCES.Location = New System.Drawing.Point(8, 8)
        Me.LBSOURCES.Name = "LBSOURCES"
        Me.LBSOURCES.Size = New System.Drawing.Size(232, 56)
        Me.LBSOURCES.TabIndex = 0
        '
        'BTNOK
        '
        Me.BTNOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BTNOK.Location = New System.Drawing.Point(80, 72)
        Me.BTNOK.Name = "BTNOK"
        Me.BTNOK.Size = New System.Drawing.Size(75, 23)
        Me.BTNOK.TabIndex = 1
        Me.BTNOK.Text = "OK"
        '
        'BTNCANCEL
        '
        Me.BTNCANCEL.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BTNCANCEL.Location = New System.Drawing.Point(165, 72)
        Me.BTNCANCEL.Name = "BTNCANCEL"
        Me.BTNCANCEL.Size = New System.Drawing.Size(75, 23)
        Me.BTNCANCEL.TabIndex = 2
        Me.BTNCANCEL.Text = "Cancel"
        '
        'SourceDialog
        '
        Me.AcceptButton = Me.BTNOK
        Me.CancelButton = Me.BTNCANCEL
        Me.ClientSize = New System.Drawing.Size(248, 104)
        Me.Controls.Add(Me.LBSOURCES)
        Me.Controls.Add(Me.BTNOK)
        Me.Controls.Add(Me.BTNCANCEL)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SourceDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Source"
        Me.ResumeLayout(False)
    End Sub
End Class
