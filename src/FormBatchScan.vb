Imports System.IO
''' <summary>
''' Caller fills the public fields before showing the dialog and reads them back after it returns
''' OK. Load copies them into the controls and OK copies the checked entries back.
''' </summary>
Public Class FormBatchScan

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Global Varaibles for the Batch Scan Dialog"
    'Image Transfer
    Public rLeft As Single
    Public rTop As Single
    Public rRight As Single
    Public rBottom As Single
    Public szFile As String
    Public szMeasurement As String
    ' capability contorls.  This isn't the best way to handle this flag 
    ' but we don't have capabilities in this sample yet.  As the sample
    ' is given more functionality, there will be manageable values to 
    ' control user interface
    Public bUI As Boolean
    Public ImageComp As Integer
    Public NumOfPages As Integer
    Public MultiPage As Boolean
    ' file formats
    Public m_ImageFormat As Short
    ' Software or Hardware batch scanning?
    Public m_bHWBatchScan As Boolean
#End Region
#Region "Browse for the image file to save to"
'****************************************************************************************
' Routine Name:	BTNBROWSE_Click
' 
' Inputs:       
'               ByVal sender As System.Object 
'               ByVal e As System.EventArgs
' 
' Returns:      Nothing	-	
' 
' Globals:	NOTHING
' 
' Description:	NOTHING
'****************************************************************************************
    Private Sub BTNBROWSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNBROWSE.Click
        Dim SaveFile As New SaveFileDialog()
        SaveFile.Title = "Specify the Output File"
        ' The filter follows m_ImageFormat only for hardware batch scanning. Software batch
        ' scanning always offers TIFF, and an unlisted format falls back to BMP.
        If m_bHWBatchScan = True Then
            Select Case m_ImageFormat
                Case Format.TWFF_TIFF, Format.TWFF_TIFFMULTI
                    SaveFile.Filter = "TIFF File Format (*.TIF)|*.TIF;*.TIFF|" & "All Files (*.*)|*.*"
                    SaveFile.DefaultExt = "tif"
                Case Format.TWFF_BMP
                    SaveFile.Filter = "Bitmap File Format (*.BMP)|*.BMP|" & "All Files (*.*)|*.*"
                    SaveFile.DefaultExt = "bmp"
                Case Format.TWFF_JFIF
                    SaveFile.Filter = "JPEG File Format (*.JPG)|*.JPG|" & "All Files (*.*)|*.*"
                    SaveFile.DefaultExt = "jpg"
                Case Format.TWFF_PNG
                    SaveFile.Filter = "PNG File Format (*.PNG)|*.PNG|" & "All Files (*.*)|*.*"
                    SaveFile.DefaultExt = "png"
                Case Else
                    SaveFile.Filter = "Bitmap File Format (*.BMP)|*.BMP|" & "All Files (*.*)|*.*"
                    SaveFile.DefaultExt = "bmp"
            End Select
        Else
            'default file format --- TIFF
            SaveFile.Filter = "TIFF File Format (*.TIF)|*.TIF;*.TIFF|" & "All Files (*.*)|*.*"
            SaveFile.DefaultExt = "tif"
        End If

        SaveFile.CheckPathExists = True
        ' Cancelling the save dialog leaves the earlier path in the box. EDTFILE is read-only, so
        ' this is the only way to change it here.
        If SaveFile.ShowDialog() = DialogResult.OK Then
            EDTFILE.Text = SaveFile.FileName
        End If
    End Sub

