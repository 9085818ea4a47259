' Keeps the main window in the system tray. Minimizing hides the form, and a balloon tip shows
' only on the first minimize. A left tray click or the show menu item restores the form and brings
' it to the front through the Win32 SetForegroundWindow call. A right tray click shows the tray
' icon's context menu, whose exit item closes the form, and closing hides the tray icon.
Imports System.Runtime.InteropServices

Public Class Frmmain
    
    
    ''' <summary>
    ''' Set to 1 in Load, then cleared to 0 once the first balloon tip has been shown.
    ''' </summary>
    Private FirstOpen As Integer '第一次打开
    <DllImport("user32.dll", CharSet:=CharSet.Ansi, _
     SetLastError:=True, ExactSpelling:=True)> _
     Shared Function SetForegroundWindow(ByVal hWnd As IntPtr) As Integer
    End Function

    Private Sub Frmmain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NotifyIcon1.Text = "PPTV直播"
        NotifyIcon1.BalloonTipTitle = "感谢使用"
        ' The balloon text is the form's caption as it stands at load time.
        NotifyIcon1.BalloonTipText = Me.Text
        FirstOpen = 1
    End Sub

    Private Sub FrmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        '窗口最小化时隐藏到托盘区
        If Me.WindowState = FormWindowState.Minimized Then
            Me.Hide()
            '第一次隐藏到托盘区时显示托盘气泡提示，提示一次后不再提示
            If FirstOpen = 1 Then
                NotifyIcon1.ShowBalloonTip(1500)
                FirstOpen = 0
            End If
        End If
    End Sub

    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick
        '单击左键窗口还原
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Me.Show()
            ' After Show, the form is set back to Normal so that a form hidden while minimized
            ' does not reappear still minimized.
            If Not Me.WindowState = FormWindowState.Normal Then
                Me.WindowState = FormWindowState.Normal
            End If
            SetForegroundWindow(Me.Handle)
            '单击右键弹出快捷菜单
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            NotifyIcon1.ContextMenuStrip.Show()
        End If
    End Sub

    Private Sub 显示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 显示ToolStripMenuItem.Click
        ' Same restore steps as a left click on the tray icon.
        Me.Show()
        If Not Me.WindowState = FormWindowState.Normal Then
            Me.WindowState = FormWindowState.Normal
        End If
        SetForegroundWindow(Me.Handle)
    End Sub

    ''' <summary>
    ''' Closing the main form ends the program, disposing its components.
    ''' </summary>
    Private Sub 退出ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 退出ToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub Frmmain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '程序结束前隐藏托盘图标
        NotifyIcon1.Visible = False
    End Sub
End Class
