''' <summary>Inspect, Get, Get Current, Get Default, Set and Reset a capability.</summary>
Public Class CapabilityTests
    Inherits FormTest

    ''' <summary>
    ''' Picking a capability fills BOX, the type and the container and enables only the buttons that
    ''' apply. The ARRAY allows Get only, the ENUMERATION allows all six, and the RANGE has no Get
    ''' Current or Get Default.
    ''' </summary>
    <Test()> Public Sub InspectShowsTypeContainerAndTheButtonsThatApply()
        SelectCapability("CAP_SUPPORTEDCAPS")
        Assert.AreEqual("CAP_SUPPORTEDCAPS", m_Form.BOX.Text)
        Assert.AreEqual(New String() {"uint 16 bit", "ARRAY"}, New String() {m_Form.STTYPE.Text, m_Form.STCONTAINER.Text})
        Assert.AreEqual(New Boolean() {True, False, False, False, False, False}, New Boolean() {m_Form.BTNGET.Enabled, _
            m_Form.BTNSET.Enabled, m_Form.BTNRESET.Enabled, m_Form.EDTSET.Enabled, m_Form.BTNGETCURRENT.Enabled, m_Form.BTNGETDEFAULT.Enabled})

        SelectCapability("ICAP_PIXELTYPE")
        Assert.AreEqual(New String() {"uint 16 bit", "ENUMERATION"}, New String() {m_Form.STTYPE.Text, m_Form.STCONTAINER.Text})
        Assert.AreEqual(New Boolean() {True, True, True, True, True, True}, New Boolean() {m_Form.BTNGET.Enabled, _
            m_Form.BTNSET.Enabled, m_Form.BTNRESET.Enabled, m_Form.EDTSET.Enabled, m_Form.BTNGETCURRENT.Enabled, m_Form.BTNGETDEFAULT.Enabled})

        SelectCapability("ICAP_XRESOLUTION")
        Assert.AreEqual(New String() {"double", "RANGE"}, New String() {m_Form.STTYPE.Text, m_Form.STCONTAINER.Text})
        ' Or evaluates both sides, so both buttons must be disabled.
        Assert.IsFalse(m_Form.BTNGETCURRENT.Enabled Or m_Form.BTNGETDEFAULT.Enabled)
    End Sub

    ''' <summary>
    ''' The layout of Get depends on the container. ONE VALUE gives the bare value, ENUMERATION
    ''' gives current, default and then "[i] value   -   name", ARRAY gives "[i] value", and RANGE
    ''' gives min, max, step, current and default.
    ''' </summary>
    <Test()> Public Sub GetListsTheValuesOfEachContainer()
        SelectCapability("CAP_XFERCOUNT")
        m_Form.BTNGET.PerformClick()
        Assert.AreEqual(New String() {"-1"}, Values())
        Assert.AreEqual("Getting operation of CAP_XFERCOUNT succeded", Log().Last())

        SelectCapability("ICAP_PIXELTYPE")
        m_Form.BTNGET.PerformClick()
        Assert.AreEqual(New String() {"Current Value: 2", "Default Value: 2", "[0] 0   -   TWPT_BW", "[1] 1   -   TWPT_GRAY", _
            "[2] 2   -   TWPT_RGB"}, Values())

        SelectCapability("CAP_SUPPORTEDCAPS")
        m_Form.BTNGET.PerformClick()
        ' The array has as many entries as LBCAPS has items, one per supported capability.
        Assert.AreEqual(m_Form.LBCAPS.Items.Count, Values().Length)
        Assert.That(Values(), Has.Member("[0] 1").And.Member("[6] 4376"))

        SelectCapability("ICAP_XRESOLUTION")
        m_Form.BTNGET.PerformClick()
        Assert.AreEqual(New String() {"Minimum Value: 50", "Maximum Value: 600", "Step: 50", "Current Value: 100", "Default Value: 100"}, Values())
    End Sub

    ''' <summary>
    ''' Get Current shows the value's name (TWUN_INCHES) rather than its number.
    ''' </summary>
    <Test()> Public Sub GetCurrentShowsTheValueByName()
        SelectCapability("ICAP_UNITS")
        m_Form.BTNGETCURRENT.PerformClick()
        Assert.AreEqual(New String() {"Current Value: TWUN_INCHES"}, Values())
        Assert.AreEqual("Getting current value of ICAP_UNITS succeded", Log().Last())
    End Sub

    ''' <summary>
    ''' SetCapability leaves ICAP_IMAGEFILEFORMAT selected, so both buttons act on it. Set changes
    ''' the current value to PNG while the default stays TIFF.
    ''' </summary>
    <Test()> Public Sub GetDefaultShowsTheDefaultAfterASet()
        SetCapability("ICAP_IMAGEFILEFORMAT", "7")
        m_Form.BTNGETDEFAULT.PerformClick()
        Assert.AreEqual(New String() {"Default Value: TWFF_TIFF"}, Values())
        m_Form.BTNGETCURRENT.PerformClick()
        Assert.AreEqual(New String() {"Current Value: TWFF_PNG"}, Values())
    End Sub

    ''' <summary>
    ''' A successful Set empties EDTSET. The capability stays selected, so Get reads back the new
    ''' current value.
    ''' </summary>
    <Test()> Public Sub SetSendsTheValueAndALaterGetShowsIt()
        SetCapability("ICAP_XRESOLUTION", "300")
        Assert.AreEqual("Setting operation of ICAP_XRESOLUTION succeded", Log().Last())
        Assert.AreEqual("", m_Form.EDTSET.Text)
        m_Form.BTNGET.PerformClick()
        Assert.That(Values(), Has.Member("Current Value: 300"))

        ' A string capability keeps the text as typed and reads back as one value.
        SetCapability("CAP_AUTHOR", "Jane Doe")
        m_Form.BTNGET.PerformClick()
        Assert.AreEqual(New String() {"Jane Doe"}, Values())
    End Sub

    ''' <summary>
    ''' Each value here has the right type but the source refuses it, and the failure is logged.
    ''' 5000 lies above the maximum of 600, and 125 is inside 50 to 600 but off the step of 50 (125
    ''' - 50 = 75). Pixel type 5 is not among entries 0 to 2.
    ''' </summary>
    <Test()> Public Sub SetOfAValueTheSourceRefusesIsLoggedAndChangesNothing()
        SetCapability("ICAP_XRESOLUTION", "5000")
        Assert.AreEqual("Setting operation of ICAP_XRESOLUTION failed. Error: Data parameter out of range", Log().Last())
        SetCapability("ICAP_XRESOLUTION", "125")
        Assert.That(Log().Last(), Does.StartWith("Setting operation of ICAP_XRESOLUTION failed."))
        SetCapability("ICAP_PIXELTYPE", "5")
        Assert.That(Log().Last(), Does.StartWith("Setting operation of ICAP_PIXELTYPE failed."))
        SetCapability("CAP_XFERCOUNT", "40000")
        Assert.That(Log().Last(), Does.StartWith("Setting operation of CAP_XFERCOUNT failed."))
        ' An ARRAY capability cannot be set at all.
        SelectCapability("CAP_SUPPORTEDCAPS")
        Assert.IsFalse(m_Form.BTNSET.Enabled)

        ' After the refusals, the earlier values are still current: 100 and TWPT_RGB.
        SelectCapability("ICAP_XRESOLUTION")
        m_Form.BTNGET.PerformClick()
        Assert.That(Values(), Has.Member("Current Value: 100"))
        SelectCapability("ICAP_PIXELTYPE")
        m_Form.BTNGETCURRENT.PerformClick()
        Assert.AreEqual(New String() {"Current Value: TWPT_RGB"}, Values())
    End Sub

    ''' <summary>
    ''' Source 1 is needed because only it lists CAP_AUTOFEED. Each bad input opens a "TWAIN Sample"
    ''' message box that the queued answer closes. A log of unchanged length shows that the form
    ''' sent nothing to the source.
    ''' </summary>
    <Test()> Public Sub SetChecksTheInputAgainstTheTypeAndSendsNothingWrong()
        SelectSource(1)
        Dim captions As New List(Of String)
        For Each test As String() In New String()() {New String() {"CAP_XFERCOUNT", ""}, New String() {"CAP_XFERCOUNT", "two"}, _
                                                     New String() {"CAP_XFERCOUNT", "1.5"}, New String() {"CAP_AUTOFEED", "yes"}, _
                                                     New String() {"ICAP_BRIGHTNESS", "bright"}, New String() {"ICAP_BRIGHTNESS", "1e39"}}
            Dim nLog As Integer = Log().Length
            Answer(Sub(f)
                       captions.Add(f.Text)
                       f.Close()
                   End Sub)
            SetCapability(test(0), test(1))
            ' The message names the failing case.
            Assert.AreEqual(nLog, Log().Length, test(0) + " " + test(1))
        Next
        Assert.AreEqual(Enumerable.Repeat("TWAIN Sample", 6), captions)

        ' "True" is accepted for the Boolean and reads back as "1".
        SetCapability("CAP_AUTOFEED", "True")
        m_Form.BTNGET.PerformClick()
        Assert.AreEqual(New String() {"1"}, Values())
    End Sub

    ''' <summary>
    ''' The source's default (100) replaces the 300 set before.
    ''' </summary>
    <Test()> Public Sub ResetPutsTheDefaultBack()
        SetCapability("ICAP_XRESOLUTION", "300")
        m_Form.BTNRESET.PerformClick()
        Assert.AreEqual("Resetting operation of ICAP_XRESOLUTION succeded", Log().Last())
        m_Form.BTNGET.PerformClick()
        Assert.That(Values(), Has.Member("Current Value: 100"))
    End Sub
End Class