#End Region
#Region "FormBatchScan_Load"
    'Load/ Unload form
    '**************************************************************************************
    ' Routine Name:	FormBatchScan_Load
    ' 
    ' Inputs:       
    '               ByVal sender As System.Object
    '               ByVal e As System.EventArgs
    ' 
    ' Returns:      Nothing	-	
    ' 
    ' Globals:	NOTHING
    ' 
    ' Description:	Initilaizes the batch scan dialog box variables and controls.
    '****************************************************************************************
    Private Sub FormBatchScan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Values are shown with the current culture. They are parsed back with Convert.ToSingle
        ' under the same culture, so a shown value reads back unchanged.
        EDTLEFT.Text = Convert.ToString(rLeft)
        EDTTOP.Text = Convert.ToString(rTop)
        EDTRIGHT.Text = Convert.ToString(rRight)
        EDTBOTTOM.Text = Convert.ToString(rBottom)
        EDTFILE.Text = szFile
        MEASUREMENT.Text = szMeasurement

        ' Only ImageComp values 0, 1 and 2 fill the list. Any other value leaves the combo empty
        ' and disabled, and OK then maps the empty text to TWQC_COMPRESSION_NONE.
        Dim Comp As Boolean = False
        ' Load compression combobox based on the current compression get 
        ' value.  ICAP_COMPRESSION, in the current source, tells the 
        ' application what compression format to use.  If the compression 
        ' value community is MSG_QUERY we can assume we can set the combobox
        ' to all available compression values (in this sample we have set 
        ' all combobox values).  If the value is not MSG_QUERY we only have 
        ' one value we can set the combobox to.  Disable the combobox
        Select Case ImageComp
            Case 0
                'No compression
                Comp = True
                CBCOMPRESSION.Items.Add("No Compression")
                CBCOMPRESSION.Items.Add("Pack Bits")
                CBCOMPRESSION.Items.Add("LZW")
                CBCOMPRESSION.Items.Add("CCITT G3 1D No EOL")
                CBCOMPRESSION.Items.Add("CCITT Group 3 1D")
                CBCOMPRESSION.Items.Add("CCITT Group 3 2D")
                CBCOMPRESSION.Items.Add("CCITT Group 4")

            ' Case 2 holds the same items as case 1 plus JPEG.
            Case 1
                Comp = True
                CBCOMPRESSION.Items.Add("No Compression")
                CBCOMPRESSION.Items.Add("Pack Bits")
                CBCOMPRESSION.Items.Add("LZW")
                CBCOMPRESSION.Items.Add("LZW Differential")
            Case 2
                Comp = True
                CBCOMPRESSION.Items.Add("No Compression")
                CBCOMPRESSION.Items.Add("Pack Bits")
                CBCOMPRESSION.Items.Add("LZW")
                CBCOMPRESSION.Items.Add("LZW Differential")
                CBCOMPRESSION.Items.Add("JPEG")

        End Select
        If Comp = True Then
            CBCOMPRESSION.SelectedIndex = 0
        Else
            CBCOMPRESSION.Enabled = False
        End If
    End Sub
    'The OK button has been pushed
#End Region
#Region "BTNOK_Click"
    '**************************************************************************************
    ' Routine Name:	BTNOK_Click
    ' 
    ' Inputs:       
    '               ByVal sender As System.Object 
    '               ByVal e As System.EventArgs
    ' 
    ' Returns:      Nothing	-	
    ' 
    ' Globals:	NOTHING
    ' 
    ' Description:	The OK button has been pushed, validate the user information and leave 	
    '               the dialog if valid information is entered.
    '****************************************************************************************
    Private Sub BTNOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNOK.Click
        ' bUI must be set before the coordinate checks, because the area order check below depends
        ' on it. On a failed check, fields already assigned keep their new values.
        If CHKUI.Checked = True Then
            bUI = True
        Else
            bUI = False
        End If
        ' A path is required only while Browse is enabled. With Browse disabled, an empty path is
        ' accepted.
        If ((BTNBROWSE.Enabled = True) And (EDTFILE.Text.Length = 0)) Then
            MessageBox.Show("You must enter a file path and name to scan.", "TWAIN Sample", MessageBoxButtons.OK)
            EDTFILE.Focus()
            Exit Sub
        Else
            szFile = EDTFILE.Text
        End If
        ' Empty or non-numeric text makes Convert.ToSingle throw. The message and focus below then
        ' apply.
        Try
            rLeft = Convert.ToSingle(EDTLEFT.Text)
            ' A negative value is sent to the same Catch, so it gets the same message as
            ' unparsable text.
            If rLeft < 0 Then
                Throw New ArgumentNullException
            End If
        Catch
            MessageBox.Show("The Left coordinate edit box must contain a numeric value.", "TWAIN Sample", MessageBoxButtons.OK)
            EDTLEFT.Focus()
            Exit Sub
        End Try

        Try
            rRight = Convert.ToSingle(EDTRIGHT.Text)
            If rRight < 0 Then
                Throw New ArgumentNullException
            End If
        Catch
            MessageBox.Show("The Right coordinate edit box must contain a numeric value.", "TWAIN Sample", MessageBoxButtons.OK)
            EDTRIGHT.Focus()
            Exit Sub
        End Try
        Try
            rTop = Convert.ToSingle(EDTTOP.Text)
            If rTop < 0 Then
                Throw New ArgumentNullException
            End If
        Catch
            MessageBox.Show("The Top coordinate edit box must contain a numeric value.", "TWAIN Sample", MessageBoxButtons.OK)
            EDTTOP.Focus()
            Exit Sub
        End Try

        Try
            rBottom = Convert.ToSingle(EDTBOTTOM.Text)
            If rBottom < 0 Then
                Throw New ArgumentNullException
            End If
        Catch
            MessageBox.Show("The Bottom coordinate edit box must contain a numeric value.", "TWAIN Sample", MessageBoxButtons.OK)
            EDTBOTTOM.Focus()
            Exit Sub
        End Try
        ' Edge order is checked only when the scanner's interface is hidden. Equal edges count as
        ' invalid; for example, Left 2 and Right 2 are rejected.
        If bUI = False Then
            If (rRight <= rLeft) Or (rBottom <= rTop) Then
                MessageBox.Show("Left Value must be less than right value." & vbCrLf & _
                                "Top value must be less than bottom value.", "TWAIN Sample", MessageBoxButtons.OK)
                EDTLEFT.Focus()
                Exit Sub
            End If
        End If
        Try
            ' Zero is accepted and is the designer default. MaxLength 4 caps the entry at 9999.
            NumOfPages = Convert.ToInt32(EDTNUMIMGS.Text)
            If NumOfPages < 0 Then
                Throw New ArgumentNullException
            End If
        Catch
            MessageBox.Show("You must enter positive integer value to the edit box.", "TWAIN Sample", MessageBoxButtons.OK)
            EDTNUMIMGS.Focus()
            Exit Sub
        End Try
        ' MultiPage is read only after every check has passed.
        If CHKSCANMULTIPAGE.Checked = True Then
            MultiPage = True
        Else
            MultiPage = False
        End If
        ' ImageComp changes meaning here. On entry it picks which list to show. After OK it holds
        ' the chosen TWAIN compression value.
        ImageComp = GetCompression(CBCOMPRESSION.Text)
        ' Setting DialogResult ends the modal dialog with OK. Every early Exit Sub above leaves
        ' the dialog open for correction.
        DialogResult = DialogResult.OK
        Me.Close()

    End Sub
