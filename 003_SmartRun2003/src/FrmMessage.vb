' Shows a pop-up notice that grows upward from the bottom-right of the primary screen's working
' area, stays for a while, then shrinks and closes. Load reads display options from Settings.set
' and a count of open notices from MessageSet.set, which it raises by one; Closing lowers it
' again, so each new notice stacks above those already shown. UpDownTimer drives the rise, then
' starts ShowTimer, whose single tick reverses direction and restarts UpDownTimer. The close
' button swaps its image on mouse events.
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.InteropServices

Public Class FrmMessage
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    Public Declare Function PlaySound Lib "winmm.dll" Alias "PlaySoundA" (ByVal lpszName As String, _
        ByVal hModule As Integer, ByVal dwFlags As Integer) As Integer

    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' PlaySound flags: the name is a file path, and the call returns without waiting for the sound
    ''' to end.
    ''' </summary>
    Const SND_FILENAME = &H20000
    Const SND_ASYNC = &H1

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

#End Region
#Region "定义显示的属性"

    ''' <summary>
    ''' True while the form grows, False while it shrinks; UpDownTimer_Tick branches on it.
    ''' </summary>
    Dim up As Boolean
    ''' <summary>
    ''' Text read from MessageSet.set, used as the number of notices open before this one.
    ''' </summary>
    Dim FormCount As String
#End Region

    Private Sub CloseBtn_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CloseBtn.MouseMove
        Me.CloseBtn.Image = p2.Image
    End Sub

    Private Sub CloseBtn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseBtn.MouseLeave
        Me.CloseBtn.Image = p1.Image
    End Sub

    Private Sub CloseBtn_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CloseBtn.MouseDown
        Me.CloseBtn.Image = p3.Image
    End Sub

    Private Sub CloseBtn_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CloseBtn.MouseUp
        Me.CloseBtn.Image = p1.Image
    End Sub


    Private Sub FrmMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each buffer gets the value followed by a null character and leftover spaces, so the
        ' checks below trim the spaces and compare against the value plus Chr(0).
        Dim ifshow As String = New String(" ", 100)
        Dim ifwave As String = New String(" ", 100)
        Dim iftran As String = New String(" ", 100)
        Dim iftranstring As String = New String(" ", 100)
        Dim sysFile As String
        sysFile = Application.StartupPath & "\Settings\Settings.set"
        GetPrivateProfileString("SmartRun 2003", "ShowTask", "", ifshow, 100, sysFile & Chr(0))
        GetPrivateProfileString("SmartRun 2003", "PlayWave", "", ifwave, 100, sysFile & Chr(0))
        GetPrivateProfileString("SmartRun 2003", "TransparentInTask", "", iftran, 100, sysFile & Chr(0))
        GetPrivateProfileString("SmartRun 2003", "Opacity", "", iftranstring, 100, sysFile & Chr(0))
        ' For example, an Opacity of "80" gives 0.8.
        If iftran.Trim = "1" + Chr(0) Then
            Me.Opacity = Val(iftranstring) / 100
        End If
        ' The counter is read and written back plus one before any check, so if the file holds 2,
        ' this notice uses 2 and the file gets 3.
        FileOpen(1, Application.StartupPath & "\Settings\MessageSet.set", OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Input(1, FormCount)
        FileClose(1)
        FileOpen(1, Application.StartupPath & "\Settings\MessageSet.set", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
        Write(1, CDbl(FormCount) + 1)
        FileClose(1)
        If CDbl(FormCount) = -1 Or ifshow.Trim = "0" & Chr(0) Then Me.Close()
        Me.Left = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Right - Me.Width
        ' The top sits FormCount heights above the working-area bottom, so the notice stacks above
        ' earlier ones; the height is then zeroed and the form grows into place.
        Me.Top = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Bottom - (CDbl(FormCount) * Me.Height)
        Me.Height = 0
        up = True
        Try
            With ShowTimer
                ' Each earlier notice cuts one second from the display time; if that leaves the
                ' interval below 1, the assignment throws and the Catch closes the form.
                .Interval = CInt(.Interval - (CDbl(FormCount) * 1000))
                If ifwave.Trim = "1" + Chr(0) Then
                    Dim t As New System.Threading.Thread(AddressOf Me.PlayBallon)
                    t.Start()
                End If
            End With
        Catch
            Me.Close()
        End Try
    End Sub


    Private Sub PlayBallon()
        ' The path is relative, so it is resolved against the process's current directory.
        PlaySound("Media\ballon.wav", 0, SND_FILENAME + SND_ASYNC)
    End Sub

    Private Sub UpDownTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpDownTimer.Tick

        ' Top and Height change by the same 4 pixels, which keeps the bottom edge fixed; from 0
        ' the 31st tick reaches 124, which is clamped to 122.
        If up = True Then
            Me.Top -= 4
            Me.Height += 4
            If Me.Height >= 122 Then
                Me.Height = 122
                UpDownTimer.Enabled = False
                ShowTimer.Enabled = True
            End If
        Else
            ' From 122, thirty ticks reach 2, and then the form closes.
            Me.Top += 4
            Me.Height -= 4
            If Me.Height <= 2 Then
                UpDownTimer.Enabled = False
                Me.Close()
            End If
        End If
    End Sub


    Private Sub CloseBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

    Private Sub FrmMessage_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Writes the file's current value less one, never below 0, so that the counter stays the
            ' number of notices still shown.
            FileOpen(1, Application.StartupPath & "\Settings\MessageSet.set", OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
            Input(1, FormCount)
            FileClose(1)
            FileOpen(1, Application.StartupPath & "\Settings\MessageSet.set", OpenMode.Output, OpenAccess.Write, OpenShare.Shared)
            If CDbl(FormCount) > 0 Then
                Write(1, CDbl(FormCount) - 1)
            Else
                Write(1, 0)
            End If
            FileClose(1)
        Catch
            ' Only an opened file gets the 0 and is closed; FreeFile gives 1 while it is not open.
            If FreeFile() <> 1 Then Write(1, 0)
            FileClose(1)
        End Try

    End Sub


    Private Sub ShowTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowTimer.Tick
        up = False
        ShowTimer.Enabled = False
        UpDownTimer.Enabled = True
    End Sub
End Class
