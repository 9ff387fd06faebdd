Public Class FormShowImage

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub FormShowImage_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Per ocx spec. disconnect controls from DIB
        BiDisp.hDib = 0
    End Sub

    ''' <summary>
    ''' Keeps the display control filling the client area.
    ''' </summary>
    Private Sub FormShowImage_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim rClient As Rectangle
        rClient = Me.ClientRectangle
        BiDisp.Height = rClient.Height
        BiDisp.Width = rClient.Width
    End Sub

    Private Sub FormShowImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without this the control keeps its designer size of 136x80 until the first resize.
        FormShowImage_Resize(sender, e)
    End Sub
End Class