#End Region
#Region "Get the compression value from the ListBox label name"
    '**************************************************************************************
    ' Routine Name:	GetCompression
    ' 
    ' Inputs:       
    '               string szComp - the item selected in the combo box list
    ' 
    ' Returns:      int - compression value	
    ' 
    ' Globals:	NOTHING
    ' 
    ' Description:	Given the ListBox Label Name for the compression format, set the format
    '               to the appropriate compression format MSG_SET value for TWAIN.
    '               If using anything else, consult your scanner driver documentaiton for
    '               the appropriate setting values.
    '****************************************************************************************
    Private Function GetCompression(ByVal szComp As String) As Integer
        ' Text that matches no case, including the empty text of a disabled combo, returns
        ' TWQC_COMPRESSION_NONE.
        Dim Comp As Integer = TWQC_COMPRESSION.TWQC_COMPRESSION_NONE
        ' Case labels must match the strings added in FormBatchScan_Load exactly. A renamed item
        ' silently falls through to the default.
        Select Case szComp
            Case "No Compression"
                Comp = TWQC_COMPRESSION.TWQC_COMPRESSION_NONE
            Case "Pack Bits"
                Comp = TWQC_COMPRESSION.TWQC_COMPRESSION_PACKBITS
            Case "LZW"
                Comp = TWQC_COMPRESSION.TWQC_COMPRESSION_LZW
            Case "LZW Differential"
                Comp = TWQC_COMPRESSION.TWQC_COMPRESSION_DELTARO
            Case "CCITT G3 1D No EOL"
                Comp = TWQC_COMPRESSION.TWQC_COMPRESSION_CCITT1DNOEOL
            Case "CCITT Group 3 1D"
                Comp = TWQC_COMPRESSION.TWQC_COMPRESSION_CCITT1D
            Case "CCITT Group 3 2D"
                Comp = TWQC_COMPRESSION.TWQC_COMPRESSION_CCITT4_2D_MIXED_MODE
            Case "CCITT Group 4"
                Comp = TWQC_COMPRESSION.TWQC_COMPRESSION_CCITT4
            Case "JPEG"
                Comp = TWQC_COMPRESSION.TWQC_COMPRESSION_JPEG
        End Select
        Return Comp
    End Function
#End Region
End Class
