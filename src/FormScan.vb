''' <summary>
''' Runs a modal dialog that gathers scan settings: a region given as left, top, right and bottom
''' values, an output file path, a measurement label and a show-UI choice. The caller sets the
''' public fields before showing the form, and Load copies them into the edit boxes. The OK handler
''' validates the boxes, writes the values back to the same fields, then sets DialogResult to OK and
''' closes. The caller reads the fields back only after an OK result. Browse picks the output path
''' with a filter chosen from m_ImageFormat.
''' </summary>
Public Class FormScan

    ''' <summary>
    ''' The four region values are both input and output, and each is non-negative whenever OK is
    ''' accepted.
    ''' </summary>
    Public rLeft As Single
    Public rTop As Single
    Public rRight As Single
    Public rBottom As Single
    Public szFile As String
    Public szMeasurement As String
    ''' <summary>
    ''' Set from CHKUI on every OK click, even a click that then fails validation.
    ''' </summary>
    Public bUI As Boolean
    ''' <summary>
    ''' Compared with Format constants to choose the save-dialog filter, so it must be set before
    ''' Browse is clicked.
    ''' </summary>
    Public m_ImageFormat As Short

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub FormScan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Initalize controls
        EDTLEFT.Text = Convert.ToString(rLeft)
        EDTTOP.Text = Convert.ToString(rTop)
        EDTRIGHT.Text = Convert.ToString(rRight)
        EDTBOTTOM.Text = Convert.ToString(rBottom)
        EDTFILE.Text = szFile
        MEASUREMENT.Text = szMeasurement
    End Sub

    Private Sub BTNOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNOK.Click
        ' Validate the edit text controls contents
        If (CHKUI.Checked) Then bUI = True Else bUI = False
        ' A path is required only while BTNBROWSE is enabled, so an empty path passes when
        ' browsing is disabled.
        If (BTNBROWSE.Enabled And EDTFILE.Text.Length = 0) Then
            MessageBox.Show("You must enter a file path and name to scan.", "TWAIN Sample", MessageBoxButtons.OK)
            EDTFILE.Focus()
        Else
            szFile = EDTFILE.Text
            ' Boxes are parsed in the order Left, Right, Top, Bottom. The first failure focuses
            ' that box and returns without closing, and the fields parsed before it keep their new
            ' values. A negative value is thrown into the same Catch, so it gets the numeric
            ' message.
            Try
                rLeft = Convert.ToSingle(EDTLEFT.Text)
                If (rLeft < 0.0F) Then
                    Throw New ArgumentNullException()
                End If
            Catch
                MessageBox.Show("The Left coordinate edit box must contain a numeric value.", "TWAIN Sample", MessageBoxButtons.OK)
                EDTLEFT.Focus()
                Return
            End Try
            Try
                rRight = Convert.ToSingle(EDTRIGHT.Text)
                If (rRight < 0.0F) Then
                    Throw New ArgumentNullException()
                End If
            Catch
                MessageBox.Show("The Right coordinate edit box must contain a numeric value.", "TWAIN Sample", MessageBoxButtons.OK)
                EDTRIGHT.Focus()
                Return
            End Try
            Try
                rTop = Convert.ToSingle(EDTTOP.Text)
                If (rTop < 0.0F) Then
                    Throw New ArgumentNullException()
                End If
            Catch
                MessageBox.Show("The Top coordinate edit box must contain a numeric value.", "TWAIN Sample", MessageBoxButtons.OK)
                EDTTOP.Focus()
                Return
            End Try
            Try
                rBottom = Convert.ToSingle(EDTBOTTOM.Text)
                If (rBottom < 0.0F) Then
                    Throw New ArgumentNullException()
                End If
            Catch
                MessageBox.Show("The Bottom coordinate edit box must contain a numeric value.", "TWAIN Sample", MessageBoxButtons.OK)
                EDTBOTTOM.Focus()
                Return
            End Try
            ' With UI unchecked, Left 2 and Right 1 is rejected, and so are equal values. With UI
            ' checked, any non-negative values are accepted.
            If (Not bUI AndAlso (rRight <= rLeft Or rBottom <= rTop)) Then
                MessageBox.Show("Left Value must be less than right value." & vbCrLf & _
                                "Top value must be less than bottom value.", "TWAIN Sample", MessageBoxButtons.OK)
                EDTLEFT.Focus()
            Else
                DialogResult = DialogResult.OK
                Close()
            End If
        End If
    End Sub

    Private Sub BTNBROWSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBROWSE.Click
        Dim sdlg As New SaveFileDialog()
        sdlg.Title = "Specify the Output File"
        ' Both TIFF formats share one filter, and any unlisted format falls back to the BMP
        ' filter.
        Select Case m_ImageFormat
            Case Format.TWFF_TIFF, Format.TWFF_TIFFMULTI
                sdlg.Filter = "TIFF File Format (*.TIF)|*.TIF;*.TIFF|All Files (*.*)|*.*"
                sdlg.DefaultExt = "tif"
            Case Format.TWFF_BMP
                sdlg.Filter = "Bitmap File Format (*.BMP)|*.BMP|All Files (*.*)|*.*"
                sdlg.DefaultExt = "bmp"
            Case Format.TWFF_JFIF
                sdlg.Filter = "JPEG File Format (*.JPG)|*.JPG|All Files (*.*)|*.*"
                sdlg.DefaultExt = "jpg"
            Case Format.TWFF_PNG
                sdlg.Filter = "PNG File Format (*.PNG)|*.PNG|All Files (*.*)|*.*"
                sdlg.DefaultExt = "png"
            Case Else
                sdlg.Filter = "Bitmap File Format (*.BMP)|*.BMP|All Files (*.*)|*.*"
                sdlg.DefaultExt = "bmp"
        End Select
        sdlg.CheckPathExists = True
        ' Cancelling leaves any typed path unchanged.
        If sdlg.ShowDialog() = DialogResult.OK Then
            EDTFILE.Text = sdlg.FileName
        End If
    End Sub
End Class
