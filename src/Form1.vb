' This sample shows the possibilities of the BiTwain Twain Wrapper.

Imports System.Text
Imports System.IO

Public Class Form1
    ''' <summary>
    ''' Set only by the scan starters, just before scanning begins, and read by BiTwain_Done to pick
    ''' its log message. BiTwain_Done tests it before m_bDisplay.
    ''' </summary>
    Private m_bClipboard As Boolean
    ''' <summary>
    ''' When this and m_bClipboard are both False, BiTwain_Done reports a scan to file. Both batch
    ''' starters leave them in that state.
    ''' </summary>
    Private m_bDisplay As Boolean
    ''' <summary>
    ''' Both batch methods reset this to 0 before scanning starts, and BiTwain_BatchPageDone
    ''' increments it, so the first page of each batch is logged as "1.".
    ''' </summary>
    Private m_iBatchPagesCount As Integer

    ''' <summary>
    ''' The StringBuilder passed as lpReturnedString must have a capacity of at least nSize
    ''' characters.
    ''' </summary>
    Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" _
   (ByVal lpApplicationName As String, ByVal lpKeyName As String, _
   ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, _
   ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' ANSI Win32 call used at the end of BTNSCAN_Click to store the last file name under section
    ''' "Twain", key "File Name". Its return value is not checked there.
    ''' </summary>
    Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" _
      (ByVal lpApplicationName As String, ByVal lpKeyName As String, _
      ByVal lpKeyValue As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Entry point on a single-threaded apartment, which Windows Forms and hosted ActiveX controls
    ''' such as BiTwain need. It runs the default Form1 instance, so the constructor below executes
    ''' first.
    ''' </summary>
    <STAThread()> Shared Sub Main()
        Application.Run(My.Forms.Form1)
    End Sub

    ''' <summary>
    ''' Visual styles are enabled before InitializeComponent so that the controls it creates are
    ''' drawn with them.
    ''' </summary>
    Sub New()

        Application.EnableVisualStyles()
        InitializeComponent()
    End Sub

    Private Sub BTNABOUT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNABOUT.Click
        ' Shows the About Dialog
        Dim DlgAbout As New FormAbout

        ' Modal, so the main form takes no input until the About dialog closes.
        DlgAbout.ShowDialog()

    End Sub

    Private Sub BTNEXIT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNEXIT.Click
        Close()
    End Sub

    ''' <summary>
    ''' Load runs ScanInit, checks the default data source and fills the capability list. Only when
    ''' all of these succeed does it select the first capability and default to display mode. Any
    ''' failure other than error 6 closes the form.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim res As Integer, szSourceName As String = ""


        ' Initialize BiTwain
        res = BiTwain.ScanInit
        ' Return values 0 and 14 both count as successful initialization. Value 12 gets its own
        ' message and any other value gets a generic one.
        If (res <> 0) And (res <> 14) Then
            Select Case res
                Case 12
                    MessageBox.Show("The BiTiff.dll is missing.", "TWAIN Sample", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                Case Else
                    MessageBox.Show("Error inicializing BiTwain.dll.", "TWAIN Sample", _
                     MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Select
            ' The same Action value is assigned at the start of BTNSCAN_Click and in
            ' BTNSELECTSOURCE_Click. Here it runs before the form closes after a failed start.
            BiTwain.Action = 3
            Me.Close()
            Exit Sub
        End If

        ' An empty name disables only the source selection button; the capability list is still
        ' filled below.
        szSourceName = BiTwain.GetSystemDefaultDS


        If szSourceName.Length = 0 Then BTNSELECTSOURCE.Enabled = False

        res = FillCapabilityListBox

        ' Error 6 keeps the form open with the scanning controls disabled, so the user can still
        ' pick another source. Any other non-zero code closes the form.
        If (res = 6) Then
            MessageBox.Show("Error getting scanning information. Possible errors:" + vbCrLf + _
            "1. Scanner is not connected." + vbCrLf + _
            "2. Compatibility error." + vbCrLf + _
            "Error code: " + System.Convert.ToString(BiTwain.ErrorCode), "TWAIN Sample", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            DisableAllItems()
        ElseIf (res <> 0) Then
            MessageBox.Show("Error in inicializing the appication.", "TWAIN Sample", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        Else
            ' Setting the index raises SelectedIndexChanged when the index actually changes. The
            ' direct call after it makes sure the type, container and button states of the first
            ' capability are shown either way.
            LBCAPS.SelectedIndex = 0
            LBCAPS_SelectedIndexChanged(Me, Nothing)
            InitNameOfDS()
            ' Setting this raises RBDISPLAY_CheckedChanged, which already enables and ticks
            ' CHKVIEWIMAGE.
            RBDISPLAY.Checked = True
            CHKVIEWIMAGE.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Reads an array of capability IDs from the wrapper, turns each ID into a display name and
    ''' lists it. The list therefore holds names, and every later handler maps the selected name
    ''' back to an ID with GetIDOfCapability.
    ''' </summary>
    Private Function FillCapabilityListBox() As Integer
        Dim hArray As Integer, i As Integer
        Dim szCapName As String

        ' The returned value is a wrapper memory handle, and 0 means no array. The list is cleared
        ' either way, so capabilities of a previous source do not remain.
        hArray = BiTwain.GetCapabilityArray(4101, 1)
        LBCAPS.Items.Clear()
        If (hArray <> 0) Then

            For i = 0 To BiTwain.GetNumOfItemsInArray(hArray) - 1
                szCapName = BiTwain.GetNameOfCapability(System.Convert.ToInt32(BiTwain.GetItemFromArray(hArray, i)))
                ' IDs without a name are skipped, so list positions need not match array
                ' positions. With items [A, unnamed, C], the list holds A at index 0 and C at
                ' index 1.
                If szCapName <> "" Then LBCAPS.Items.Add(szCapName)
            Next
        End If
        BiTwain.ReleaseData(hArray)

        ' The result is ErrorCode as left by ReleaseData, the last wrapper call. Callers treat 0
        ' as success and 6 as a scanner or compatibility problem.
        FillCapabilityListBox = BiTwain.ErrorCode

    End Function

    ''' <summary>
    ''' Used when scanning information cannot be read. BTNSELECTSOURCE, BTNCLEAR and the list boxes
    ''' stay usable, so another source can still be chosen and the log cleared.
    ''' </summary>
    Private Sub DisableAllItems()
        BTNGET.Enabled = False
        BTNGETCURRENT.Enabled = False
        BTNGETDEFAULT.Enabled = False
        BTNRESET.Enabled = False
        BTNSET.Enabled = False
        EDTSET.Enabled = False
        RBDISPLAY.Enabled = False
        RBFILE.Enabled = False
        RBCLIPBOARD.Enabled = False
        RBSWBATCH.Enabled = False
        RBHWBATCH.Enabled = False
        CHKVIEWIMAGE.Enabled = False
        BTNSCAN.Enabled = False
        EDTSTSOURCE.Text = ""
        STTYPE.Text = ""
        STCONTAINER.Text = ""

    End Sub
    ''' <summary>
    ''' Restores the controls after a successful source selection. CHKVIEWIMAGE is enabled only in
    ''' display mode, matching the radio button handlers. The source, type and container labels are
    ''' refilled by the caller, not here.
    ''' </summary>
    Private Sub EnableAllItems()

        BTNGET.Enabled = True
        BTNGETCURRENT.Enabled = True
        BTNGETDEFAULT.Enabled = True
        BTNRESET.Enabled = True
        BTNSET.Enabled = True
        EDTSET.Enabled = True
        RBDISPLAY.Enabled = True
        RBFILE.Enabled = True
        RBCLIPBOARD.Enabled = True
        RBSWBATCH.Enabled = True
        RBHWBATCH.Enabled = True
        If RBDISPLAY.Checked = True Then CHKVIEWIMAGE.Enabled = True
        BTNSCAN.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows the current data source name in the log and in EDTSTSOURCE. On failure only the log
    ''' gets a message, and EDTSTSOURCE keeps its previous text.
    ''' </summary>
    Private Sub InitNameOfDS()
        Dim szDSName As String
        szDSName = BiTwain.GetCurrentDS
        If BiTwain.ErrorCode = 0 Then
            LBLIST.Items.Add(szDSName)
            ' Selecting the last log item scrolls LBLIST to the newest entry. Every message this
            ' form adds to the log is followed by the same step.
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            EDTSTSOURCE.Text = szDSName
        Else
            LBLIST.Items.Add("Error getting the name of DS")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If


    End Sub

    ''' <summary>
    ''' Refreshes the detail area for the selected capability. It clears the old values and the edit
    ''' box, shows the type and container, and enables only the operations the source allows.
    ''' </summary>
    Private Sub LBCAPS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LBCAPS.SelectedIndexChanged
        Dim capID As Integer, capContainer As Integer, capType As Integer

        LBVALUES.Items.Clear()
        EDTSET.Text = ""
        ' The group box caption follows the selected capability name.
        BOX.Text = LBCAPS.Text

        capID = BiTwain.GetIDOfCapability(LBCAPS.Text)
        capType = BiTwain.GetTypeOfCapability(capID)
        ' Type codes 0 to 12 get a label. Any other code matches no case, so STTYPE keeps the text
        ' of the previously selected capability.
        Select Case capType

            Case 0
                STTYPE.Text = "char 8 bits"
            Case 1
                STTYPE.Text = "integer 16 bit"
            Case 2
                STTYPE.Text = "integer 32 bit"
            Case 3
                STTYPE.Text = "uint 8 bit"
            Case 4
                STTYPE.Text = "uint 16 bit"
            Case 5
                STTYPE.Text = "uint 32 bit"
            Case 6
                STTYPE.Text = "boolean"
            Case 7
                STTYPE.Text = "double"
            Case 8
                STTYPE.Text = "frame"
            Case 9
                STTYPE.Text = "string 32 byte"
            Case 10
                STTYPE.Text = "string 64 byte"
            Case 11
                STTYPE.Text = "string 128 byte"
            Case 12
                STTYPE.Text = "string 255 byte"
        End Select
        ' GetContainer narrows the reported container to a single code. That same code drives the
        ' label below and the button rules in SetBtnsState.
        capContainer = GetContainer(capID, BiTwain.GetContainerOfCapability(capID, 0))
        Select Case capContainer
            Case 1
                STCONTAINER.Text = "ONE VALUE"
            Case 8
                STCONTAINER.Text = "RANGE"
            Case 2
                STCONTAINER.Text = "ENUMERATION"
            Case 4
                STCONTAINER.Text = "ARRAY"
            Case Else
                LBLIST.Items.Add("Error getting " + LBCAPS.Text + " container.")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End Select

        SetBtnsState(capID, capContainer)
    End Sub

    ''' <summary>
    ''' Operation 0 controls Get, and operation 1 controls Set, Reset and the edit box. The default
    ''' and current buttons depend only on the container: they are enabled for 1 and 2 (the ONE
    ''' VALUE and ENUMERATION labels) and disabled for ARRAY and RANGE.
    ''' </summary>
    Private Sub SetBtnsState(ByVal capID As Integer, ByVal capContainer As Integer)
        If BiTwain.IsAvailableOperation(capID, 0) Then
            BTNGET.Enabled = True
        Else
            BTNGET.Enabled = False
        End If
        If BiTwain.IsAvailableOperation(capID, 1) Then
            BTNSET.Enabled = True
            BTNRESET.Enabled = True
            EDTSET.Enabled = True
        Else
            BTNSET.Enabled = False
            BTNRESET.Enabled = False
            EDTSET.Enabled = False
        End If
        If (capContainer = 1) Or (capContainer = 2) Then
            BTNGETDEFAULT.Enabled = True
            BTNGETCURRENT.Enabled = True
        Else
            BTNGETDEFAULT.Enabled = False
            BTNGETCURRENT.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reduces a container value that may combine several codes to one. An exact 1, 2, 4 or 8 is
    ''' returned at once. Otherwise each set bit is probed by actually fetching the data, in the
    ''' order 8, 2, 4, and the first fetch that yields a handle wins, with 1 as the fallback.
    ''' Example: 10 (8 + 2) returns 8 if the range fetch succeeds, else 2 if the enumeration fetch
    ''' succeeds, else 1. Every path returns 1, 2, 4 or 8.
    ''' </summary>
    Private Function GetContainer(ByVal capID As Integer, ByVal container As Integer) As Integer
        Dim hCapValues As Integer

        If container = 1 Then
            GetContainer = 1 : Exit Function
        ElseIf container = 2 Then
            GetContainer = 2 : Exit Function
        ElseIf container = 4 Then
            GetContainer = 4 : Exit Function
        ElseIf container = 8 Then
            GetContainer = 8 : Exit Function
        End If

        ' Probe handles are released at once and only the container code is kept, so BTNGET_Click
        ' fetches the data again.
        If (container And 8) > 0 Then
            hCapValues = BiTwain.GetCapabilityRange(capID, 1)
            If hCapValues > 0 Then
                BiTwain.ReleaseData(hCapValues)
                GetContainer = 8 : Exit Function
            End If
        End If
        If (container And 2) > 0 Then
            hCapValues = BiTwain.GetCapabilityEnum(capID, 1)
            If hCapValues > 0 Then
                BiTwain.ReleaseData(hCapValues)
                GetContainer = 2 : Exit Function
            End If
        End If
        If (container And 4) > 0 Then
            hCapValues = BiTwain.GetCapabilityArray(capID, 1)
            If hCapValues > 0 Then
                BiTwain.ReleaseData(hCapValues)
                GetContainer = 4 : Exit Function
            End If
        End If
        ' Reached when no probe succeeded. The result is 1 whether or not bit 1 is set, so a
        ' container value of 0 also maps to ONE VALUE.
        If (container And 1) > 0 Then
            GetContainer = 1 : Exit Function
        End If
        GetContainer = 1
    End Function

    ''' <summary>
    ''' Resets the selected capability and logs either success or the wrapper's error text. The
    ''' values shown in LBVALUES are not refreshed afterwards.
    ''' </summary>
    Private Sub BTNRESET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNRESET.Click
        ' This member attempts the operation to reset capability value to its default power-on value.
        Dim capID As Integer, rc As Integer

        ' The ID is looked up from the selected name on each click, so the reset always applies to
        ' the capability currently shown.
        capID = BiTwain.GetIDOfCapability(LBCAPS.Text)
        ' Use of BiTwain.SetCapabilityOneNumValue with value 0 because TWON_ONEVALUE is needed
        rc = BiTwain.SetCapabilityOneNumValue(capID, 7, 0)
        ' The result is judged by the return code; the error text is taken from ErrorCode only for
        ' the log message.
        If rc = 0 Then
            LBLIST.Items.Add("Resetting operation of " + LBCAPS.Text + " succeded")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        Else
            LBLIST.Items.Add("Resetting operation of " + LBCAPS.Text + " failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' Validates EDTSET against the capability type, then sends the value as a number or as a
    ''' string with operation 6. Each validation failure shows a message, keeps the text and returns
    ''' focus to the edit box. Only an attempted send clears the box.
    ''' </summary>
    Private Sub BTNSET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNSET.Click
        ' This array represents the operation to set capability.
        Dim charLen As Integer, capID As Integer, rc As Integer, isString As Boolean, capType As Integer
        Dim szValue As String

        charLen = EDTSET.Text.Length
        capID = BiTwain.GetIDOfCapability(LBCAPS.Text)
        isString = False

        ' Only an empty box is rejected here; text made of spaces goes on to the type checks.
        If charLen = 0 Then
            MessageBox.Show("You must enter the new value.", "TWAIN Sample", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            EDTSET.Focus()
            Exit Sub
        End If

        capType = BiTwain.GetTypeOfCapability(capID)
        Select Case capType
            Case 9
                isString = True
                ' The string limits count the characters in the text box. For example, type 11
                ' accepts 128 characters and rejects 129.
                If (charLen > 33) Then
                    MessageBox.Show("Number of characters must be less than 34.", "TWAIN Sample", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EDTSET.Focus()
                    Exit Sub
                End If
            Case 10
                isString = True
                If (charLen > 64) Then
                    MessageBox.Show("Number of characters must be less than 65.", "TWAIN Sample", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EDTSET.Focus()
                    Exit Sub
                End If
            Case 11
                isString = True
                If (charLen > 128) Then
                    MessageBox.Show("Number of characters must be less than 129.", "TWAIN Sample", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EDTSET.Focus()
                    Exit Sub
                End If
            Case 12
                isString = True
                If (charLen > 255) Then
                    MessageBox.Show("Number of characters must be less than 256.", "TWAIN Sample", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EDTSET.Focus()
                    Exit Sub
                End If
            Case 13
                isString = True
                If (charLen > 1024) Then
                    MessageBox.Show("Number of characters must be less than 1025.", "TWAIN Sample", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EDTSET.Focus()
                    Exit Sub
                End If
            ' Integer types must parse as a whole Int32: "42" passes, while "4.2" and "3000000000"
            ' fail. The parsed number is discarded, and the text itself is converted again below.
            Case 0, 1, 2, 3, 4, 5
                Try
                    System.Convert.ToInt32(EDTSET.Text)
                Catch
                    MessageBox.Show("You must enter an integer value.", "TWAIN Sample", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EDTSET.Focus()
                    Exit Sub
                End Try
            ' The check is case-insensitive: "true", "True" and "TRUE" all pass, while "1" or
            ' "yes" do not.
            Case 6
                'Value is boolean (0 or 1)
                If (EDTSET.Text.ToUpper() <> "FALSE") And (EDTSET.Text.ToUpper() <> "TRUE") Then
                    MessageBox.Show("You must enter 'TRUE' or 'FALSE'.", "TWAIN Sample", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EDTSET.Focus()
                    Exit Sub
                End If
            Case Else 'TWTY_FIX32, TWTY_FRAME and any other type sent as a number
                'Value is single
                Try
                    ' Parsing uses the current culture, so the decimal separator follows the
                    ' user's regional settings. The text must fit a Single, as it is sent below.
                    System.Convert.ToSingle(EDTSET.Text)
                Catch
                    MessageBox.Show("You must enter a numeric value.", "TWAIN Sample", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                    EDTSET.Focus()
                    Exit Sub
                End Try
        End Select

        ' Every non-string value goes out as a Single. A boolean becomes "0" for FALSE and "1"
        ' otherwise, which after validation can only mean TRUE.
        If Not isString Then
            If capType = 6 Then
                If EDTSET.Text.ToUpper() = "FALSE" Then
                    szValue = "0"
                Else
                    szValue = "1"
                End If
            Else
                szValue = EDTSET.Text
            End If
            ' Convert.ToSingle also uses the current culture, the same as the checks above.
            rc = BiTwain.SetCapabilityOneNumValue(capID, 6, System.Convert.ToSingle(szValue))
        Else
            ' String types are passed exactly as typed, without trimming.
            rc = BiTwain.SetCapabilityOneStrValue(capID, 6, EDTSET.Text)
        End If
        If rc = 0 Then
            LBLIST.Items.Add("Setting operation of " + LBCAPS.Text + " succeded")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        Else
            LBLIST.Items.Add("Setting operation of " + LBCAPS.Text + " failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If
        ' The box is cleared after every attempt, whether it succeeded or failed, so a rejected
        ' value must be retyped.
        EDTSET.Clear()

    End Sub

    Private Sub BTNCLEAR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNCLEAR.Click
        LBLIST.Items.Clear()

    End Sub

    ''' <summary>
    ''' Fetches the default value with code 3 and shows a readable name for it when the wrapper
    ''' provides one.
    ''' </summary>
    Private Sub BTNGETDEFAULT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNGETDEFAULT.Click
        ' This member gets the capability's default power-on value.
        Dim szValue As String, capID As Integer, szTextValue As String = ""

        capID = BiTwain.GetIDOfCapability(LBCAPS.Text)

        LBVALUES.Items.Clear()

        szValue = BiTwain.GetCapabilityOneValue(capID, 3)

        If BiTwain.ErrorCode = 0 Then
            Try
                ' Convert.ToInt32 on a non-integer string such as "2.5" throws. The empty Catch
                ' then leaves szTextValue empty, so the raw string is shown instead.
                szTextValue = BiTwain.GetTextOfCapValue(capID, System.Convert.ToInt32(szValue))
            Catch
            End Try
            If szTextValue.Length > 0 Then
                LBVALUES.Items.Add("Default Value: " + szTextValue)
            Else
                LBVALUES.Items.Add("Default Value: " + szValue)
            End If
            LBLIST.Items.Add("Getting default value of " + LBCAPS.Text + " succeded")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        Else
            LBLIST.Items.Add("Getting default value of " + LBCAPS.Text + " failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the default path but with code 2 for the current value. BTNSCAN_Click uses the
    ''' same code 2 to read the units and file format.
    ''' </summary>
    Private Sub BTNGETCURRENT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNGETCURRENT.Click
        ' This member gets the capability's current value.
        Dim szValue As String, capID As Integer, szTextValue As String = ""

        capID = BiTwain.GetIDOfCapability(LBCAPS.Text)

        LBVALUES.Items.Clear()

        szValue = BiTwain.GetCapabilityOneValue(capID, 2)

        If BiTwain.ErrorCode = 0 Then
            Try
                szTextValue = BiTwain.GetTextOfCapValue(capID, System.Convert.ToInt32(szValue))
            Catch
            End Try
            If szTextValue.Length > 0 Then
                LBVALUES.Items.Add("Current Value: " + szTextValue)
            Else
                LBVALUES.Items.Add("Current Value: " + szValue)
            End If
            LBLIST.Items.Add("Getting current value of " + LBCAPS.Text + " succeded")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        Else
            LBLIST.Items.Add("Getting current value of " + LBCAPS.Text + " failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If

    End Sub

    ''' <summary>
    ''' Lists the capability's values according to its narrowed container. It shows a single value,
    ''' an enumeration with its current and default entries, every array item, or the range limits
    ''' and step. Handles from the enumeration, array and range fetches are released only on the
    ''' success path.
    ''' </summary>
    Private Sub BTNGET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNGET.Click
        ' This member represents the operation to get information about capability.
        Dim hCapValues As Integer, capID As Integer, currentValue As Double, szValue As String
        Dim i As Integer, szTextValue As String = "", capContainer As Integer

        capID = BiTwain.GetIDOfCapability(LBCAPS.Text)

        LBVALUES.Items.Clear()

        capContainer = GetContainer(capID, BiTwain.GetContainerOfCapability(capID, 0))

        Select Case capContainer

            Case 1
                ' Multi-valued elements, such as frames, are returned as a 32 - bit memory handle which can be
                ' cast and locked into different structures depending on the corresponding capability. 
                ' You must free any memory handles returned using BiTwain.ReleaseData(hMemory).
                szValue = BiTwain.GetCapabilityOneValue(capID, 1)
                ' The single value arrives as a string, so this branch makes no ReleaseData call.
                If BiTwain.ErrorCode = 0 Then
                    Try
                        szTextValue = BiTwain.GetTextOfCapValue(capID, System.Convert.ToInt32(szValue))
                    Catch
                    End Try
                    If szTextValue.Length > 0 Then
                        LBVALUES.Items.Add(szTextValue)
                    Else
                        LBVALUES.Items.Add(szValue)
                    End If
                    LBLIST.Items.Add("Getting operation of " + LBCAPS.Text + " succeded")
                    LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                Else
                    LBLIST.Items.Add("Getting operation of " + LBCAPS.Text + " failed. Error: " + _
                    BiTwain.GetErrorString(BiTwain.ErrorCode))
                    LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                End If

            Case 2
                ' Multi-valued elements, such as frames, are returned as a 32 - bit memory handle which can be
                ' cast and locked into different structures depending on the corresponding capability. 
                ' You must free any memory handles returned using BiTwain.ReleaseData(hMemory).
                hCapValues = BiTwain.GetCapabilityEnum(capID, 1)
                If BiTwain.ErrorCode = 0 Then
                    currentValue = BiTwain.GetCurrentValueFromEnum(hCapValues)

                    ' ErrorCode 1 after the current or default lookup marks that entry as invalid.
                    ' Any other code still prints the returned number.
                    If BiTwain.ErrorCode <> 1 Then
                        LBVALUES.Items.Add("Current Value: " + System.Convert.ToString(currentValue))
                    Else
                        LBVALUES.Items.Add("Current Value: Invalid")
                    End If

                    currentValue = BiTwain.GetDefaultValueFromEnum(hCapValues)
                    If BiTwain.ErrorCode <> 1 Then
                        LBVALUES.Items.Add("Default Value: " + System.Convert.ToString(currentValue))
                    Else
                        LBVALUES.Items.Add("Default Value: Invalid")
                    End If

                    ' Items are numbered from 0. When the wrapper has a name for an item, it is
                    ' printed after the number, separated by a dash.
                    For i = 0 To BiTwain.GetNumOfItemsInEnum(hCapValues) - 1
                        currentValue = BiTwain.GetItemFromEnum(hCapValues, i)
                        Try
                            ' Convert.ToInt32 on a Double rounds to the nearest integer with ties
                            ' to even. So 2.5 looks up the text for 2, and 3.5 the text for 4.
                            szTextValue = BiTwain.GetTextOfCapValue(capID, System.Convert.ToInt32(currentValue))
                        Catch
                        End Try
                        If szTextValue.Length > 0 Then
                            LBVALUES.Items.Add("[" + System.Convert.ToString(i) + "] " + System.Convert.ToString(currentValue) + "   -   " + szTextValue)
                        Else
                            LBVALUES.Items.Add("[" + System.Convert.ToString(i) + "] " + System.Convert.ToString(currentValue))
                        End If
                    Next i
                    BiTwain.ReleaseData(hCapValues)
                    LBLIST.Items.Add("Getting operation of " + LBCAPS.Text + " succeded")
                    LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                Else
                    LBLIST.Items.Add("Getting operation of " + LBCAPS.Text + " failed. Error: " + _
                    BiTwain.GetErrorString(BiTwain.ErrorCode))
                    LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                End If

            Case 4
                ' Multi-valued elements, such as frames, are returned as a 32 - bit memory handle which can be
                ' cast and locked into different structures depending on the corresponding capability. 
                ' You must free any memory handles returned using BiTwain.ReleaseData(hMemory).
                hCapValues = BiTwain.GetCapabilityArray(capID, 1)
                If BiTwain.ErrorCode = 0 Then
                    ' Items use the same formatting as the enumeration branch, but no current or
                    ' default entries are shown.
                    For i = 0 To BiTwain.GetNumOfItemsInArray(hCapValues) - 1
                        currentValue = BiTwain.GetItemFromArray(hCapValues, i)
                        Try
                            szTextValue = BiTwain.GetTextOfCapValue(capID, System.Convert.ToInt32(currentValue))
                        Catch
                        End Try
                        If szTextValue.Length > 0 Then
                            LBVALUES.Items.Add("[" + System.Convert.ToString(i) + "] " + System.Convert.ToString(currentValue) + "   -   " + szTextValue)
                        Else
                            LBVALUES.Items.Add("[" + System.Convert.ToString(i) + "] " + System.Convert.ToString(currentValue))
                        End If
                    Next i
                    BiTwain.ReleaseData(hCapValues)
                    LBLIST.Items.Add("Getting operation of " + LBCAPS.Text + " succeded")
                    LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                Else
                    LBLIST.Items.Add("Getting operation of " + LBCAPS.Text + " failed. Error: " + _
                    BiTwain.GetErrorString(BiTwain.ErrorCode))
                    LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                End If
            Case 8
                ' Multi-valued elements, such as frames, are returned as a 32 - bit memory handle which can be
                ' cast and locked into different structures depending on the corresponding capability. 
                ' You must free any memory handles returned using BiTwain.ReleaseData(hMemory).
                hCapValues = BiTwain.GetCapabilityRange(capID, 1)
                If BiTwain.ErrorCode = 0 Then
                    ' All five range values are read from the same handle, which is released only
                    ' after the last read.
                    LBVALUES.Items.Add("Minimum Value: " + System.Convert.ToString(BiTwain.GetMinValueFromRange(hCapValues)))
                    LBVALUES.Items.Add("Maximum Value: " + System.Convert.ToString(BiTwain.GetMaxValueFromRange(hCapValues)))
                    LBVALUES.Items.Add("Step: " + System.Convert.ToString(BiTwain.GetStepValueFromRange(hCapValues)))
                    LBVALUES.Items.Add("Current Value: " + System.Convert.ToString(BiTwain.GetCurrentValueFromRange(hCapValues)))
                    LBVALUES.Items.Add("Default Value: " + System.Convert.ToString(BiTwain.GetDefaultValueFromRange(hCapValues)))
                    BiTwain.ReleaseData(hCapValues)
                    LBLIST.Items.Add("Getting operation of " + LBCAPS.Text + " succeded")
                    LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                Else
                    LBLIST.Items.Add("Getting operation of " + LBCAPS.Text + " failed. Error: " + _
                    BiTwain.GetErrorString(BiTwain.ErrorCode))
                    LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Disables the form while the two Action assignments run, in this order, and enables it again
    ''' once both return. It then reloads the capabilities of whatever source is now current, with
    ''' the same error handling as Form1_Load.
    ''' </summary>
    Private Sub BTNSELECTSOURCE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNSELECTSOURCE.Click
        Enabled = False

        BiTwain.Action = 3
        BiTwain.Action = 1

        Enabled = True

        Dim res As Integer

        res = FillCapabilityListBox

        If (res = 6) Then
            MessageBox.Show("Error getting scanning information. Possible errors:" + vbCrLf + _
            "1. Scanner is not connected." + vbCrLf + _
            "2. Compatibility error." + vbCrLf + _
            "Error code: " + System.Convert.ToString(BiTwain.ErrorCode), "TWAIN Sample", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            DisableAllItems()
        ElseIf (res <> 0) Then
            MessageBox.Show("Error in inicializing the appication.", "TWAIN Sample", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        Else
            ' Re-enables controls that an earlier error 6 may have disabled, before the first
            ' capability is selected.
            EnableAllItems()
            LBCAPS.SelectedIndex = 0
            LBCAPS_SelectedIndexChanged(Me, Nothing)
            InitNameOfDS()
        End If
    End Sub

    ''' <summary>
    ''' Display is the only output mode that offers to view the scanned image. The other four radio
    ''' handlers disable and clear CHKVIEWIMAGE.
    ''' </summary>
    Private Sub RBDISPLAY_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBDISPLAY.CheckedChanged
        CHKVIEWIMAGE.Enabled = True
        CHKVIEWIMAGE.Checked = True

    End Sub

    ''' <summary>
    ''' Viewing is off for file output, so BiTwain_Done releases the returned image instead of
    ''' showing it.
    ''' </summary>
    Private Sub RBFILE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBFILE.CheckedChanged
        CHKVIEWIMAGE.Enabled = False
        CHKVIEWIMAGE.Checked = False
    End Sub

    ''' <summary>
    ''' Clipboard output likewise skips viewing, and any returned image handle is released in
    ''' BiTwain_Done.
    ''' </summary>
    Private Sub RBCLIPBOARD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBCLIPBOARD.CheckedChanged
        CHKVIEWIMAGE.Enabled = False
        CHKVIEWIMAGE.Checked = False
    End Sub

    ''' <summary>
    ''' In batch modes pages arrive through BiTwain_BatchPageDone, which frees each page image, so
    ''' viewing is switched off.
    ''' </summary>
    Private Sub RBSWBATCH_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBSWBATCH.CheckedChanged
        CHKVIEWIMAGE.Enabled = False
        CHKVIEWIMAGE.Checked = False

    End Sub

    ''' <summary>
    ''' Same rule as software batch: batch pages are never shown in an image window.
    ''' </summary>
    Private Sub RBHWBATCH_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBHWBATCH.CheckedChanged
        CHKVIEWIMAGE.Enabled = False
        CHKVIEWIMAGE.Checked = False

    End Sub

    ''' <summary>
    ''' Raised for each batch page. It counts and logs the page, then frees the page image handle. A
    ''' handle of 0 means there is nothing to free.
    ''' </summary>
    Private Sub BiTwain_BatchPageDone(ByVal sender As System.Object, ByVal e As AxBITWAINLib._DBiTwainEvents_BatchPageDoneEvent) Handles BiTwain.BatchPageDone
        m_iBatchPagesCount = m_iBatchPagesCount + 1
        LBLIST.Items.Add(System.Convert.ToString(m_iBatchPagesCount) + ". page scanned and saved from the feeder")
        LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        If e.hDibOutput > 0 Then BiTwain.ReleaseData(e.hDibOutput)
    End Sub


    ''' <summary>
    ''' The log message comes from the flags set by the last scan starter. The batch starters clear
    ''' both flags, so a finished batch is reported as a scan to file.
    ''' </summary>
    Private Sub BiTwain_Done(ByVal sender As System.Object, ByVal e As AxBITWAINLib._DBiTwainEvents_DoneEvent) Handles BiTwain.Done
        ' Event is fired whenever scanning process has been succesfully done.

        If m_bClipboard Then
            LBLIST.Items.Add("Scanning to clipboard finished successfully")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        ElseIf m_bDisplay Then
            LBLIST.Items.Add("Scanning to display finished successfully")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        Else
            LBLIST.Items.Add("Scanning to file finished successfully")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If

        ' With viewing on, the handle is handed to ShowScannedImage and is not released here.
        ' Otherwise any non-zero handle is freed at once.
        If (e.hDibOutput > 0) And (CHKVIEWIMAGE.Checked) Then
            ShowScannedImage(e.hDibOutput)
        ElseIf e.hDibOutput > 0 Then
            BiTwain.ReleaseData(e.hDibOutput)
        End If
    End Sub


    Private Sub BiTwain_FeederIsEmpty(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BiTwain.FeederIsEmpty
        LBLIST.Items.Add("Feeder is empty")
        LBLIST.SelectedIndex = LBLIST.Items.Count - 1

    End Sub

    ''' <summary>
    ''' Copies the error text one character at a time and turns every character at or below a space
    ''' into a space, so CR, LF or NUL characters cannot split the log line. Example: "Error" + CR +
    ''' LF + "x" becomes "Error  x".
    ''' </summary>
    Private Sub BiTwain_TwError(ByVal sender As System.Object, ByVal e As AxBITWAINLib._DBiTwainEvents_TwErrorEvent) Handles BiTwain.TwError
        'Error event.
        Dim i As Integer, szErrorStr As String = ""

        For i = 1 To e.errorStr.Length
            If Mid$(e.errorStr, i, 1) <= " " Then
                szErrorStr = szErrorStr + " "
            Else
                szErrorStr = szErrorStr + Mid$(e.errorStr, i, 1)
            End If
        Next i

        LBLIST.Items.Add(szErrorStr)
        LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        
    End Sub

    ''' <summary>
    ''' Shown modeless, so several image windows can be open at once. The DIB handle is given to the
    ''' display control and is not freed here.
    ''' </summary>
    Private Sub ShowScannedImage(ByVal hDib As Integer)
        Dim DlgDib As New FormShowImage()
        DlgDib.BiDisp.hDib = hDib
        DlgDib.Show()
    End Sub

    ''' <summary>
    ''' Reads the stored file name, the current scan area, the units and the file format. It then
    ''' opens the settings dialog for the selected output mode, starts the scan on OK, and finally
    ''' stores the file name for the next run.
    ''' </summary>
    Private Sub BTNSCAN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTNSCAN.Click
        ' This is the main sample scanning routine.


        BiTwain.Action = 3
        Dim FormSett As FormScan
        Dim BatchFormSett As FormBatchScan

        Dim hCapValues As Integer, FileFormat As Integer, MeasUnits As Integer
        Dim rLeft As Single = 0, rTop As Single = 0, rRight As Single = 0, rBottom As Single = 0
        Dim szFile As String = "", szMeasurement As String = ""
        Dim bUseDefault As Boolean
        Dim szFileBuffer As StringBuilder
        Dim strAppName As String
        Dim strPath As String
        Dim strRetVal As String
        ' Capacity 512 matches the nSize passed below, as the declaration requires.
        szFileBuffer = New StringBuilder(512)
        strPath = Path.Combine(Application.StartupPath, "Twain VB.NET.ini")

        ' Get Get Default filename for scanned image.
        bUseDefault = True
        strAppName = "Twain"
        GetPrivateProfileString(strAppName, "File Name", "", szFileBuffer, 512, strPath)


        ' A stored name longer than 3 characters is used as is. Anything shorter, including a
        ' missing key that returns the empty default, falls back to a TEST file in the startup
        ' folder.
        If szFileBuffer.Length > 3 Then
            bUseDefault = False
            szFile = szFileBuffer.ToString
        Else
            bUseDefault = True
        End If

        ' Set default values if key entry is missing
        MeasUnits = 0 ' TWUN_INCHES
        ' These fallbacks are kept if the capability reads below fail.
        FileFormat = Format.TWFF_TIFF

        ' Scanning always starts from the blocing dialog.
        BiTwain.SetKeepTwainScanDialogOpen(CheckKeepTwainDialogOpen.Checked)

        ' Get current coordinates of the scan area.
        hCapValues = BiTwain.GetScanArea
        ' On failure all four coordinates stay 0, and the dialogs start from those values. The
        ' area handle is released only after a successful read.
        If BiTwain.ErrorCode = 0 Then
            rLeft = BiTwain.GetScanAreaCoord(hCapValues, 0)
            rTop = BiTwain.GetScanAreaCoord(hCapValues, 1)
            rRight = BiTwain.GetScanAreaCoord(hCapValues, 2)
            rBottom = BiTwain.GetScanAreaCoord(hCapValues, 3)
            BiTwain.ReleaseData(hCapValues)
            LBLIST.Items.Add("Getting scanning area succeded")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        Else
            LBLIST.Items.Add("Getting scanning area failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If


        ' Get current value of ICAP_UNITS used for coordinates of the scan area.
        strRetVal = BiTwain.GetCapabilityOneValue(258, 2)
        If BiTwain.ErrorCode = 0 Then
            ' The unit arrives as text, and MeasUnits then selects the unit label passed to the
            ' dialogs.
            MeasUnits = System.Convert.ToInt32(strRetVal)
            LBLIST.Items.Add("Getting current value of ICAP_UNITS succeded")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        Else
            LBLIST.Items.Add("Getting current value of ICAP_UNITS failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If

        ' Get current value of ICAP_IMAGEFILEFORMAT used for setting of the output image file format.
        strRetVal = BiTwain.GetCapabilityOneValue(4364, 2)
        If BiTwain.ErrorCode = 0 Then
            FileFormat = System.Convert.ToInt16(strRetVal)
            LBLIST.Items.Add("Getting current value of ICAP_IMAGEFILEFORMAT succeded")
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        Else
            LBLIST.Items.Add("Getting current value of ICAP_IMAGEFILEFORMAT failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If

        ' The default name follows the current format: TIFF and multi-page TIFF give TEST.tif,
        ' BMP, JFIF and PNG get their own extensions, and anything else gives TEST.bmp. Software
        ' batch always uses TEST.tif, whatever the format.
        If bUseDefault Then
            Select Case FileFormat
                Case Format.TWFF_TIFF, Format.TWFF_TIFFMULTI
                    szFile = Application.StartupPath + "\TEST.tif"
                Case Format.TWFF_BMP
                    szFile = Application.StartupPath + "\TEST.bmp"
                Case Format.TWFF_JFIF
                    szFile = Application.StartupPath + "\TEST.jpg"
                Case Format.TWFF_PNG
                    szFile = Application.StartupPath + "\TEST.png"
                Case Else
                    szFile = Application.StartupPath + "\TEST.bmp"
            End Select

            If (RBSWBATCH.Checked) Then
                szFile = Application.StartupPath + "\TEST.tif"
            End If
        End If

        ' Unit values 0 to 5 get a label; any other value leaves szMeasurement empty.
        Select Case MeasUnits
            Case 0
                szMeasurement = "Inch"
            Case 1
                szMeasurement = "Centimeter"
            Case 2
                szMeasurement = "Picas"
            Case 3
                szMeasurement = "Point"
            Case 4
                szMeasurement = "Twip"
            Case 5
                szMeasurement = "Pixel"
        End Select
        ' Display and clipboard dialogs get no file name and a disabled Browse button. File and
        ' batch dialogs get szFile, an enabled Browse button and the current format. A scan starts
        ' only on OK, using the coordinates and interface choice read back from the dialog.
        If RBDISPLAY.Checked Then
            ' Scanning to the display

            FormSett = New FormScan
            FormSett.rLeft = rLeft
            FormSett.rRight = rRight
            FormSett.rTop = rTop
            FormSett.rBottom = rBottom
            FormSett.szFile = ""
            FormSett.BTNBROWSE.Enabled = False
            FormSett.szMeasurement = szMeasurement
            If FormSett.ShowDialog() = DialogResult.OK Then
                ScanToDisplay(FormSett.rLeft, FormSett.rTop, FormSett.rRight, FormSett.rBottom, FormSett.bUI)
            End If
        ElseIf RBFILE.Checked Then
            ' Scanning to the fele

            FormSett = New FormScan
            FormSett.rLeft = rLeft
            FormSett.rRight = rRight
            FormSett.rTop = rTop
            FormSett.rBottom = rBottom
            FormSett.szFile = szFile
            FormSett.BTNBROWSE.Enabled = True
            FormSett.szMeasurement = szMeasurement
            FormSett.m_ImageFormat = FileFormat
            If FormSett.ShowDialog() = DialogResult.OK Then
                ' The name chosen in the dialog replaces szFile, so it is the one saved at the
                ' end.
                szFile = FormSett.szFile
                ScanToFile(FormSett.szFile, FormSett.rLeft, FormSett.rTop, FormSett.rRight, FormSett.rBottom, FormSett.bUI)
            End If
        ElseIf RBCLIPBOARD.Checked Then
            ' Scanning to the clipboard

            FormSett = New FormScan
            FormSett.rLeft = rLeft
            FormSett.rRight = rRight
            FormSett.rTop = rTop
            FormSett.rBottom = rBottom
            FormSett.szFile = ""
            FormSett.BTNBROWSE.Enabled = False
            FormSett.szMeasurement = szMeasurement
            If FormSett.ShowDialog() = DialogResult.OK Then
                ScanToClp(FormSett.rLeft, FormSett.rTop, FormSett.rRight, FormSett.rBottom, FormSett.bUI)
            End If
        ElseIf RBSWBATCH.Checked Then
            ' Answering No leaves the sub before the INI write at the end, so the stored name
            ' stays unchanged.
            If (MessageBox.Show("You can use this option, if the scanner has automatic document feeder." + vbCrLf + _
            "Do you want to continue?", "TWAIN Sample", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No) Then Exit Sub
            BatchFormSett = New FormBatchScan()
            ' The current scan mode prefills the compression choice, and the user's final choice
            ' is passed to SoftwareBatchScanning.
            BatchFormSett.ImageComp = BiTwain.GetScanMode
            BatchFormSett.rLeft = rLeft
            BatchFormSett.rRight = rRight
            BatchFormSett.rTop = rTop
            BatchFormSett.rBottom = rBottom
            BatchFormSett.szFile = szFile
            BatchFormSett.BTNBROWSE.Enabled = True
            BatchFormSett.szMeasurement = szMeasurement
            BatchFormSett.m_ImageFormat = FileFormat
            BatchFormSett.m_bHWBatchScan = False
            ' Setting the appearance of Batch dialog
            If BatchFormSett.ShowDialog() = DialogResult.OK Then
                szFile = BatchFormSett.szFile
                SoftwareBatchScanning(BatchFormSett.szFile, BatchFormSett.rLeft, BatchFormSett.rTop, _
                BatchFormSett.rRight, BatchFormSett.rBottom, BatchFormSett.bUI, BatchFormSett.MultiPage, _
                BatchFormSett.NumOfPages, BatchFormSett.ImageComp)
            End If

        ElseIf RBHWBATCH.Checked Then
            If (MessageBox.Show("You can use this option, if the scanner has capability for batch scanning." + _
            vbCrLf + "Do you want to continue?", "TWAIN Sample", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No) Then Exit Sub
            BatchFormSett = New FormBatchScan
            BatchFormSett.ImageComp = BiTwain.GetScanMode
            BatchFormSett.rLeft = rLeft
            BatchFormSett.rRight = rRight
            BatchFormSett.rTop = rTop
            BatchFormSett.rBottom = rBottom
            BatchFormSett.szFile = szFile
            BatchFormSett.BTNBROWSE.Enabled = True
            BatchFormSett.szMeasurement = szMeasurement
            BatchFormSett.m_ImageFormat = FileFormat
            BatchFormSett.m_bHWBatchScan = True
            ' Hardware batch takes no compression choice, since HardwareBatchScanning has no
            ' compression parameter.
            BatchFormSett.CBCOMPRESSION.Enabled = False
            ' Multi-page output is offered only when the file format is TWFF_TIFFMULTI, the format
            ' that also gets a .tif default name.
            If FileFormat <> Format.TWFF_TIFFMULTI Then
                BatchFormSett.CHKSCANMULTIPAGE.Checked = False
                BatchFormSett.CHKSCANMULTIPAGE.Enabled = False
            End If
            If BatchFormSett.ShowDialog() = DialogResult.OK Then
                szFile = BatchFormSett.szFile
                HardwareBatchScanning(BatchFormSett.szFile, BatchFormSett.rLeft, BatchFormSett.rTop, BatchFormSett.rRight, BatchFormSett.rBottom, BatchFormSett.bUI, BatchFormSett.MultiPage, BatchFormSett.NumOfPages)
            End If
        End If

        ' Save Default filename for scanned image.
        strAppName = "Twain"
        ' Runs for every mode and also after a cancelled dialog. It stores the name from the
        ' dialog, the previously stored name or the computed default. WritePrivateProfileString
        ' creates the INI file if it does not exist.
        WritePrivateProfileString(strAppName, "File Name", szFile, strPath)


    End Sub

    ''' <summary>
    ''' Decides whether the source's own interface is shown and applies the dialog's scan area only
    ''' when it is not. It then sets the flags read by BiTwain_Done, clears FileAcquire and starts
    ''' the scan with Action 2.
    ''' </summary>
    Private Sub ScanToDisplay(ByVal rLeft As Single, ByVal rTop As Single, ByVal rRight As Single, ByVal rBottom As Single, ByVal bUI As Boolean)
        If bUI Then
            BiTwain.EnableUI = 1 ' Show user interface
        Else
            BiTwain.EnableUI = 0 ' Do not show user interface
        End If

        ' When the interface is shown, the coordinates from the dialog are not applied.
        If Not bUI Then
            ' Scanning from memory. User interface is not displayed.
            ' Set current scan area.
            BiTwain.SetScanArea(rLeft, rTop, rRight, rBottom)
            ' Success is judged by ErrorCode.
            If BiTwain.ErrorCode = 0 Then
                LBLIST.Items.Add("Setting scan area succeded")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            Else
                LBLIST.Items.Add("Setting scan area failed")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            End If
        End If

        LBLIST.Items.Add("Scanning to the display started")
        LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        ' The flags are set before scanning starts, so BiTwain_Done logs a display scan.
        m_bClipboard = False
        m_bDisplay = True

        ' Set default filename for image file.
        BiTwain.FileAcquire = ""

        'Start scanning to the display
        BiTwain.Action = 2

    End Sub

    ''' <summary>
    ''' Same sequence as ScanToDisplay, also ending with Action 2. Here FileAcquire carries the
    ''' target path, and SetAcquirePages requests one page with multi-page output off.
    ''' </summary>
    Private Sub ScanToFile(ByVal szFile As String, ByVal rLeft As Single, ByVal rTop As Single, ByVal rRight As Single, ByVal rBottom As Single, ByVal bUI As Boolean)
        If bUI Then
            BiTwain.EnableUI = 1 ' Show user interface
        Else
            BiTwain.EnableUI = 0 ' Do not show user interface
        End If

        If Not bUI Then
            ' Scanning from memory. User interface is not displayed.
            ' Set current scan area.
            BiTwain.SetScanArea(rLeft, rTop, rRight, rBottom)
            If BiTwain.ErrorCode = 0 Then
                LBLIST.Items.Add("Setting scan area succeded")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            Else
                LBLIST.Items.Add("Setting scan area failed")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            End If
        End If

        LBLIST.Items.Add("Scanning to file started")
        LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        ' Clearing both flags makes BiTwain_Done report a scan to file.
        m_bClipboard = False
        m_bDisplay = False

        ' Set default filename for image file.
        BiTwain.FileAcquire = szFile

        ' Set current number of multipage image file.
        BiTwain.SetAcquirePages(1, False)

        'Start scanning to the file
        BiTwain.Action = 2

    End Sub

    ''' <summary>
    ''' Same sequence again, except that the clipboard flag is set and the scan starts with Action 4
    ''' instead of 2.
    ''' </summary>
    Private Sub ScanToClp(ByVal rLeft As Single, ByVal rTop As Single, ByVal rRight As Single, ByVal rBottom As Single, ByVal bUI As Boolean)
        If bUI Then
            BiTwain.EnableUI = 1 ' Show user interface
        Else
            BiTwain.EnableUI = 0 ' Do not show user interface
        End If

        If Not bUI Then
            ' Scanning from memory. User interface is not displayed.
            ' Set current scan area.
            BiTwain.SetScanArea(rLeft, rTop, rRight, rBottom)
            If BiTwain.ErrorCode = 0 Then
                LBLIST.Items.Add("Setting scan area succeded")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            Else
                LBLIST.Items.Add("Setting scan area failed")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            End If
        End If

        LBLIST.Items.Add("Scanning to the clipboard started")
        LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        m_bClipboard = True
        m_bDisplay = False

        ' Set default filename for image file.
        BiTwain.FileAcquire = ""

        'Start scanning to the clipboard
        BiTwain.Action = 4

    End Sub

    ''' <summary>
    ''' Prepares the feeder and starts a software batch. It enables the feeder and CAP_AUTOFEED,
    ''' then sets compression, page count, file name and multi-page mode, and Action 5 starts the
    ''' scan. A failed read or write of either feeder setting logs the error and returns before any
    ''' scanning.
    ''' </summary>
    Private Sub SoftwareBatchScanning(ByVal szFile As String, ByVal rLeft As Single, ByVal rTop As Single, ByVal rRight As Single, ByVal rBottom As Single, ByVal bUI As Boolean, ByVal MultiPage As Boolean, ByVal NumOfPages As Integer, ByVal ImageComp As Integer)
        Dim rc As Integer, bFeederEnabled As Boolean, strResult As String

        ' If feeder is inactive, activate feeder and check error code.
        ' If feeder is active, do not call BiTwain.SetCapabilityOneNumValue() function and check error code for
        ' setting active state.
        bFeederEnabled = BiTwain.GetFeederEnabled
        ' The read is judged by ErrorCode rather than by the returned Boolean, because False is
        ' also a valid feeder state.
        If BiTwain.ErrorCode <> 0 Then
            LBLIST.Items.Add("Getting current value of CAP_FEEDERENABLED failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            Exit Sub
        End If
        If Not bFeederEnabled Then
            rc = BiTwain.SetFeederEnable(True)
            ' SetFeederEnable reports success with 0. On failure the log shows the text for the
            ' current ErrorCode.
            If rc <> 0 Then
                LBLIST.Items.Add("Setting current value of CAP_FEEDERENABLED failed. Error: " + _
                BiTwain.GetErrorString(BiTwain.ErrorCode))
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                Exit Sub
            End If
        End If

        ' Set CAP_AUTOFEED
        ' If auto feeding is active, do not call BiTwain.SetCapabilityOneNumValue() function and check error code
        ' for setting active state.
        strResult = BiTwain.GetCapabilityOneValue(4103, 2)
        If BiTwain.ErrorCode <> 0 Then
            LBLIST.Items.Add("Getting current value of CAP_AUTOFEED failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            Exit Sub
        End If
        ' CAP_AUTOFEED is read as a current value with code 2. It is written with operation 6 and
        ' value 1 only when it reads "0"; any other value is left as is.
        If System.Convert.ToInt32(strResult) = 0 Then
            rc = BiTwain.SetCapabilityOneNumValue(4103, 6, 1)
            If rc <> 0 Then
                LBLIST.Items.Add("Setting current value of CAP_AUTOFEED failed. Error: " + _
                BiTwain.GetErrorString(BiTwain.ErrorCode))
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                Exit Sub
            End If
        End If

        ' Submit and if a sheet feeder has been enabled and has been loaded with documents
        ' the TWEI_FEEDERLOADED extended image info has been supported
        If Not BiTwain.IsFeederLoaded Then
            ' An empty feeder is only logged, and scanning still starts. The ErrorCode text is
            ' appended directly to "Feeder is empty".
            LBLIST.Items.Add("Feeder is empty" + BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If

        ' Begin scanning
        If bUI Then
            ' Show user interface
            BiTwain.EnableUI = 1
        Else
            ' Do not show user interface
            BiTwain.EnableUI = 0
        End If

        If Not bUI Then
            ' Scanning from memory. User interface is not displayed.
            ' Set current scan area.
            BiTwain.SetScanArea(rLeft, rTop, rRight, rBottom)
            If BiTwain.ErrorCode = 0 Then
                LBLIST.Items.Add("Setting scan area succeded")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            Else
                LBLIST.Items.Add("Setting scan area failed")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            End If
        End If

        ' Begin scanning
        LBLIST.Items.Add("Software Batch scanning started")
        LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        ' Reset before Action 5 so that BiTwain_BatchPageDone numbers this batch's pages from 1.
        Me.m_iBatchPagesCount = 0
        m_bClipboard = False
        m_bDisplay = False

        ' Set current compression
        BiTwain.SetBatchScanImageCompression(ImageComp)

        ' Set current number of batch pages
        BiTwain.BatchScanImageCount = NumOfPages

        ' Set default filename for image file.
        BiTwain.FileAcquire = szFile

        ' Set current number of multipage image file.
        BiTwain.MultiPage = MultiPage

        'Start scanning to the file
        BiTwain.Action = 5
    End Sub

    ''' <summary>
    ''' Uses the same feeder preparation as SoftwareBatchScanning. Here the page count and
    ''' multi-page mode go through SetAcquirePages, no compression is set, and the scan starts with
    ''' Action 2.
    ''' </summary>
    Private Sub HardwareBatchScanning(ByVal szFile As String, ByVal rLeft As Single, ByVal rTop As Single, ByVal rRight As Single, ByVal rBottom As Single, ByVal bUI As Boolean, ByVal MultiPage As Boolean, ByVal NumOfPages As Short)
        Dim rc As Integer, bFeederEnabled As Boolean, strResult As String

        ' Check if feeder is active. 
        ' If feeder is inactive, activate feeder and check error code.
        ' If feeder is active, do not call BiTwain.SetCapabilityOneNumValue() function and check error code for
        ' setting active state.
        bFeederEnabled = BiTwain.GetFeederEnabled
        If BiTwain.ErrorCode <> 0 Then
            LBLIST.Items.Add("Getting current value of CAP_FEEDERENABLED failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            Exit Sub
        End If
        If Not bFeederEnabled Then
            rc = BiTwain.SetFeederEnable(True)
            If rc <> 0 Then
                LBLIST.Items.Add("Setting current value of CAP_FEEDERENABLED failed. Error: " + _
                BiTwain.GetErrorString(BiTwain.ErrorCode))
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                Exit Sub
            End If
        End If

        ' Set CAP_AUTOFEED
        ' If auto feeding is active, do not call BiTwain.SetCapabilityOneNumValue() function and check error code for
        ' setting active state.
        strResult = BiTwain.GetCapabilityOneValue(4103, 2)
        If BiTwain.ErrorCode <> 0 Then
            LBLIST.Items.Add("Getting current value of CAP_AUTOFEED failed. Error: " + _
            BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            Exit Sub
        End If
        If System.Convert.ToInt32(strResult) = 0 Then
            rc = BiTwain.SetCapabilityOneNumValue(4103, 6, 1)
            If rc <> 0 Then
                LBLIST.Items.Add("Setting current value of CAP_AUTOFEED failed. Error: " + _
                BiTwain.GetErrorString(BiTwain.ErrorCode))
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
                Exit Sub
            End If
        End If

        ' Submit and if a sheet feeder has been enabled and has been loaded with documents
        ' the TWEI_FEEDERLOADED extended image info has been supported
        If Not BiTwain.IsFeederLoaded Then
            ' As in the software batch, an empty feeder is only logged, and the scan below still
            ' starts.
            LBLIST.Items.Add("Feeder is empty" + BiTwain.GetErrorString(BiTwain.ErrorCode))
            LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        End If

        ' Begin scanning
        If bUI Then
            ' Show user interface
            BiTwain.EnableUI = 1
        Else
            ' Do not show user interface
            BiTwain.EnableUI = 0
        End If

        If Not bUI Then
            ' Scanning from memory. User interface is not displayed.
            ' Set current scan area.
            BiTwain.SetScanArea(rLeft, rTop, rRight, rBottom)
            If BiTwain.ErrorCode = 0 Then
                LBLIST.Items.Add("Setting scan area succeded")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            Else
                LBLIST.Items.Add("Setting scan area failed")
                LBLIST.SelectedIndex = LBLIST.Items.Count - 1
            End If
        End If

        ' Begin scanning
        LBLIST.Items.Add("Hardware Batch scanning started")
        LBLIST.SelectedIndex = LBLIST.Items.Count - 1
        ' Reset before Action 2 so that BiTwain_BatchPageDone numbers this batch's pages from 1.
        Me.m_iBatchPagesCount = 0
        m_bClipboard = False
        m_bDisplay = False

        ' Set default filename for image file.
        BiTwain.FileAcquire = szFile

        ' Set current number of multipage image file.
        BiTwain.SetAcquirePages(NumOfPages, MultiPage)

        'Start scanning to the file
        BiTwain.Action = 2

    End Sub

End Class
