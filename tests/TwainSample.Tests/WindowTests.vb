''' <summary>The start, the source, the log and the window's own buttons.</summary>
Public Class WindowTests
    Inherits FormTest

    ''' <summary>
    ''' At start, LBCAPS holds the flatbed's capabilities sorted ascending, with the first one
    ''' (CAP_AUTHOR) selected and described. The source name is the only log line.
    ''' </summary>
    <Test()> Public Sub StartListsTheCapabilitiesOfTheDefaultSource()
        Dim caps As String() = m_Form.LBCAPS.Items.Cast(Of String)().ToArray()
        Assert.That(caps, [Is].Ordered.And.Contains("CAP_SUPPORTEDCAPS").And.Contains("ICAP_XRESOLUTION"))
        Assert.That(caps, Has.None.EqualTo("CAP_FEEDERENABLED"))
        Assert.AreEqual(0, m_Form.LBCAPS.SelectedIndex)
        Assert.AreEqual("CAP_AUTHOR", m_Form.BOX.Text)
        Assert.AreEqual("string 128 byte", m_Form.STTYPE.Text)
        Assert.AreEqual("ONE VALUE", m_Form.STCONTAINER.Text)
        Assert.AreEqual("Stand-in Flatbed Scanner", m_Form.EDTSTSOURCE.Text)
        Assert.AreEqual(New String() {"Stand-in Flatbed Scanner"}, Log())
        Assert.IsTrue(m_Form.RBDISPLAY.Checked And m_Form.CHKVIEWIMAGE.Checked)
    End Sub

    ''' <summary>
    ''' OK on another source reloads LBCAPS and logs the name. Cancel keeps source 1, and going back
    ''' to source 0 drops the feeder capabilities.
    ''' </summary>
    <Test()> Public Sub SelectSourceReloadsTheCapabilitiesOrKeepsThemOnCancel()
        SelectSource(1)
        Assert.AreEqual("Stand-in Document Feeder", m_Form.EDTSTSOURCE.Text)
        Assert.AreEqual("Stand-in Document Feeder", Log().Last())
        Assert.That(m_Form.LBCAPS.Items, Has.Member("CAP_FEEDERENABLED").And.Member("CAP_AUTOFEED").And.Member("CAP_FEEDERLOADED"))

        Answer(Sub(f) Press(f, "Cancel"))
        m_Form.BTNSELECTSOURCE.PerformClick()
        Assert.AreEqual("Stand-in Document Feeder", m_Form.EDTSTSOURCE.Text)

        SelectSource(0)
        Assert.AreEqual("Stand-in Flatbed Scanner", m_Form.EDTSTSOURCE.Text)
        Assert.That(m_Form.LBCAPS.Items, Has.No.Member("CAP_FEEDERENABLED"))
    End Sub

    ''' <summary>
    ''' The log is not empty at start, since it holds the source name.
    ''' </summary>
    <Test()> Public Sub ClearEmptiesTheMessages()
        m_Form.BTNCLEAR.PerformClick()
        Assert.AreEqual(0, m_Form.LBLIST.Items.Count)
    End Sub

    ''' <summary>
    ''' The label is read before OK closes the dialog. Afterwards, no FormAbout is left open.
    ''' </summary>
    <Test()> Public Sub AboutOpensAndCloses()
        Dim szAbout As String = Nothing
        Answer(Sub(f)
                   szAbout = CType(f, FormAbout).label1.Text
                   Press(f, "OK")
               End Sub)
        m_Form.BTNABOUT.PerformClick()
        Assert.AreEqual("Twain VB.NET Sample v3.0", szAbout)
        Assert.That(Application.OpenForms.OfType(Of FormAbout)(), [Is].Empty)
    End Sub

    ''' <summary>
    ''' Exit closes the window, and closing a shown modeless form disposes it.
    ''' </summary>
    <Test()> Public Sub ExitClosesTheWindow()
        m_Form.BTNEXIT.PerformClick()
        Assert.IsTrue(m_Form.IsDisposed)
    End Sub
End Class
