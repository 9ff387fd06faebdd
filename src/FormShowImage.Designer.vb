Partial Public Class FormShowImage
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
    Friend WithEvents BiDisp As AxBIDISPLib.AxBIDisp
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormShowImage))
        Me.BiDisp = New AxBIDISPLib.AxBIDisp()
        CType(Me.BiDisp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BiDisp
        '
        Me.BiDisp.Name = "BiDisp"
        Me.BiDisp.OcxState = CType(resources.GetObject("BiDisp.OcxState"), System.Windows.Forms.AxHost.State)
        Me.BiDisp.Size = New System.Drawing.Size(136, 80)
        Me.BiDisp.TabIndex = 0
        '
        'FormShowImage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(488, 549)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.BiDisp})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormShowImage"
        Me.ShowInTaskbar = False
        Me.Text = "Scanned Image"
        CType(Me.BiDisp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
