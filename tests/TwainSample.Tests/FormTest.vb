Imports System.Drawing.Imaging
Imports System.Threading

<Assembly: Apartment(ApartmentState.STA)>

''' <summary>
''' Runs Form1 as a user does: a shown window, clicks on its buttons, and the modal dialogs it
''' opens answered in turn by a timer. The scanner's pages are three page images, 2 by 3 inches at
''' 96 dpi, in the folder that TWAIN_PAGES names.
''' </summary>
Public MustInherit Class FormTest
    Protected m_Form As Form1
    Protected m_szFolder As String
    Private m_Answers As New Queue(Of Action(Of Form))
    Private m_Answered As New List(Of Form)
    Private WithEvents m_Timer As New System.Windows.Forms.Timer

    <SetUp()> Public Sub StartProgram()
        m_szFolder = Path.Combine(Path.GetTempPath(), "twain-test-" + Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(m_szFolder, "pages"))
        Dim colours As Color() = {Color.Red, Color.Lime, Color.Blue}
        For Each page As Color In colours
            Using bmp As New Bitmap(192, 288)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    g.FillRectangle(New SolidBrush(page), 96, 0, 96, 96)
                End Using
                bmp.Save(Path.Combine(m_szFolder, "pages", Array.IndexOf(colours, page).ToString() + ".png"), ImageFormat.Png)
            End Using
        Next
        Environment.SetEnvironmentVariable("TWAIN_PAGES", Path.Combine(m_szFolder, "pages"))
        File.Delete(Path.Combine(Application.StartupPath, "Twain VB.NET.ini"))
        m_Form = New Form1()
        m_Form.Show()
        Application.DoEvents()
    End Sub

    <TearDown()> Public Sub EndProgram()
        m_Timer.Stop()
        m_Answers.Clear()
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            f.Close()
        Next
        Directory.Delete(m_szFolder, True)
    End Sub

    ''' <summary>Each modal dialog that opens from now on gets the next answer.</summary>
    Protected Sub Answer(ByVal ParamArray answers As Action(Of Form)())
        For Each a As Action(Of Form) In answers
            m_Answers.Enqueue(a)
        Next
        m_Timer.Interval = 50
        m_Timer.Start()
    End Sub

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal And f.Visible And Not m_Answered.Contains(f) And m_Answers.Count > 0 Then
                m_Answered.Add(f)
                f.BeginInvoke(m_Answers.Dequeue(), f)
                Exit For
            End If
        Next
        If m_Answers.Count = 0 Then m_Timer.Stop()
    End Sub

    ''' <summary>Clicks the button of a message box or dialog that shows the text.</summary>
    Protected Shared Sub Press(ByVal f As Form, ByVal szText As String)
        Dim buttons = f.Controls.OfType(Of Button)().Where(Function(b) b.Text.Replace("&", "") = szText)
        If buttons.Any() Then buttons.First().PerformClick() Else f.Close()
    End Sub

    Protected Function Log() As String()
        Return m_Form.LBLIST.Items.Cast(Of String)().ToArray()
    End Function

    Protected Function Values() As String()
        Return m_Form.LBVALUES.Items.Cast(Of String)().ToArray()
    End Function

    Protected Sub SelectCapability(ByVal szName As String)
        m_Form.LBCAPS.SelectedItem = szName
        Application.DoEvents()
    End Sub

    ''' <summary>Sets a capability through EDTSET and BTNSET, as a user does.</summary>
    Protected Sub SetCapability(ByVal szName As String, ByVal szValue As String)
        SelectCapability(szName)
        m_Form.EDTSET.Text = szValue
        m_Form.BTNSET.PerformClick()
    End Sub

    Protected Sub SelectSource(ByVal iSource As Integer)
        Answer(Sub(f)
                   CType(f.Controls.Find("LBSOURCES", False)(0), ListBox).SelectedIndex = iSource
                   Press(f, "OK")
               End Sub)
        m_Form.BTNSELECTSOURCE.PerformClick()
    End Sub

    ''' <summary>Answers FormScan with the file (when given) and the area, scanner UI unchecked.</summary>
    Protected Function ScanDialog(ByVal szFile As String, ByVal szLeft As String, ByVal szTop As String, ByVal szRight As String, ByVal szBottom As String) As Action(Of Form)
        Return Sub(f)
                   Dim dlg As FormScan = CType(f, FormScan)
                   dlg.CHKUI.Checked = False
                   If szFile IsNot Nothing Then dlg.EDTFILE.Text = szFile
                   dlg.EDTLEFT.Text = szLeft
                   dlg.EDTTOP.Text = szTop
                   dlg.EDTRIGHT.Text = szRight
                   dlg.EDTBOTTOM.Text = szBottom
                   dlg.BTNOK.PerformClick()
               End Sub
    End Function
End Class
