Imports System.Reflection
Imports SmartRun_2003
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class SmartRunTests
    ''' <summary>
    ''' Both files sit under the startup folder, so the forms under test read the values these tests
    ''' write there.
    ''' </summary>
    Shared ReadOnly SettingsFile As String = Path.Combine(Application.StartupPath, "Settings/Settings.set")
    Shared ReadOnly CountFile As String = Path.Combine(Application.StartupPath, "Settings/MessageSet.set")

    ''' <summary>
    ''' Rewrites the whole settings file as the section header followed by the given key=value
    ''' lines, so no setting from an earlier test carries over.
    ''' </summary>
    Shared Sub Settings(ParamArray lines As String())
        File.WriteAllLines(SettingsFile, {"[SmartRun 2003]"}.Concat(lines))
    End Sub

    ' A notice as Sub Main makes it, with the notice counter at slot.
    Shared Function Notice(slot As Integer) As FrmMessage
        ' The counter is stored as the number followed by a comma, the same form that Count strips
        ' when reading it back.
        File.WriteAllText(CountFile, slot & ",")
        Dim f As New FrmMessage
        f.TextShow.Text = "提示"
        Return f
    End Function

    ' Runs the form's message loop, as Sub Main does, until it closes; watch runs on every tick.
    Shared Sub RunUntilClosed(f As Form, watch As Action)
        ' The timer ticks on the same UI thread as the form, so watch can sample it without
        ' cross-thread access; Using disposes the timer once the form closes and Application.Run
        ' returns.
        Using t As New Timer With {.Interval = 20}
            AddHandler t.Tick, Sub() watch()
            t.Start()
            Application.Run(f)
        End Using
    End Sub

    ' Raises a control's event as the user's mouse would.
    Shared Sub Raise(c As Control, method As String, e As EventArgs)
        ' Uses reflection to call Control's protected On... method, which raises the event and
        ' runs every handler the form attached, as real input would.
        GetType(Control).GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {e})
    End Sub

    Shared Function Count() As Integer
        ' Trims whitespace and the trailing comma, so "1," reads as 1.
        Return CInt(File.ReadAllText(CountFile).Trim().TrimEnd(","c))
    End Function

    <Fact>
    Sub SubMainRunsTheNoticeWithTextAndTheAboutWindowWithout()
        ' ShowTask=0 makes the notice close at once, so the first process has to exit within the
        ' 30-second limit.
        Settings("ShowTask=0")
        File.WriteAllText(CountFile, "0")
        Dim exe = """" & Path.Combine(Application.StartupPath, "SmartRun 2003.exe") & """"
        Using notice = Process.Start(New ProcessStartInfo("mono", exe & " 提示") With {.UseShellExecute = False})
            Assert.True(notice.WaitForExit(30000))
        End Using
        Using about = Process.Start(New ProcessStartInfo("mono", exe) With {.UseShellExecute = False})
            ' Without an argument the about window stays open; a process still running after 3
            ' seconds passes, and Kill then ends it.
            Assert.False(about.WaitForExit(3000))
            about.Kill()
        End Using
    End Sub

    <Fact>
    Sub AboutShowsTheRegisteredOwnerAndButton1Closes()
        Dim about As New AboutFrm
        about.Show()
        Assert.Equal({"张三", "示例单位"}, {about.pername.Text, about.percom.Text})
        about.Button1.PerformClick()
        Assert.True(about.IsDisposed)
    End Sub

    <Fact>
    Sub NoticeSlidesUpAtTheBottomRightStaysSlidesDownAndCloses()
        Settings("ShowTask=1")
        Dim f = Notice(0)
        Dim area = Screen.PrimaryScreen.WorkingArea
        ' Each set keeps the distinct values seen across ticks, so a single entry means the value
        ' never changed.
        Dim highest = 0, rights As New HashSet(Of Integer), bottoms As New HashSet(Of Integer), counts As New HashSet(Of Integer)
        Dim started = Now
        RunUntilClosed(f, Sub()
                              highest = Math.Max(highest, f.Height)
                              rights.Add(f.Right)
                              bottoms.Add(f.Bottom)
                              counts.Add(Count())
                          End Sub)
        Assert.Equal("提示", f.TextShow.Text)
        ' 122 is the notice's full height, which is also the step by which a second notice stacks.
        Assert.Equal(122, highest)
        Assert.Equal({area.Right}, rights)
        ' The bottom edge stays put while the window grows and shrinks (Mono keeps a zero height at 2).
        Assert.All(bottoms, Sub(b) Assert.InRange(b, area.Bottom - 2, area.Bottom + 2))
        ' More than 5 seconds shows that the notice waited out its 5000 ms stay before sliding
        ' down.
        Assert.True(Now - started > TimeSpan.FromSeconds(5))
        ' Starting from slot 0, the open notice holds the counter at 1 on every tick, and closing
        ' it brings the counter back to 0.
        Assert.Equal({1}, counts)
        Assert.Equal(0, Count())
    End Sub

    <Fact>
    Sub SecondNoticeStacks122HigherWithAStay1000msShorter()
        Settings("ShowTask=1")
        Dim first = Notice(0)
        first.Show()
        Dim second As New FrmMessage
        second.Show()
        ' The second notice takes the next slot, so it sits 122 higher and its stay is 1000 ms
        ' shorter.
        Assert.Equal(first.Bottom - 122, second.Bottom)
        Assert.Equal({5000, 4000}, {first.ShowTimer.Interval, second.ShowTimer.Interval})
        Assert.Equal(2, Count())
        second.Close()
        first.Close()
        Assert.Equal(0, Count())
    End Sub

    <Fact>
    Sub SettingsCloseTheNoticeAtOnceOrPlayTheBalloonSound()
        Settings("ShowTask=0")
        Dim f = Notice(0)
        Dim started = Now
        RunUntilClosed(f, Sub()
                          End Sub)
        ' With ShowTask=0 the form disposes itself in well under 2 seconds instead of sliding.
        Assert.True(f.IsDisposed AndAlso Now - started < TimeSpan.FromSeconds(2))
        Settings("ShowTask=1", "PlayWave=1")
        f = Notice(0)
        f.Show()
        ' PlayBallon's thread calls PlaySound, which loads the winmm stand-in.
        Dim loaded = False
        For i = 1 To 50
            ' Reads this process's memory mappings, which exist only on Linux; the library appears
            ' there once the sound has been played.
            loaded = File.ReadAllText("/proc/self/maps").Contains("libwinmm.so")
            If loaded Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.True(loaded)
        f.Close()
    End Sub

    <Fact>
    Sub CloseButtonImageFollowsTheMouseAndAClickCloses()
        Settings("ShowTask=1")
        Dim f = Notice(0)
        f.Show()
        ' Both events use point (1,1) inside the button; the move has no button and zero clicks,
        ' and the press is one left click.
        Dim move As New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0), press As New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)
        Raise(f.CloseBtn, "OnMouseMove", move)
        ' Hovering shows p2, pressing shows p3, and releasing or leaving restores p1.
        Assert.Same(f.p2.Image, f.CloseBtn.Image)
        Raise(f.CloseBtn, "OnMouseDown", press)
        Assert.Same(f.p3.Image, f.CloseBtn.Image)
        Raise(f.CloseBtn, "OnMouseUp", press)
        Assert.Same(f.p1.Image, f.CloseBtn.Image)
        Raise(f.CloseBtn, "OnMouseMove", move)
        Raise(f.CloseBtn, "OnMouseLeave", EventArgs.Empty)
        Assert.Same(f.p1.Image, f.CloseBtn.Image)
        ' OnClick alone closes and disposes the form.
        Raise(f.CloseBtn, "OnClick", EventArgs.Empty)
        Assert.True(f.IsDisposed)
    End Sub

    ' Opacity was read into a 100-space buffer, and CInt("80" + Chr(0) + spaces) threw in Load.
    <Fact>
    Sub TransparentNoticeOpensAtTheSavedOpacity()
        Settings("ShowTask=1", "TransparentInTask=1", "Opacity=80")
        Dim f = Notice(0)
        f.Show()
        ' The saved value of 80 becomes an opacity of 0.8, compared to two decimal places.
        Assert.Equal(0.8, f.Opacity, 2)
        f.Close()
    End Sub
End Class
