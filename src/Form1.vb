''' <summary>
''' Main window that relays its menu commands to the embedded UserControl12 (start and stop
''' monitoring, print or save the log), and saves the log on close when the SaveLogOnExit setting is
''' on.
''' </summary>
Public Class Form1
    Private Sub Form1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including one started from the Exit menu item.
        If My.Settings.SaveLogOnExit Then
            UserControl12.SaveLog()
        End If
    End Sub

    Private Sub RestoreGUIToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestoreGUIToolStripMenuItem.Click
        ' Visibility and the taskbar button are set separately, so both are restored.
        Me.Show()
        Me.ShowInTaskbar = True
    End Sub

    Private Sub ExitNetCheckToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitNetCheckToolStripMenuItem.Click
        ' Close raises FormClosing, so the save-on-exit check above also applies here.
        Me.Close()
    End Sub

    Private Sub StartMonitorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StartMonitorToolStripMenuItem.Click
        UserControl12.start_monitor()
    End Sub

    Private Sub StopMonitorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StopMonitorToolStripMenuItem.Click
        UserControl12.stop_monitor()
    End Sub

    Private Sub PrintCurrentLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PrintCurrentLogToolStripMenuItem.Click
        UserControl12.PrintCurrentLog()
    End Sub

    Private Sub SaveCurrentLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveCurrentLogToolStripMenuItem.Click
        UserControl12.SaveLog()
    End Sub
End Class
