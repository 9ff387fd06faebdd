' Part of the stand-in for the vendor's TWAIN control (see AxBiTwain.vb): the scan area and the
' acquire. A scan takes the glass page, or the next page of the feeder when the feeder is
' enabled, cuts it to the scan area at ICAP_XRESOLUTION in ICAP_PIXELTYPE, and writes it in
' ICAP_IMAGEFILEFORMAT, puts it on the clipboard or keeps it in memory.

Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports BitMiracle.LibTiff.Classic

Partial Public Class AxBiTwain
    ''' <summary>The scan area in inches; Empty until SetScanArea, which means the whole page.</summary>
    Private m_Area As RectangleF
    Private m_nAcquirePages As Integer = 1
    Private m_bAcquireMultiPage As Boolean
    Private m_nBatchCompression As Integer
    Private m_bKeepDialogOpen As Boolean

    ''' <summary>
    ''' TIFF compressions of the TWQC values that SetBatchScanImageCompression takes. The TIFF
    ''' encoder has no JPEG 2000, so 8 writes no compression.
    ''' </summary>
    Private Shared ReadOnly TiffCompressions As Compression() = {Compression.NONE, Compression.PACKBITS, Compression.LZW, _
        Compression.LZW, Compression.CCITTRLE, Compression.CCITTFAX3, Compression.CCITTFAX3, Compression.CCITTFAX4, Compression.NONE, Compression.JPEG}

    ''' <summary>The driver's own dialog does not exist here, so the flag has no other effect.</summary>
    Public Sub SetKeepTwainScanDialogOpen(ByVal bKeepOpen As Boolean)
        m_bKeepDialogOpen = bKeepOpen
    End Sub

    Public Sub SetAcquirePages(ByVal nPages As Integer, ByVal bMultiPage As Boolean)
        m_nAcquirePages = nPages
        m_bAcquireMultiPage = bMultiPage
    End Sub

    Public Sub SetBatchScanImageCompression(ByVal nCompression As Integer)
        m_nBatchCompression = nCompression
    End Sub

    ''' <summary>How many of the current ICAP_UNITS make an inch.</summary>
    Private Function UnitsPerInch() As Single
        Select Case CInt(m_Current.Find(DataSource.ICAP_UNITS).Current)
            Case 1
                Return 2.54F
            Case 2
                Return 6
            Case 3
                Return 72
            Case 4
                Return 1440
            Case 5
                Return CSng(m_Current.Find(DataSource.ICAP_XRESOLUTION).Current)
        End Select
        Return 1
    End Function

    ''' <summary>The glass holds the first page, or a blank white page when there is none.</summary>
    Private Shared Function OpenPage(ByVal szPage As String) As Image
        If szPage IsNot Nothing Then Return Image.FromFile(szPage)
        Dim bmp As New Bitmap(850, 1100)
        bmp.SetResolution(100, 100)
        Using g As Graphics = Graphics.FromImage(bmp)
            g.Clear(Color.White)
        End Using
        Return bmp
    End Function

    Private Shared Function GlassPage() As String
        Dim files As String() = DataSource.PageFiles()
        Return If(files.Length > 0, files(0), Nothing)
    End Function

    ''' <summary>The page's size in inches, at 96 dpi where the file gives no resolution.</summary>
    Private Shared Function PageArea(ByVal page As Image) As RectangleF
        Dim rDpi As Single = If(page.HorizontalResolution > 0, page.HorizontalResolution, 96)
        Return New RectangleF(0, 0, page.Width / rDpi, page.Height / rDpi)
    End Function

    Private Shared Function GlassArea() As RectangleF
        Using page As Image = OpenPage(GlassPage())
            Return PageArea(page)
        End Using
    End Function

    ''' <summary>A handle to the scan area (left, top, right, bottom) in the current units.</summary>
    Public Function GetScanArea() As Integer
        Dim area As RectangleF = If(m_Area.IsEmpty, GlassArea(), m_Area), f As Single = UnitsPerInch()
        m_iErrorCode = 0
        Return NewHandle(New Single() {area.Left * f, area.Top * f, area.Right * f, area.Bottom * f})
    End Function

    Public Function GetScanAreaCoord(ByVal hData As Integer, ByVal index As Integer) As Single
        Dim coords As Single() = TryCast(HandleTable.GetObject(hData), Single())
        m_iErrorCode = If(coords Is Nothing, TWCC_BADVALUE, 0)
        Return If(coords Is Nothing, 0, coords(index))
    End Function

    ''' <summary>An area that is empty or leaves the glass is refused.</summary>
    Public Function SetScanArea(ByVal rLeft As Single, ByVal rTop As Single, ByVal rRight As Single, ByVal rBottom As Single) As Integer
        Dim f As Single = UnitsPerInch(), glass As RectangleF = GlassArea()
        glass.Inflate(0.005F, 0.005F)
        Dim area As RectangleF = RectangleF.FromLTRB(rLeft / f, rTop / f, rRight / f, rBottom / f)
        If area.Width > 0 And area.Height > 0 And glass.Contains(area) Then
            m_Area = area
            m_iErrorCode = 0
        Else
            m_iErrorCode = TWCC_BADVALUE
        End If
        Return m_iErrorCode
    End Function

    ''' <summary>
    ''' Scans the pages of Action 2, 4 or 5. More than one page (SetAcquirePages for a file, or
    ''' BatchScanImageCount for Action 5; 0 means until the feeder is empty) is a batch: each page
    ''' raises BatchPageDone and goes to its own numbered file, or all to one multi-page TIFF.
    ''' </summary>
    Private Sub Acquire(ByVal nAction As Integer)
        Dim bFeeder As Boolean = GetFeederEnabled()
        Dim bFile As Boolean = nAction <> 4 And FileAcquire <> ""
        Dim nPages As Integer = 1, bMultiPage As Boolean = False, nCompression As Integer = 0
        If nAction = 5 Then
            nPages = BatchScanImageCount
            bMultiPage = MultiPage
            nCompression = m_nBatchCompression
        ElseIf bFile Then
            nPages = m_nAcquirePages
            bMultiPage = m_bAcquireMultiPage
        End If
        Dim bBatch As Boolean = nAction = 5 Or nPages <> 1
        If Not bFeeder And nPages = 0 Then nPages = 1

        Dim pages As New List(Of Bitmap), bmp As Bitmap = Nothing, n As Integer = 0
        Try
            Do While nPages = 0 Or n < nPages
                If bFeeder AndAlso m_Current.Feeder.Count = 0 Then
                    RaiseEvent FeederIsEmpty(Me, EventArgs.Empty)
                    Exit Do
                End If
                bmp = ScanPage(If(bFeeder, m_Current.Feeder.Dequeue(), GlassPage()))
                n = n + 1
                If bMultiPage Then
                    pages.Add(bmp)
                ElseIf bFile Then
                    WriteImage(bmp, NumberedFile(FileAcquire, n), nCompression)
                End If
                If bBatch Then RaiseEvent BatchPageDone(Me, New _DBiTwainEvents_BatchPageDoneEvent(NewHandle(bmp)))
            Loop
            If bFile And pages.Count > 0 Then WriteTiff(pages.ToArray(), FileAcquire, nCompression)
            If nAction = 4 And bmp IsNot Nothing Then Clipboard.SetImage(bmp)
            m_iErrorCode = 0
            If bmp IsNot Nothing Then RaiseEvent Done(Me, New _DBiTwainEvents_DoneEvent(NewHandle(bmp)))
        Catch ex As Exception
            m_iErrorCode = TWCC_OPERATIONERROR
            RaiseEvent TwError(Me, New _DBiTwainEvents_TwErrorEvent(ex.Message))
        End Try
    End Sub

    ''' <summary>The first page keeps the name; the next ones are numbered: TEST.tif, TEST2.tif, ...</summary>
    Private Shared Function NumberedFile(ByVal szFile As String, ByVal n As Integer) As String
        If n = 1 Then Return szFile
        Dim szExt As String = Path.GetExtension(szFile)
        Return szFile.Substring(0, szFile.Length - szExt.Length) + n.ToString() + szExt
    End Function

    ''' <summary>The page cut to the scan area (the whole page when none was set).</summary>
    Private Function ScanPage(ByVal szPage As String) As Bitmap
        Dim rRes As Single = CSng(m_Current.Find(DataSource.ICAP_XRESOLUTION).Current)
        Using page As Image = OpenPage(szPage)
            Dim whole As RectangleF = PageArea(page), area As RectangleF = If(m_Area.IsEmpty, whole, m_Area)
            Dim bmp As New Bitmap(Math.Max(1, CInt(area.Width * rRes)), Math.Max(1, CInt(area.Height * rRes)), PixelFormat.Format24bppRgb)
            bmp.SetResolution(rRes, rRes)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.DrawImage(page, -area.X * rRes, -area.Y * rRes, whole.Width * rRes, whole.Height * rRes)
            End Using
            ApplyPixelType(bmp, GetScanMode())
            Return bmp
        End Using
    End Function

    Private Shared Function LockPixels(ByVal bmp As Bitmap, ByVal mode As ImageLockMode, ByRef pixels As Byte()) As BitmapData
        Dim data As BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), mode, PixelFormat.Format24bppRgb)
        ReDim pixels(data.Stride * bmp.Height - 1)
        Marshal.Copy(data.Scan0, pixels, 0, pixels.Length)
        Return data
    End Function

    ''' <summary>Gray (1) keeps the luminance, black and white (0) its threshold at half.</summary>
    Private Shared Sub ApplyPixelType(ByVal bmp As Bitmap, ByVal nPixelType As Integer)
        If nPixelType = 2 Then Exit Sub
        Dim pixels As Byte() = Nothing, i As Integer, y As Integer
        Dim data As BitmapData = LockPixels(bmp, ImageLockMode.ReadWrite, pixels)
        For i = 0 To pixels.Length - 3 Step 3
            y = (pixels(i) * 114 + pixels(i + 1) * 587 + pixels(i + 2) * 299) \ 1000
            If nPixelType = 0 Then y = If(y >= 128, 255, 0)
            pixels(i) = CByte(y)
            pixels(i + 1) = CByte(y)
            pixels(i + 2) = CByte(y)
        Next
        Marshal.Copy(pixels, 0, data.Scan0, pixels.Length)
        bmp.UnlockBits(data)
    End Sub

    ''' <summary>Writes through a FileStream, so MONO_IOMAP maps a Windows path.</summary>
    Private Sub WriteImage(ByVal bmp As Bitmap, ByVal szFile As String, ByVal nCompression As Integer)
        Dim format As ImageFormat
        Select Case CInt(m_Current.Find(DataSource.ICAP_IMAGEFILEFORMAT).Current)
            Case 2
                format = ImageFormat.Bmp
            Case 4
                format = ImageFormat.Jpeg
            Case 7
                format = ImageFormat.Png
            Case Else
                WriteTiff(New Bitmap() {bmp}, szFile, nCompression)
                Exit Sub
        End Select
        Using fs As New FileStream(szFile, FileMode.Create)
            bmp.Save(fs, format)
        End Using
    End Sub

    ''' <summary>
    ''' One TIFF of all the pages, 1 bit, 8 bit gray or 24 bit colour by ICAP_PIXELTYPE. The
    ''' compression applies where the encoder supports it: CCITT for 1 bit, JPEG and the
    ''' differencing predictor for 8 bit samples.
    ''' </summary>
    Private Sub WriteTiff(ByVal pages As Bitmap(), ByVal szFile As String, ByVal nCompression As Integer)
        Dim nPixelType As Integer = GetScanMode(), nBits As Integer = If(nPixelType = 0, 1, 8)
        Dim nSamples As Integer = If(nPixelType = 2, 3, 1), comp As Compression = TiffCompressions(nCompression)
        If (comp >= Compression.CCITTRLE And comp <= Compression.CCITTFAX4 And nBits <> 1) Or (comp = Compression.JPEG And nBits <> 8) Then comp = Compression.NONE
        Using fs As New FileStream(szFile, FileMode.Create)
            Using tif As Tiff = Tiff.ClientOpen(szFile, "w", fs, New TiffStream())
                For p As Integer = 0 To pages.Length - 1
                    Dim bmp As Bitmap = pages(p), pixels As Byte() = Nothing
                    bmp.UnlockBits(LockPixels(bmp, ImageLockMode.ReadOnly, pixels))
                    tif.SetField(TiffTag.IMAGEWIDTH, bmp.Width)
                    tif.SetField(TiffTag.IMAGELENGTH, bmp.Height)
                    tif.SetField(TiffTag.BITSPERSAMPLE, nBits)
                    tif.SetField(TiffTag.SAMPLESPERPIXEL, nSamples)
                    tif.SetField(TiffTag.PHOTOMETRIC, If(nSamples = 3, Photometric.RGB, Photometric.MINISBLACK))
                    tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                    tif.SetField(TiffTag.COMPRESSION, comp)
                    If nCompression = 3 And nBits = 8 Then tif.SetField(TiffTag.PREDICTOR, Predictor.HORIZONTAL)
                    If nCompression = 6 And nBits = 1 Then tif.SetField(TiffTag.GROUP3OPTIONS, Group3Opt.ENCODING2D)
                    tif.SetField(TiffTag.ROWSPERSTRIP, bmp.Height)
                    tif.SetField(TiffTag.XRESOLUTION, bmp.HorizontalResolution)
                    tif.SetField(TiffTag.YRESOLUTION, bmp.VerticalResolution)
                    tif.SetField(TiffTag.RESOLUTIONUNIT, ResUnit.INCH)
                    If pages.Length > 1 Then
                        tif.SetField(TiffTag.SUBFILETYPE, FileType.PAGE)
                        tif.SetField(TiffTag.PAGENUMBER, p, pages.Length)
                    End If
                    Dim stride As Integer = pixels.Length \ bmp.Height
                    Dim row As Byte() = New Byte((bmp.Width * nSamples * nBits + 7) \ 8 - 1) {}
                    For y As Integer = 0 To bmp.Height - 1
                        Array.Clear(row, 0, row.Length)
                        For x As Integer = 0 To bmp.Width - 1
                            Dim i As Integer = y * stride + x * 3
                            If nSamples = 3 Then
                                row(x * 3) = pixels(i + 2)
                                row(x * 3 + 1) = pixels(i + 1)
                                row(x * 3 + 2) = pixels(i)
                            ElseIf nBits = 8 Then
                                row(x) = pixels(i)
                            ElseIf pixels(i) >= 128 Then
                                row(x \ 8) = row(x \ 8) Or CByte(&H80 >> (x Mod 8))
                            End If
                        Next
                        tif.WriteScanline(row, y)
                    Next
                    tif.WriteDirectory()
                Next
            End Using
        End Using
    End Sub
End Class
