' Part of the stand-in for the vendor's TWAIN control (see AxBiTwain.vb): the two data sources
' it plays, a flatbed and a document feeder, and their capabilities.

''' <summary>
''' One capability: its TWAIN id and name, item type (TWTY_*), container (1 ONE VALUE,
''' 2 ENUMERATION, 4 ARRAY, 8 RANGE), current and default value (Double, or String for the
''' string types), the items of an enumeration or array, the range and the names of its values.
''' A copy of it is what a capability handle holds.
''' </summary>
Friend Class Capability
    Public ID As Integer
    Public Name As String
    Public ItemType As Integer
    Public Container As Integer
    Public Settable As Boolean = True
    Public Current As Object
    Public DefaultValue As Object
    Public Items As Double()
    Public RangeMin As Double, RangeMax As Double, RangeStep As Double
    Public Names As String()

    Private Shared ReadOnly TypeMin As Double() = {-128, -32768, -2147483648.0, 0, 0, 0, 0}
    Private Shared ReadOnly TypeMax As Double() = {127, 32767, 2147483647, 255, 65535, 4294967295.0, 1}
    Private Shared ReadOnly StringMax As Integer() = {32, 64, 128, 255, 1024}

    Friend Sub SetRange(ByVal rMin As Double, ByVal rMax As Double, ByVal rStep As Double)
        RangeMin = rMin
        RangeMax = rMax
        RangeStep = rStep
    End Sub

    Friend Function Copy() As Capability
        Return CType(MemberwiseClone(), Capability)
    End Function

    ''' <summary>
    ''' A number fits the item type (whole and in bounds for the integer and boolean types), the
    ''' items of an enumeration and the bounds and step of a range.
    ''' </summary>
    Friend Function Accepts(ByVal rValue As Double) As Boolean
        If ItemType > 7 Then Return False
        If ItemType < 7 AndAlso (rValue <> Math.Floor(rValue) Or rValue < TypeMin(ItemType) Or rValue > TypeMax(ItemType)) Then Return False
        If Container = 2 Then Return Array.IndexOf(Items, rValue) >= 0
        If Container = 8 Then
            Return rValue >= RangeMin And rValue <= RangeMax And Math.Abs(Math.IEEERemainder(rValue - RangeMin, RangeStep)) < 0.000001
        End If
        Return True
    End Function

    Friend Function AcceptsText(ByVal szValue As String) As Boolean
        Return ItemType >= 9 And ItemType <= 13 AndAlso szValue.Length <= StringMax(ItemType - 9)
    End Function
End Class

