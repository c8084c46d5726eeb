' Lists the .txt files found in each immediate subfolder of the application directory, using a
' BackgroundWorker, and shows status text on PrintForm1. The worker thread appends each file to
' CurrentFile and reports progress. The ProgressChanged handler then adds grid rows in that order,
' with Fileindex as its cursor.
Imports System.IO
Public Class PrintLogfrm
    Dim folderlist() As DirectoryInfo
    Dim file As FileInfo

    Dim Fileindex As Integer = 0
    Dim CurrentFile As New List(Of FileInfo)

    Private Sub PrintLogfrm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub PrintLogfrm_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        PrintForm1.Label2.Content = "Fetching log list..."
        FindLogs.RunWorkerAsync()
    End Sub

    Private Sub FindLogs_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles FindLogs.DoWork
        Dim LogDir As New DirectoryInfo(My.Application.Info.DirectoryPath)
        folderlist = LogDir.GetDirectories
        For Each folder In folderlist
            ' Each file is added before its report, so ProgressChanged finds it at Fileindex. The
            ' value 1 is never read.
            For Each file In folder.GetFiles("*.txt")
                CurrentFile.Add(file)
                FindLogs.ReportProgress(1)
            Next
        Next
    End Sub

    Private Sub FindLogs_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles FindLogs.ProgressChanged
        ' PrintForm reads column 0 (name) and column 2 (folder) to build the print path.
        LogFileGrid.Rows.Add(CurrentFile(Fileindex).Name, CurrentFile(Fileindex).CreationTime.Date, CurrentFile(Fileindex).DirectoryName)
        Fileindex += 1
    End Sub

    Private Sub FindLogs_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles FindLogs.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            PrintForm1.MessageLabel.Content = e.Error.Message
        Else
            PrintForm1.MessageLabel.Content = "Found :" & LogFileGrid.Rows.Count.ToString & " Log Files to print."
        End If
        PrintForm1.Label2.Content = "Pending..."
        CurrentFile.Clear()
        Fileindex = 0
    End Sub


End Class
