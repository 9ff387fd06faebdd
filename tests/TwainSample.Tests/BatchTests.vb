Imports System.Drawing.Imaging
Imports BitMiracle.LibTiff.Classic

''' <summary>Software and hardware batches from the feeder of the second source.</summary>
Public Class BatchTests
    Inherits FormTest

    ''' <summary>Says Yes to the question, then fills FormBatchScan with the file, pages and choices.</summary>
    Private Sub Batch(ByVal rb As RadioButton, ByVal szFile As String, ByVal szPages As String, ByVal bMultiPage As Boolean, Optional ByVal szCompression As String = Nothing)
        ' Choosing the radio button sets which batch mode BTNSCAN starts. The two answers are
        ' queued before the click because PerformClick blocks until the dialogs close, and the
        ' timer hands them out in the order the dialogs open: first Yes to the question box, then
        ' the filled FormBatchScan.
        rb.Checked = True
        Answer(Sub(m) Press(m, "Yes"), Sub(f)
                                           Dim dlg As FormBatchScan = CType(f, FormBatchScan)
                                           dlg.CHKUI.Checked = False
                                           dlg.EDTFILE.Text = szFile
                                           dlg.EDTNUMIMGS.Text = szPages
                                           dlg.CHKSCANMULTIPAGE.Checked = bMultiPage
                                           ' With Nothing, the dialog keeps its own compression
                                           ' choice.
                                           If szCompression IsNot Nothing Then dlg.CBCOMPRESSION.SelectedItem = szCompression
                                           dlg.BTNOK.PerformClick()
                                       End Sub)
        m_Form.BTNSCAN.PerformClick()
    End Sub

    ''' <summary>
    ''' Disposing the image frees the file again, so the folder can be deleted when the test ends.
    ''' </summary>
    Private Shared Function PageCount(ByVal szFile As String) As Integer
        Using img As Image = Image.FromFile(szFile)
            Return img.GetFrameCount(FrameDimension.Page)
        End Using
    End Function

    ''' <summary>
    ''' The first page count of "0" gives all three pages, one per image in TWAIN_PAGES, and the log
    ''' ends on "Feeder is empty" and then success.
    ''' </summary>
    <Test()> Public Sub SoftwareBatchOfAllPagesWritesOneMultiPageTiff()
        Dim szFile As String = Path.Combine(m_szFolder, "batch.tif")
        ' Source 1 has a feeder, while source 0 does not list CAP_FEEDERENABLED and fails, as the
        ' last test shows.
        SelectSource(1)
        Batch(m_Form.RBSWBATCH, szFile, "0", True)
        Assert.AreEqual(3, PageCount(szFile))
        Assert.That(Log(), Has.Member("Software Batch scanning started").And.Member("1. page scanned and saved from the feeder") _
                    .And.Member("3. page scanned and saved from the feeder").And.Member("Feeder is empty"))
        Assert.AreEqual("Scanning to file finished successfully", Log().Last())
    End Sub

    ''' <summary>
    ''' Without multi-page, the first page takes the given name and pages 2 and 3 get their number
    ''' before the extension, one page per file.
    ''' </summary>
    <Test()> Public Sub SoftwareBatchWithoutMultiPageWritesAFileAPage()
        SelectSource(1)
        Batch(m_Form.RBSWBATCH, Path.Combine(m_szFolder, "page.tif"), "0", False)
        Assert.AreEqual(New String() {"page.tif", "page2.tif", "page3.tif"}, _
                        Directory.GetFiles(m_szFolder, "*.tif").Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f).ToArray())
        Assert.AreEqual(1, PageCount(Path.Combine(m_szFolder, "page3.tif")))
    End Sub

    ''' <summary>
    ''' Each case pairs the text chosen in CBCOMPRESSION with the LibTiff value the COMPRESSION tag
    ''' must then hold, here for a single page.
    ''' </summary>
    <TestCase("LZW", Compression.LZW), TestCase("JPEG", Compression.JPEG)>
    Public Sub SoftwareBatchAppliesTheChosenCompression(ByVal szCompression As String, ByVal comp As Compression)
        Dim szFile As String = Path.Combine(m_szFolder, "compressed.tif")
        SelectSource(1)
        Batch(m_Form.RBSWBATCH, szFile, "1", False, szCompression)
        Using tif As Tiff = Tiff.Open(szFile, "r")
            Assert.AreEqual(comp, tif.GetField(TiffTag.COMPRESSION)(0).Value)
        End Using
    End Sub

    ''' <summary>
    ''' Before this hardware batch, ICAP_IMAGEFILEFORMAT is set to "6". A count of "2" stops after
    ''' two pages, so neither a third page nor an empty feeder is logged.
    ''' </summary>
    <Test()> Public Sub HardwareBatchOfTwoPagesWritesTwoPages()
        Dim szFile As String = Path.Combine(m_szFolder, "hardware.tif")
        SelectSource(1)
        SetCapability("ICAP_IMAGEFILEFORMAT", "6")
        Batch(m_Form.RBHWBATCH, szFile, "2", True)
        Assert.AreEqual(2, PageCount(szFile))
        Assert.That(Log(), Has.Member("Hardware Batch scanning started").And.Member("2. page scanned and saved from the feeder") _
                    .And.No.Member("3. page scanned and saved from the feeder").And.No.Member("Feeder is empty"))
    End Sub

    ''' <summary>
    ''' No source is chosen, so the flatbed source is used. The batch stops at reading
    ''' CAP_FEEDERENABLED, logs the source's error and writes no file.
    ''' </summary>
    <Test()> Public Sub BatchOnTheFlatbedFailsAtTheFeederAndScansNothing()
        Batch(m_Form.RBSWBATCH, Path.Combine(m_szFolder, "none.tif"), "0", True)
        Assert.AreEqual("Getting current value of CAP_FEEDERENABLED failed. Error: Capability not supported by source", Log().Last())
        Assert.IsFalse(File.Exists(Path.Combine(m_szFolder, "none.tif")))
    End Sub
End Class