Friend Class DataSource
    Public Const CAP_XFERCOUNT As Integer = 1
    Public Const ICAP_COMPRESSION As Integer = 256
    Public Const ICAP_PIXELTYPE As Integer = 257
    Public Const ICAP_UNITS As Integer = 258
    Public Const CAP_AUTHOR As Integer = 4096
    Public Const CAP_FEEDERENABLED As Integer = 4098
    Public Const CAP_FEEDERLOADED As Integer = 4099
    Public Const CAP_SUPPORTEDCAPS As Integer = 4101
    Public Const CAP_AUTOFEED As Integer = 4103
    Public Const ICAP_BRIGHTNESS As Integer = 4353
    Public Const ICAP_IMAGEFILEFORMAT As Integer = 4364
    Public Const ICAP_XRESOLUTION As Integer = 4376

    Public Name As String
    Public Caps As New List(Of Capability)
    ''' <summary>The page files still in the feeder.</summary>
    Public Feeder As Queue(Of String)

    Public Sub New(ByVal szName As String, ByVal bFeeder As Boolean)
        Name = szName
        Refill()
        Add(CAP_XFERCOUNT, "CAP_XFERCOUNT", 1, 1, -1.0)
        Add(CAP_AUTHOR, "CAP_AUTHOR", 11, 1, "")
        Add(ICAP_COMPRESSION, "ICAP_COMPRESSION", 4, 2, 0.0, New Double() {0, 1, 5, 6, 7}, _
            New String() {"TWCP_NONE", "TWCP_PACKBITS", "TWCP_GROUP31D", "TWCP_GROUP31DEOL", "TWCP_GROUP32D", "TWCP_GROUP4", "TWCP_JPEG", "TWCP_LZW"})
        Add(ICAP_PIXELTYPE, "ICAP_PIXELTYPE", 4, 2, 2.0, New Double() {0, 1, 2}, New String() {"TWPT_BW", "TWPT_GRAY", "TWPT_RGB"})
        Add(ICAP_UNITS, "ICAP_UNITS", 4, 2, 0.0, New Double() {0, 1, 2, 3, 4, 5}, _
            New String() {"TWUN_INCHES", "TWUN_CENTIMETERS", "TWUN_PICAS", "TWUN_POINTS", "TWUN_TWIPS", "TWUN_PIXELS"})
        Add(ICAP_IMAGEFILEFORMAT, "ICAP_IMAGEFILEFORMAT", 4, 2, 0.0, New Double() {0, 2, 4, 6, 7}, _
            New String() {"TWFF_TIFF", "TWFF_PICT", "TWFF_BMP", "TWFF_XBM", "TWFF_JFIF", "TWFF_FPX", "TWFF_TIFFMULTI", "TWFF_PNG"})
        Add(ICAP_XRESOLUTION, "ICAP_XRESOLUTION", 7, 8, 100.0).SetRange(50, 600, 50)
        Add(ICAP_BRIGHTNESS, "ICAP_BRIGHTNESS", 7, 8, 0.0).SetRange(-1000, 1000, 1)
        If bFeeder Then
            Add(CAP_FEEDERENABLED, "CAP_FEEDERENABLED", 6, 1, 0.0)
            Add(CAP_AUTOFEED, "CAP_AUTOFEED", 6, 1, 0.0)
            Add(CAP_FEEDERLOADED, "CAP_FEEDERLOADED", 6, 1, 0.0).Settable = False
        End If
        With Add(CAP_SUPPORTEDCAPS, "CAP_SUPPORTEDCAPS", 4, 4, Nothing)
            .Settable = False
            .Items = Caps.ConvertAll(Function(c) CDbl(c.ID)).ToArray()
        End With
    End Sub

    Private Function Add(ByVal capID As Integer, ByVal szName As String, ByVal capType As Integer, ByVal capContainer As Integer, _
                         ByVal value As Object, Optional ByVal items As Double() = Nothing, Optional ByVal names As String() = Nothing) As Capability
        Dim cap As New Capability
        cap.ID = capID
        cap.Name = szName
        cap.ItemType = capType
        cap.Container = capContainer
        cap.Current = value
        cap.DefaultValue = value
        cap.Items = items
        cap.Names = names
        Caps.Add(cap)
        Return cap
    End Function

    Friend Function Find(ByVal capID As Integer) As Capability
        Dim cap As Capability = Caps.Find(Function(c) c.ID = capID)
        If capID = CAP_FEEDERLOADED AndAlso cap IsNot Nothing Then cap.Current = CDbl(Math.Sign(Feeder.Count))
        Return cap
    End Function

    ''' <summary>
    ''' The pages are the files in the folder that TWAIN_PAGES names, in name order.
    ''' </summary>
    Friend Shared Function PageFiles() As String()
        Dim szFolder As String = Environment.GetEnvironmentVariable("TWAIN_PAGES")
        If String.IsNullOrEmpty(szFolder) OrElse Not Directory.Exists(szFolder) Then Return New String() {}
        Dim files As String() = Directory.GetFiles(szFolder)
        Array.Sort(files, StringComparer.Ordinal)
        Return files
    End Function

    Friend Sub Refill()
        Feeder = New Queue(Of String)(PageFiles())
    End Sub
End Class
