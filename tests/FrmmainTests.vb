' Needs an X display with a window manager and a system tray (see README.md).
Public Class FrmmainTests

    ' The child process of the 退出 test: runs the form, then chooses 退出 once it is shown.
    Public Shared Sub Main()
        ' Clicking 退出 from the Shown handler makes the form end the run by itself, so the parent
        ' test sees exit code 0 only if that menu item ends the program.
        Dim form As New Frmmain()
        AddHandler form.Shown, Sub() form.退出ToolStripMenuItem.PerformClick()
        Application.Run(form)
    End Sub

    ''' <summary>
    ''' Pumps the message loop and polls about every 20 ms for up to 10 seconds. It returns a fresh
    ''' check of the condition, so a condition that first holds at the timeout still counts as met.
    ''' </summary>
    Private Shared Function PumpUntil(ByVal condition As Func(Of Boolean)) As Boolean
        Dim watch As Stopwatch = Stopwatch.StartNew()
        Do Until condition() OrElse watch.ElapsedMilliseconds > 10000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return condition()
    End Function

    ''' <summary>
    ''' Redirecting output needs UseShellExecute off. UTF-8 decoding keeps window titles that
    ''' contain Chinese text intact when they are read back from wmctrl.
    ''' </summary>
    Private Shared Function Run(ByVal file As String, ByVal arguments As String) As Process
        Dim info As New ProcessStartInfo(file, arguments)
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.StandardOutputEncoding = Text.Encoding.UTF8
        Return Process.Start(info)
    End Function

    Private Shared Function Output(ByVal file As String, ByVal arguments As String) As String
        ' ReadToEnd blocks until the tool closes its output, so callers get the whole result.
        Return Run(file, arguments).StandardOutput.ReadToEnd()
    End Function

    ' Starts a built program under Mono; LD_LIBRARY_PATH passes on to it.
    Private Shared Function Start(ByVal type As Type) As Process
        Return Run("mono", """" & New Uri(type.Assembly.CodeBase).LocalPath & """")
    End Function

    ' Waits for the process to end; one that hangs is killed and fails the test.
    Private Shared Sub AssertEndsWithExitCode0(ByVal program As Process)
        If Not program.WaitForExit(20000) Then program.Kill()
        Assert.True(program.HasExited AndAlso program.ExitCode = 0, "the program did not end with exit code 0")
    End Sub

    ' Under Mono a form's Handle is a child of the X window that the window manager manages.
    Private Shared Function TopWindow(ByVal form As Frmmain) As String
        ' Takes the id after "Parent window id:" in xwininfo's output. If that line is absent, the
        ' match fails and an empty string is returned.
        Return Regex.Match(Output("xwininfo", "-children -id " & form.Handle.ToString()), "Parent window id: (\S+)").Groups(1).Value
    End Function

    Private Shared Function IsViewable(ByVal form As Frmmain) As Boolean
        ' xwininfo reports the map state of the top window; only a mapped window shows
        ' "IsViewable".
        Return Output("xwininfo", "-id " & TopWindow(form)).Contains("IsViewable")
    End Function

    ' Minimizes the window through the window manager, as its minimize button does.
    Private Shared Sub Minimize(ByVal form As Frmmain)
        Run("xdotool", "windowminimize " & TopWindow(form)).WaitForExit()
        Assert.True(PumpUntil(Function() Not form.Visible AndAlso Not IsViewable(form)))
    End Sub

    Private Shared Sub ClickTrayIcon(ByVal form As Frmmain, ByVal button As MouseButtons)
        ' Raises the tray icon's MouseClick through its non-public OnMouseClick method, as a
        ' single click with the given button would.
        GetType(NotifyIcon).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.NotifyIcon1, New Object() {New MouseEventArgs(button, 1, 0, 0, 0)})
    End Sub

    Private Shared Function NewWindowTitledPPTV(ByVal before As String) As String
        ' Returns the id, the first field of a wmctrl line, of the first window titled PPTV直播 that
        ' was not in the earlier listing. Returns Nothing if there is none.
        Return Output("wmctrl", "-l").Split(ChrW(10)).Where(Function(line) line.EndsWith(" PPTV直播") AndAlso Not before.Contains(line)).Select(Function(line) line.Split(" "c)(0)).FirstOrDefault()
    End Function

    <Fact>
    Public Sub StartShowsTheWindowAndClosingItEndsTheProgram()
        ' Snapshot of the windows already open, so that an older PPTV直播 window is not taken for
        ' the new one.
        Dim before As String = Output("wmctrl", "-l")
        Using program As Process = Start(GetType(Frmmain))
            Assert.True(PumpUntil(Function() NewWindowTitledPPTV(before) IsNot Nothing))
            ' Closes the window by its id, as its close button does.
            Run("wmctrl", "-i -c " & NewWindowTitledPPTV(before)).WaitForExit()
            AssertEndsWithExitCode0(program)
        End Using
    End Sub

    <Fact>
    Public Sub MinimizeHidesToTheTrayWithOneBalloonTip()
        Dim balloons As Integer
        Using form As New Frmmain()
            AddHandler form.NotifyIcon1.BalloonTipShown, Sub() balloons += 1
            form.Show()
            Assert.Equal("PPTV直播", form.NotifyIcon1.Text)
            Minimize(form)
            Assert.Equal("感谢使用", form.NotifyIcon1.BalloonTipTitle)
            Assert.Equal(form.Text, form.NotifyIcon1.BalloonTipText)
            ClickTrayIcon(form, MouseButtons.Left)
            Assert.True(PumpUntil(Function() IsViewable(form)))
            Minimize(form)
            ' Waits up to 10 seconds for a second balloon and ignores the result. After two
            ' minimizes, exactly one balloon must have been shown.
            PumpUntil(Function() balloons > 1)
            Assert.Equal(1, balloons)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub RightClickOnTheTrayIconOpensItsMenu()
        Using form As New Frmmain()
            form.Show()
            ClickTrayIcon(form, MouseButtons.Right)
            Assert.True(PumpUntil(Function() form.ContextMenuStrip1.Visible))
            ' The empty text is the separator between the two items.
            Assert.Equal({"显示", "", "退出"}, form.ContextMenuStrip1.Items.Cast(Of ToolStripItem).Select(Function(item) item.Text))
            ' The menu is closed before the form so that no popup stays open after the test.
            form.ContextMenuStrip1.Close()
            form.Close()
        End Using
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub LeftClickOr显示RestoresTheWindow(ByVal leftClick As Boolean)
        Using form As New Frmmain()
            form.Show()
            Minimize(form)
            If leftClick Then
                ClickTrayIcon(form, MouseButtons.Left)
            Else
                form.显示ToolStripMenuItem.PerformClick()
            End If
            ' A restore counts only when the window is mapped again and its state is back to
            ' Normal.
            Assert.True(PumpUntil(Function() IsViewable(form) AndAlso form.WindowState = FormWindowState.Normal))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub 退出EndsTheProgram()
        ' Runs this test assembly itself under Mono as the child process.
        Using child As Process = Start(GetType(FrmmainTests))
            AssertEndsWithExitCode0(child)
        End Using
    End Sub
End Class
