Imports System.Drawing.Imaging

''' <summary>
''' Scans to the display, a file and the clipboard, and scanner errors.
''' The first page holds a red square from 1 to 2 inches across and 0 to 1 inch down.
''' </summary>
Public Class ScanTests
    Inherits FormTest

    ''' <summary>
    ''' The default units are inches and the default resolution is 100, so the area of 1 to 2 inches
    ''' across and 0 to 1 down is exactly the red square, 100 by 100 pixels.
    ''' </summary>
    <Test()> Public Sub ScanToDisplayShowsThePageCutToTheArea()
        Answer(ScanDialog(Nothing, "1", "0", "2", "1"))
        m_Form.BTNSCAN.PerformClick()
        Assert.That(Log(), Has.Member("Scanning to the display started").And.Member("Scanning to display finished successfully"))
        ' Single fails unless exactly one FormShowImage is open. A positive hDib means the viewer
        ' holds an image.
        Dim show As FormShowImage = Application.OpenForms.OfType(Of FormShowImage)().Single()
        Assert.Greater(show.BiDisp.hDib, 0)
        Using bmp As New Bitmap(show.BiDisp.Width, show.BiDisp.Height)
            show.BiDisp.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
            ' (50,50) lies inside the 100-pixel-wide image, while (101,50) lies past its right
            ' edge.
            Assert.AreEqual(Color.Red.ToArgb(), bmp.GetPixel(50, 50).ToArgb())
            Assert.AreNotEqual(Color.Red.ToArgb(), bmp.GetPixel(101, 50).ToArgb())
        End Using
    End Sub

    ''' <summary>
    ''' At 200 dpi, the area of 1 by 1.5 inches gives 200 by 300 pixels. Pixel (100,100) sits 1.5
    ''' inches across and 0.5 down on the page, inside the red square. (100,250) sits 1.25 inches
    ''' down, in white. The loose thresholds allow for JPEG loss.
    ''' </summary>
    <Test()> Public Sub ScanToFileWritesEachFormatWithTheSizeOfAreaAndResolution()
        m_Form.RBFILE.Checked = True
        SetCapability("ICAP_XRESOLUTION", "200")
        ' The codes "0", "2", "4" and "7" pair with the format expected. Because every file shares
        ' the extension ".img", RawFormat must come from the content.
        For Each format As Object() In New Object()() {New Object() {"0", ImageFormat.Tiff}, New Object() {"2", ImageFormat.Bmp}, _
                                                        New Object() {"4", ImageFormat.Jpeg}, New Object() {"7", ImageFormat.Png}}
            Dim szFile As String = Path.Combine(m_szFolder, "scan" + format(0) + ".img")
            SetCapability("ICAP_IMAGEFILEFORMAT", format(0))
            Answer(ScanDialog(szFile, "1", "0", "2", "1.5"))
            m_Form.BTNSCAN.PerformClick()
            Assert.AreEqual("Scanning to file finished successfully", Log().Last())
            Using img As New Bitmap(szFile)
                Assert.AreEqual(format(1).Guid, img.RawFormat.Guid)
                Assert.AreEqual(New Size(200, 300), img.Size)
                Assert.That(img.GetPixel(100, 100).R, [Is].GreaterThan(200))
                Assert.That(img.GetPixel(100, 100).G, [Is].LessThan(60))
                Assert.That(img.GetPixel(100, 250).G, [Is].GreaterThan(200))
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Pressing OK unchanged scans to the offered default, TEST.tif beside the program. The third
    ''' dialog is only cancelled, to read the name it offers, which must be the file of the second
    ''' scan.
    ''' </summary>
    <Test()> Public Sub ScanToFileKeepsTheNameForTheNextScan()
        Dim szOffered As String = Nothing, szFile As String = Path.Combine(m_szFolder, "kept.tif")
        m_Form.RBFILE.Checked = True
        Answer(Sub(f)
                   szOffered = CType(f, FormScan).EDTFILE.Text
                   Press(f, "OK")
               End Sub)
        m_Form.BTNSCAN.PerformClick()
        Assert.AreEqual(Application.StartupPath + "\TEST.tif", szOffered)
        Assert.IsTrue(File.Exists(Path.Combine(Application.StartupPath, "TEST.tif")))

        Answer(ScanDialog(szFile, "0", "0", "2", "3"))
        m_Form.BTNSCAN.PerformClick()
        Answer(Sub(f)
                   szOffered = CType(f, FormScan).EDTFILE.Text
                   Press(f, "Cancel")
               End Sub)
        m_Form.BTNSCAN.PerformClick()
        Assert.AreEqual(szFile, szOffered)
    End Sub

    ''' <summary>
    ''' The clipboard is cleared first, so ContainsImage proves that the scan put the image there.
    ''' The area 0,0 to 2,3 is the whole 2 by 3 inch page.
    ''' </summary>
    <Test()> Public Sub ScanToClipboardLeavesTheImageThere()
        Clipboard.Clear()
        m_Form.RBCLIPBOARD.Checked = True
        Answer(ScanDialog(Nothing, "0", "0", "2", "3"))
        m_Form.BTNSCAN.PerformClick()
        Assert.IsTrue(Clipboard.ContainsImage())
        Assert.That(Log(), Has.Member("Scanning to the clipboard started").And.Member("Scanning to clipboard finished successfully"))
    End Sub

    ''' <summary>
    ''' OK with left 2 past right 1 opens a modal message box. The timer gives it the second answer
    ''' while the first is still inside OK, so the dialog is found still open and then cancelled.
    ''' </summary>
    <Test()> Public Sub AnAreaWithLeftAboveRightIsRefusedByTheDialog()
        Dim bStillOpen As Boolean, szCaption As String = Nothing
        m_Form.RBFILE.Checked = True
        Answer(Sub(f)
                   ScanDialog(Path.Combine(m_szFolder, "x.tif"), "2", "0", "1", "1")(f)
                   bStillOpen = f.Visible
                   Press(f, "Cancel")
               End Sub, Sub(f)
                            szCaption = f.Text
                            f.Close()
                        End Sub)
        m_Form.BTNSCAN.PerformClick()
        Assert.IsTrue(bStillOpen)
        Assert.AreEqual("TWAIN Sample", szCaption)
        Assert.That(Log(), Has.No.Member("Scanning to file started"))
    End Sub

    ''' <summary>
    ''' The folder "missing" does not exist, so the scan fails. The error must name the path and
    ''' hold no line breaks.
    ''' </summary>
    <Test()> Public Sub AScanThatFailsInTheSourceLogsTheErrorOnOneLine()
        m_Form.RBFILE.Checked = True
        Answer(ScanDialog(Path.Combine(m_szFolder, "missing", "x.tif"), "0", "0", "2", "3"))
        m_Form.BTNSCAN.PerformClick()
        Assert.That(Log().Last(), Does.Contain(Path.Combine(m_szFolder, "missing")).And.Not.Contain(vbLf).And.Not.Contain(vbCr))
        Assert.That(Log(), Has.No.Member("Scanning to file finished successfully"))
    End Sub

    ''' <summary>
    ''' ICAP_UNITS 5 makes the dialog measure in pixels. It offers the whole page, 2 by 3 inches at
    ''' 100 dpi = 200 by 300, and the area 50 by 100 gives an image of that size.
    ''' </summary>
    <Test()> Public Sub TheScanAreaIsInTheCurrentUnitsAndMustStayOnTheGlass()
        Dim szOffered As String() = Nothing, szFile As String = Path.Combine(m_szFolder, "pixels.png")
        m_Form.RBFILE.Checked = True
        SetCapability("ICAP_UNITS", "5")
        SetCapability("ICAP_IMAGEFILEFORMAT", "7")
        Answer(Sub(f)
                   szOffered = New String() {CType(f, FormScan).EDTRIGHT.Text, CType(f, FormScan).EDTBOTTOM.Text, CType(f, FormScan).MEASUREMENT.Text}
                   ScanDialog(szFile, "0", "0", "50", "100")(f)
               End Sub)
        m_Form.BTNSCAN.PerformClick()
        Assert.AreEqual(New String() {"200", "300", "Pixel"}, szOffered)
        Using img As New Bitmap(szFile)
            Assert.AreEqual(New Size(50, 100), img.Size)
        End Using

        ' A right edge of 250 lies past the 200-pixel width, so setting the area fails.
        Answer(ScanDialog(szFile, "0", "0", "250", "100"))
        m_Form.BTNSCAN.PerformClick()
        Assert.That(Log(), Has.Member("Setting scan area failed"))
    End Sub
End Class
