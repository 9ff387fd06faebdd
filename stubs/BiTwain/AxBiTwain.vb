' Stand-in for the vendor's TWAIN ActiveX control AxBITWAINLib.AxBiTwain, which does not exist on
' this machine. It plays two scanners whose pages are the image files in the folder named by the
' environment variable TWAIN_PAGES (shared/STANDIN.md), with only the members that src/ calls.

Imports System.ComponentModel

Partial Public Class AxBiTwain
    Inherits Control
    Implements ISupportInitialize

    Private Const TWCC_BUMMER As Integer = 1
    Private Const TWCC_OPERATIONERROR As Integer = 5
    Private Const TWCC_BADVALUE As Integer = 10
    Private Const TWCC_CAPUNSUPPORTED As Integer = 13
    Private Const TWCC_CAPBADOPERATION As Integer = 14
    Private Shared ReadOnly ErrorTexts As String() = {"", "Failure due to unknown causes", "Not enough memory to perform operation", _
        "No Data Source", "Data Source is connected to the maximum number of applications", "Data Source reported an operation error", _
        "Unknown capability", "", "", "Unrecognized operation", "Data parameter out of range", "Operation out of expected sequence", _
        "Unknown destination", "Capability not supported by source", "Operation not supported by capability"}

    Private m_Sources As DataSource()
    Private m_Current As DataSource
    Private m_iErrorCode As Integer

    Public Event Done(ByVal sender As Object, ByVal e As _DBiTwainEvents_DoneEvent)
    Public Event BatchPageDone(ByVal sender As Object, ByVal e As _DBiTwainEvents_BatchPageDoneEvent)
    Public Event TwError(ByVal sender As Object, ByVal e As _DBiTwainEvents_TwErrorEvent)
    Public Event FeederIsEmpty As EventHandler

    ''' <summary>Accepted and ignored: the stand-in keeps no ActiveX state.</summary>
    Public Property OcxState As AxHost.State
    Public Property EnableUI As Integer
    Public Property FileAcquire As String = ""
    Public Property BatchScanImageCount As Integer = 1
    Public Property MultiPage As Boolean

    Public Sub New()
        ' A TWAIN control has no window of its own at run time.
        Visible = False
        m_Sources = New DataSource() {New DataSource("Stand-in Flatbed Scanner", False), New DataSource("Stand-in Document Feeder", True)}
        m_Current = m_Sources(0)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    ''' <summary>
    ''' Empty in this stub, unlike the Windows Forms AxHost wrapper of a real ActiveX control, whose
    ''' EndInit creates the control once it has a parent.
    ''' </summary>
    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ''' <summary>0 after each call that worked, else a TWAIN condition code (TWCC_*).</summary>
    Public ReadOnly Property ErrorCode As Integer
        Get
            Return m_iErrorCode
        End Get
    End Property

    Public Function GetErrorString(ByVal code As Integer) As String
        If code >= 0 And code < ErrorTexts.Length Then Return ErrorTexts(code)
        Return "TWAIN condition code " + code.ToString()
    End Function

    Public Function ScanInit() As Integer
        m_iErrorCode = 0
        Return 0
    End Function

    Public Function GetSystemDefaultDS() As String
        m_iErrorCode = 0
        Return m_Sources(0).Name
    End Function

    Public Function GetCurrentDS() As String
        m_iErrorCode = 0
        Return m_Current.Name
    End Function

    ''' <summary>
    ''' 1 opens the source dialog, 2 scans to FileAcquire (to memory when it is ""), 3 closes the
    ''' source and refills its feeder, 4 scans to the clipboard, 5 runs a software batch.
    ''' </summary>
    Public WriteOnly Property Action As Integer
        Set(ByVal value As Integer)
            m_iErrorCode = 0
            Select Case value
                Case 1
                    Using dlg As New SourceDialog(m_Sources, Array.IndexOf(m_Sources, m_Current))
                        If dlg.ShowDialog() = DialogResult.OK Then m_Current = m_Sources(dlg.LBSOURCES.SelectedIndex)
                    End Using
                Case 2, 4, 5
                    Acquire(value)
                Case 3
                    m_Current.Refill()
            End Select
        End Set
    End Property

    Private Function FindCap(ByVal capID As Integer) As Capability
        Dim cap As Capability = m_Current.Find(capID)
        m_iErrorCode = If(cap Is Nothing, TWCC_CAPUNSUPPORTED, 0)
        Return cap
    End Function

    Public Function GetNameOfCapability(ByVal capID As Integer) As String
        Dim cap As Capability = FindCap(capID)
        Return If(cap Is Nothing, "", cap.Name)
    End Function

    Public Function GetIDOfCapability(ByVal szName As String) As Integer
        Dim cap As Capability = m_Current.Caps.Find(Function(c) c.Name = szName)
        m_iErrorCode = If(cap Is Nothing, TWCC_CAPUNSUPPORTED, 0)
        Return If(cap Is Nothing, -1, cap.ID)
    End Function

    Public Function GetTypeOfCapability(ByVal capID As Integer) As Integer
        Dim cap As Capability = FindCap(capID)
        Return If(cap Is Nothing, -1, cap.ItemType)
    End Function

    Public Function GetContainerOfCapability(ByVal capID As Integer, ByVal operation As Integer) As Integer
        Dim cap As Capability = FindCap(capID)
        Return If(cap Is Nothing, 0, cap.Container)
    End Function

    ''' <summary>Operation 0 is get, 1 is set.</summary>
    Public Function IsAvailableOperation(ByVal capID As Integer, ByVal operation As Integer) As Boolean
        Dim cap As Capability = FindCap(capID)
        Return cap IsNot Nothing AndAlso (operation = 0 Or cap.Settable)
    End Function

    ''' <summary>Message 1 get and 2 get current give the current value, 3 the default.</summary>
    Public Function GetCapabilityOneValue(ByVal capID As Integer, ByVal msg As Integer) As String
        Dim cap As Capability = FindCap(capID)
        If cap Is Nothing Then Return ""
        If cap.Current Is Nothing Then
            m_iErrorCode = TWCC_CAPBADOPERATION
            Return ""
        End If
        Return System.Convert.ToString(If(msg = 3, cap.DefaultValue, cap.Current))
    End Function

    Public Function GetTextOfCapValue(ByVal capID As Integer, ByVal value As Integer) As String
        Dim cap As Capability = FindCap(capID)
        If cap Is Nothing OrElse cap.Names Is Nothing OrElse value < 0 OrElse value >= cap.Names.Length Then Return ""
        Return cap.Names(value)
    End Function

    ''' <summary>Message 6 sets the value, 7 resets it to the default.</summary>
    Public Function SetCapabilityOneNumValue(ByVal capID As Integer, ByVal msg As Integer, ByVal value As Single) As Integer
        Dim cap As Capability = FindCap(capID)
        If cap Is Nothing Then Return m_iErrorCode
        If Not cap.Settable Then
            m_iErrorCode = TWCC_CAPBADOPERATION
        ElseIf msg = 7 Then
            cap.Current = cap.DefaultValue
        ElseIf cap.Accepts(value) Then
            cap.Current = CDbl(value)
        Else
            m_iErrorCode = TWCC_BADVALUE
        End If
        Return m_iErrorCode
    End Function

    Public Function SetCapabilityOneStrValue(ByVal capID As Integer, ByVal msg As Integer, ByVal value As String) As Integer
        Dim cap As Capability = FindCap(capID)
        If cap Is Nothing Then Return m_iErrorCode
        If Not cap.Settable Then
            m_iErrorCode = TWCC_CAPBADOPERATION
        ElseIf cap.AcceptsText(value) Then
            cap.Current = value
        Else
            m_iErrorCode = TWCC_BADVALUE
        End If
        Return m_iErrorCode
    End Function

    ''' <summary>A handle to a copy of the capability, when its container is the one asked for.</summary>
    Private Function CapabilityHandle(ByVal capID As Integer, ByVal capContainer As Integer) As Integer
        Dim cap As Capability = FindCap(capID)
        If cap Is Nothing Then Return 0
        If cap.Container <> capContainer Then
            m_iErrorCode = TWCC_CAPBADOPERATION
            Return 0
        End If
        Return NewHandle(cap.Copy())
    End Function

    Public Function GetCapabilityEnum(ByVal capID As Integer, ByVal msg As Integer) As Integer
        Return CapabilityHandle(capID, 2)
    End Function

    Public Function GetCapabilityArray(ByVal capID As Integer, ByVal msg As Integer) As Integer
        Return CapabilityHandle(capID, 4)
    End Function

    Public Function GetCapabilityRange(ByVal capID As Integer, ByVal msg As Integer) As Integer
        Return CapabilityHandle(capID, 8)
    End Function

    Private Function CapOfHandle(ByVal hData As Integer) As Capability
        Dim cap As Capability = TryCast(HandleTable.GetObject(hData), Capability)
        m_iErrorCode = If(cap Is Nothing, TWCC_BADVALUE, 0)
        Return If(cap, New Capability())
    End Function

    Public Function GetNumOfItemsInArray(ByVal hData As Integer) As Integer
        Dim cap As Capability = CapOfHandle(hData)
        Return If(cap.Items Is Nothing, 0, cap.Items.Length)
    End Function

    Public Function GetItemFromArray(ByVal hData As Integer, ByVal index As Integer) As Double
        Return CapOfHandle(hData).Items(index)
    End Function

    Public Function GetNumOfItemsInEnum(ByVal hData As Integer) As Integer
        Return GetNumOfItemsInArray(hData)
    End Function

    Public Function GetItemFromEnum(ByVal hData As Integer, ByVal index As Integer) As Double
        Return GetItemFromArray(hData, index)
    End Function

    ''' <summary>Sets ErrorCode 1 when the value is not among the enumeration's items.</summary>
    Private Function EnumValue(ByVal cap As Capability, ByVal value As Object) As Double
        If m_iErrorCode = 0 AndAlso Array.IndexOf(cap.Items, CDbl(value)) < 0 Then m_iErrorCode = TWCC_BUMMER
        Return CDbl(value)
    End Function

    Public Function GetCurrentValueFromEnum(ByVal hData As Integer) As Double
        Dim cap As Capability = CapOfHandle(hData)
        Return EnumValue(cap, cap.Current)
    End Function

    Public Function GetDefaultValueFromEnum(ByVal hData As Integer) As Double
        Dim cap As Capability = CapOfHandle(hData)
        Return EnumValue(cap, cap.DefaultValue)
    End Function

    Public Function GetMinValueFromRange(ByVal hData As Integer) As Double
        Return CapOfHandle(hData).RangeMin
    End Function

    Public Function GetMaxValueFromRange(ByVal hData As Integer) As Double
        Return CapOfHandle(hData).RangeMax
    End Function

    Public Function GetStepValueFromRange(ByVal hData As Integer) As Double
        Return CapOfHandle(hData).RangeStep
    End Function

    Public Function GetCurrentValueFromRange(ByVal hData As Integer) As Double
        Return CDbl(CapOfHandle(hData).Current)
    End Function

    Public Function GetDefaultValueFromRange(ByVal hData As Integer) As Double
        Return CDbl(CapOfHandle(hData).DefaultValue)
    End Function

    Public Sub ReleaseData(ByVal hData As Integer)
        m_iErrorCode = If(HandleTable.Release(hData), 0, TWCC_BADVALUE)
    End Sub

    ''' <summary>The current ICAP_PIXELTYPE: 0 black and white, 1 gray, 2 colour.</summary>
    Public Function GetScanMode() As Integer
        Return CInt(FindCap(DataSource.ICAP_PIXELTYPE).Current)
    End Function

    Public Function GetFeederEnabled() As Boolean
        Dim cap As Capability = FindCap(DataSource.CAP_FEEDERENABLED)
        Return cap IsNot Nothing AndAlso CDbl(cap.Current) <> 0
    End Function

    Public Function SetFeederEnable(ByVal bEnable As Boolean) As Integer
        Return SetCapabilityOneNumValue(DataSource.CAP_FEEDERENABLED, 6, If(bEnable, 1, 0))
    End Function

    Public Function IsFeederLoaded() As Boolean
        Dim cap As Capability = FindCap(DataSource.CAP_FEEDERLOADED)
        Return cap IsNot Nothing AndAlso CDbl(cap.Current) <> 0
    End Function
End Class
