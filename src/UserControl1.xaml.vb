' Monitors a home router from a WPF control. A Windows Forms timer fires at the configured
' interval and, depending on the saved router model, either downloads and parses one status page
' synchronously or starts a chain of three hidden WebBrowser loads, where each DocumentCompleted
' handler parses one page and navigates the next. Each page is saved as HTML into the temp folder,
' and values are cut out of fixed line positions and character offsets, then shown in labels and
' gauges. Each check also appends a row to a grid owned by Form1, and IsConected tracks the link
' state so that a run of failed checks counts as one disconnect. That grid feeds the saved and
' printed text logs; the remaining handlers back up and restore the application's subfolders,
' switch the visible panel, persist settings and run ping and DNS checks on background workers.
Imports System.Threading
Imports System.Windows.Forms.Application
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports System.Net.Sockets
Imports System.Windows.Forms
Imports System.Net.NetworkInformation
Imports HtmlAgilityPack
Imports System.Reflection.Assembly
Imports System.ComponentModel
Imports System.CodeDom.Compiler
Imports ActiproSoftware.Windows


Public Class UserControl1

    ''' <summary>
    ''' Shared by backup and restore; the dialog keeps its SelectedPath between calls, so the second
    ''' dialog opens at the folder chosen the first time.
    ''' </summary>
    Dim BackUpFolder As New FolderBrowserDialog()
    Dim choice As DialogResult
    Dim targetfolder As DirectoryInfo
    Dim folderlist() As DirectoryInfo
    Dim initialfolder As DirectoryInfo
    Dim DirectorySave As String
    ''' <summary>
    ''' Ping tool workers: ValidateIP or Resolvedns runs first and, on success, starts getpings.
    ''' Results pass through the isvalidated, isresolved and Pingvalue fields, which the
    ''' RunWorkerCompleted handlers read after the work has finished.
    ''' </summary>
    Dim WithEvents ValidateIP As New BackgroundWorker()
    Dim WithEvents getpings As New BackgroundWorker()
    Dim WithEvents Resolvedns As New BackgroundWorker()
    Dim Pingvalue As String
    Dim isresolved As Boolean
    ''' <summary>
    ''' Latest parsed values. Both parse paths overwrite it in place, so after a model switch it can
    ''' still hold values from the other model until they are replaced.
    ''' </summary>
    Dim RouterInfo As Router
    Dim flexposition As Integer
    ''' <summary>
    ''' Raised only on a change into the down state, so it counts separate outages, not failed
    ''' ticks.
    ''' </summary>
    Dim totaldisconnect As Integer
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, which is why the check methods can set
    ''' WPF labels and gauges directly without dispatching.
    ''' </summary>
    Dim WithEvents checkinterval As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' 0 after a reset, 1 after a connected check, 2 after a down check. The alert and the
    ''' disconnect count fire only when a check finds the link down while this is not already 2. For
    ''' example, the sequence connected, down, down, connected, down leaves totaldisconnect at 2.
    ''' </summary>
    Dim IsConected As Integer
    ''' <summary>
    ''' Day.month.year, then ".Time " and hour.minute, set at load and on restart; SaveLog puts it
    ''' into the log file name, so it must contain only characters that are valid in a path.
    ''' </summary>
    Dim StartTime As String
    ''' <summary>
    ''' One client reused by every single-page check; its credentials are replaced on each call from
    ''' the current user and password boxes.
    ''' </summary>
    Dim RouterPage As New WebClient
    ''' <summary>
    ''' Each member is the array returned by String.Split on one extracted line, so element 0 holds
    ''' the value. A member stays Nothing until its page has been parsed once, which is what the
    ''' IsNot Nothing checks in SaveLog and PrintCurrentLog rely on.
    ''' </summary>
    Private Structure Router
        Dim NATStatus() As String
        Dim RouterFirmware() As String
        Dim MacAdress() As String
        Dim RouterIP() As String
        Dim RouterConnected() As String
        Dim adsltype() As String
        Dim annextype() As String
        Dim linestate() As String
        Dim connectiontype() As String
        Dim ConnectionTime() As String
        Dim SnrDown() As String
        Dim SnrUp() As String
        Dim AtDown() As String
        Dim AtUp() As String
        Dim SpeedD() As String
        Dim SpeedU() As String
        Dim RealIP() As String
        Dim PowerDown() As String
        Dim PowerUp() As String
        Dim SerialNumber() As String
    End Structure
    Dim weburi As Uri
    Dim PageHtml As String
    ''' <summary>
    ''' One parser instance is reused for every page. Each LoadHtml replaces its content, so a page
    ''' is saved to disk before the next page is loaded.
    ''' </summary>
    Dim webdocu2 As New HtmlAgilityPack.HtmlDocument
    Dim texttemp As String
    ''' <summary>
    ''' Hidden browsers for the three-page check, one per page, so each DocumentCompleted handler
    ''' knows which page finished without inspecting the address.
    ''' </summary>
    WithEvents webbrowser1 As New System.Windows.Forms.WebBrowser
    WithEvents webbrowser2 As New System.Windows.Forms.WebBrowser
    WithEvents webbrowser3 As New System.Windows.Forms.WebBrowser
    ''' <summary>
    ''' Result of the reachability test in the first browser handler. The second and third handlers
    ''' read it, so a failed test also stops the rest of that chain.
    ''' </summary>
    Dim internetstatus As Boolean
    Dim Tempstring As String
    Dim DSLTYPE() As String
    Dim NATStatus As String
    Dim RouterConnected As String
    Dim Selectedrows() As Integer
    Dim LogFile As String
    Dim isvalidated As Boolean
    Dim currentip As String
    Dim commandpind As Integer
    Dim commandcmd As Integer
    ''' <summary>
    ''' The router pages and the arp output are saved here, in the user's temp folder, which an
    ''' ordinary user may write.
    ''' </summary>
    Dim InfoFolder As String = Path.GetTempPath()

    ''' <summary>
    ''' Copies each first-level subfolder of the chosen folder into the application folder,
    ''' overwriting files that have the same name. Only files directly inside those subfolders are
    ''' copied; deeper folders and files at the chosen folder's root are left out. A cancelled
    ''' dialog or an empty path does nothing.
    ''' </summary>
    Private Sub RestoreLogs()
        choice = BackUpFolder.ShowDialog()
        If choice = Windows.Forms.DialogResult.OK Then
            If Not BackUpFolder.SelectedPath = "" Then

                Optionsprogressbar.Visibility = Windows.Visibility.Visible
                Optionsprogressbar.Value = 0
                targetfolder = New DirectoryInfo(My.Application.Info.DirectoryPath)
                Dim initialfolder As New DirectoryInfo(BackUpFolder.SelectedPath)
                folderlist = initialfolder.GetDirectories
                ' The bar counts folders, not files. With no subfolders it stays at 0 of 0, and
                ' the status label is not changed.
                Optionsprogressbar.Maximum = folderlist.Length

                For Each fold As DirectoryInfo In folderlist
                    ' CreateSubdirectory returns the existing folder when it is already there, so
                    ' restoring twice works, and CopyTo's overwrite flag then replaces the files.
                    targetfolder.CreateSubdirectory(fold.Name)
                    Optionsprogressbar.Value = Optionsprogressbar.Value + 1
                    Statuslabel.Text = Optionsprogressbar.Value.ToString + " directories restored !"
                    For Each targetfile As FileInfo In fold.GetFiles
                        ' An I/O error here is not caught in this method and ends the copy at that
                        ' file.
                        targetfile.CopyTo(targetfolder.FullName + "\" + fold.Name + "\" + targetfile.Name, True)
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of RestoreLogs with source and target swapped: the application folder's first-level
    ''' subfolders, and the files directly inside them, are copied into the chosen folder,
    ''' overwriting older copies.
    ''' </summary>
    Private Sub BackupLogs()
        choice = BackUpFolder.ShowDialog()
        If choice = Windows.Forms.DialogResult.OK Then
            If Not BackUpFolder.SelectedPath = "" Then
                Optionsprogressbar.Visibility = Windows.Visibility.Visible
                Optionsprogressbar.Value = 0
                targetfolder = New DirectoryInfo(BackUpFolder.SelectedPath)
                Dim initialfolder As New DirectoryInfo(My.Application.Info.DirectoryPath)
                folderlist = initialfolder.GetDirectories
                Optionsprogressbar.Maximum = folderlist.Length

                For Each fold As DirectoryInfo In folderlist
                    targetfolder.CreateSubdirectory(fold.Name)
                    Optionsprogressbar.Value = Optionsprogressbar.Value + 1
                    Statuslabel.Text = Optionsprogressbar.Value.ToString + " directories backed up!"
                    For Each targetfile As FileInfo In fold.GetFiles
                        targetfile.CopyTo(targetfolder.FullName + "\" + fold.Name + "\" + targetfile.Name, True)
                    Next
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles Checked, so the backup runs when the button turns checked, not when it turns
    ''' unchecked.
    ''' </summary>
    Private Sub Button2_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button2.Checked
        BackupLogs()
    End Sub

    Private Sub Button3_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button3.Checked
        RestoreLogs()
    End Sub


    Private Sub Button4_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button4.Checked

        SaveLog()
    End Sub

    ''' <summary>
    ''' Writes a text log into a per-month folder under the application folder, named "Reports "
    ''' plus month.year. The file name joins StartTime with the current day, month, year, hour and
    ''' minute, so two saves in the same minute use one name and the second overwrites the first.
    ''' Header lines appear only for values parsed at least once and for a nonzero disconnect count;
    ''' one line per grid row follows. Any error is shown in a message box.
    ''' </summary>
    Friend Sub SaveLog()

        Try
            DirectorySave = My.Application.Info.DirectoryPath + "/Reports " + My.Computer.Clock.LocalTime.Month.ToString + "." + My.Computer.Clock.LocalTime.Year.ToString
            Directory.CreateDirectory(DirectorySave)
            Dim sw As StreamWriter
            sw = New StreamWriter(DirectorySave + "/Log From " + StartTime + " To " + My.Computer.Clock.LocalTime.Day.ToString + "." _
                                  + My.Computer.Clock.LocalTime.Month.ToString + "." _
                                  + My.Computer.Clock.LocalTime.Year.ToString + ".Time " + My.Computer.Clock.LocalTime.Hour.ToString + ". " _
                                  + My.Computer.Clock.LocalTime.Minute.ToString + ".txt")
            sw.WriteLine("NetCheck Log File -----Time Started :" + StartTime.ToString)
            If RouterInfo.adsltype IsNot Nothing Then
                sw.WriteLine("ADSL Type" + RouterInfo.adsltype(0))
            End If
            If RouterInfo.SpeedD IsNot Nothing Then
                sw.WriteLine("Download Speed" + RouterInfo.SpeedD(0))
            End If
            If RouterInfo.SpeedU IsNot Nothing Then
                sw.WriteLine("Upload Speed" + RouterInfo.SpeedU(0))
            End If
            If Not totaldisconnect = 0 Then
                sw.WriteLine("Disconnects" + totaldisconnect.ToString)
            End If
            sw.WriteLine("Router" + My.Settings.RouterModel.ToString)

            ' Reads the same grid that UserControl1_Loaded placed in WinFormHost1, so the log
            ' matches the rows on screen.
            For Each row As DataGridViewRow In Form1.DataGridView1.Rows
                sw.WriteLine("DATE :" + row.Cells(0).Value + "-----TIME :" + row.Cells(1).Value + "-----SNR DOWN :" + row.Cells(2).Value + "-----SNR UP :" + row.Cells(3).Value + "-----CONNECTION STATUS :" + row.Cells(4).Value)
            Next
            sw.Flush()
            sw.Close()
        Catch ex As Exception
            MsgBox("The log could not be saved." + vbCrLf + ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub


    ''' <summary>
    ''' Reads one status page with WebClient and parses the saved copy by fixed line numbers. The
    ''' download blocks the UI thread. On an error the timer stops and no log row is written
    ''' for this tick, so the user must start the monitor again.
    ''' </summary>
    Private Sub CheckBaudtek()

        ' Credentials are rebuilt from the current controls on every call, so edits in the user
        ' and password boxes take effect at the next tick, even before they are saved.
        RouterPage.UseDefaultCredentials = False
        Dim Cred As New NetworkCredential(Userbox.Text, Codebox.Password)
        RouterPage.Credentials = Cred
        Try
            weburi = New Uri("http://192.168.1.1/status/status_deviceinfo.htm")
            PageHtml = RouterPage.DownloadString(weburi)
            ' The page goes through HtmlAgilityPack and is saved to disk, and every value below is
            ' read from that saved copy at a fixed line position. A page laid out differently
            ' shifts every field.
            webdocu2.LoadHtml(PageHtml)
            webdocu2.Save(InfoFolder + "RouterInfo.htm")


            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 28)
            ' Each value line holds the value followed by closing markup; splitting on "<" leaves
            ' the value in element 0. For example, "Connected</td>" gives "Connected" and "</td>".
            RouterInfo.RouterFirmware = texttemp.Split("<")
            FirmwareLbl.Content = RouterInfo.RouterFirmware(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 31)
            RouterInfo.MacAdress = texttemp.Split("<")
            MacLbl.Content = RouterInfo.MacAdress(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 36)
            RouterInfo.RouterIP = texttemp.Split("<")
            RouteripLbl.Content = RouterInfo.RouterIP(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 60)
            RouterInfo.RouterConnected = texttemp.Split("<")
            ' Any text at this position other than exactly "Connected", including an empty line,
            ' shows the link as down.
            If Not RouterInfo.RouterConnected(0) = "Connected" Then
                StatusLbl.Content = "Disconnected"
                Imagenotconnected.Visibility = Windows.Visibility.Visible
                ImageConnected.Visibility = Windows.Visibility.Hidden
            Else
                StatusLbl.Content = "Connected"
                Imagenotconnected.Visibility = Windows.Visibility.Hidden
                ImageConnected.Visibility = Windows.Visibility.Visible
            End If

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 96)
            RouterInfo.adsltype = texttemp.Split("<")
            adslkindlbl.Content = RouterInfo.adsltype(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 99)
            RouterInfo.annextype = texttemp.Split("<")
            AnnexLbl.Content = RouterInfo.annextype(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 63)
            RouterInfo.connectiontype = texttemp.Split("<")
            ConnectiontypeLbl.Content = RouterInfo.connectiontype(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 83)
            RouterInfo.ConnectionTime = texttemp.Split("<")
            UptimeLbl.Content = RouterInfo.ConnectionTime(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 106)
            RouterInfo.SnrDown = texttemp.Split("<")
            DSNR.Value = RouterInfo.SnrDown(0)
            Dsnrlbl.Content = "SNR :" + RouterInfo.SnrDown(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 107)
            RouterInfo.SnrUp = texttemp.Split("<")
            USNRgraph.Value = RouterInfo.SnrUp(0)
            usnrlbl.Content = "SNR :" + RouterInfo.SnrUp(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 110)
            RouterInfo.AtDown = texttemp.Split("<")
            DAttenuation.Content = "Attenuation :" + RouterInfo.AtDown(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 111)
            RouterInfo.AtUp = texttemp.Split("<")
            UAttenuation.Content = "Attenuation :" + RouterInfo.AtUp(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 114)
            RouterInfo.SpeedD = texttemp.Split("<")
            DSpeed.Value = RouterInfo.SpeedD(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 115)
            RouterInfo.SpeedU = texttemp.Split("<")
            USpeed.Value = RouterInfo.SpeedU(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 67)
            RouterInfo.RealIP = texttemp.Split("<")
            ExternalipLbl.Content = RouterInfo.RealIP(0)

            texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 42)
            RouterInfo.NATStatus = texttemp.Split("<")
            NatLbl.Content = RouterInfo.NATStatus(0)


        Catch ex As Exception
            ' Stopping the timer ends monitoring until the user starts it again. The labels keep
            ' whatever was parsed before the error, and no log row is added for this tick.
            checkinterval.Stop()
            Exit Sub
        End Try

        Try

            ' Logging runs in its own Try, so a failure here does not stop the timer the way an
            ' error above does.
            If RouterInfo.RouterConnected(0) = "Connected" Then
                ' While connected, every tick adds a row, so the log holds one SNR sample per
                ' interval.
                Form1.DataGridView1.Rows.Add({My.Computer.Clock.LocalTime.Day.ToString + "/" + My.Computer.Clock.LocalTime.Month.ToString + "/" + My.Computer.Clock.LocalTime.Year.ToString, My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + ":" + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString, RouterInfo.SnrDown(0), RouterInfo.SnrUp(0), "Connection active"})
                IsConected = 1
            Else
                ' Only the first down check after a connected or reset state alerts, counts and
                ' logs. Later down checks add nothing until a connected check sets IsConected back
                ' to 1.
                If Not IsConected = 2 Then
                    Form1.Alert.ShowBalloonTip(4000)
                    totaldisconnect += 1
                    disconectslbl.Content = "Connection lost : " + totaldisconnect.ToString + " times"
                    Form1.DataGridView1.Rows.Add({My.Computer.Clock.LocalTime.Day.ToString + "/" + My.Computer.Clock.LocalTime.Month.ToString + "/" + My.Computer.Clock.LocalTime.Year.ToString, My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + ":" + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString, "-", "-", "Connection Down"})
                    IsConected = 2
                    ' Processes pending window messages, such as the repaint for the new row and
                    ' label, before the handler returns.
                    My.Application.DoEvents()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Only starts the first navigation. Parsing happens later in webbrowser1_DocumentCompleted, so
    ''' this method returns before any value is updated. The user name and password go into the
    ''' user-info part of the address; EscapeDataString encodes characters such as ':' or '@' so
    ''' they cannot end that part early.
    ''' </summary>
    Private Sub THOMPSONTG585V8()

        flexposition += 1
        weburi = New Uri("http://" + Uri.EscapeDataString(Userbox.Text) + ":" + Uri.EscapeDataString(Codebox.Password) + "@192.168.1.1/cgi/b/dsl/dt/?be=0&l0=1&l1=0")
        webbrowser1.Navigate(weburi)
    End Sub

    ''' <summary>
    ''' Sends a request to a fixed public site and returns True when any response comes back. A
    ''' WebException, including a timeout, a name-resolution failure or an error status, gives
    ''' False. Exceptions of other types are not caught and reach the caller.
    ''' </summary>
    Friend Shared Function checkinternet() As Boolean
        Try
            Dim myRequest As System.Net.WebRequest
            Dim myResponse As System.Net.WebResponse
            Dim rqsturi As New System.Uri("http://www.google.com/")
            myRequest = System.Net.WebRequest.Create(rqsturi)
            myResponse = myRequest.GetResponse()
            myResponse.Close()
            checkinternet = True
        Catch ex As System.Net.WebException
            checkinternet = False
        End Try
    End Function


    ''' <summary>
    ''' Step one of a three-page chain for this router model. Each page's DocumentCompleted parses
    ''' that page and navigates the next browser, so webbrowser2 and webbrowser3 load only after
    ''' this page has parsed without an error. Every handler checks checkinterval.Enabled, so
    ''' pausing the monitor ends the chain at the next page.
    ''' </summary>
    Private Sub webbrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webbrowser1.DocumentCompleted

        ' A navigation can finish after the monitor was paused; this check makes such a late page
        ' do nothing.
        If checkinterval.Enabled Then

            ' The test runs synchronously on the UI thread, so the interface waits for its request
            ' to finish.
            internetstatus = checkinternet()

            If internetstatus Then


                Try

                    webdocu2.LoadHtml(webbrowser1.DocumentText)
                    webdocu2.Save(InfoFolder + "RouterInfo.htm")


                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 67)
                    ' The value starts at a fixed character offset past the markup, and Split("<")
                    ' then trims the closing markup. If a line is shorter than the offset,
                    ' Substring throws, and the Catch stops the timer.
                    Tempstring = texttemp.Substring(50)
                    RouterInfo.adsltype = Tempstring.Split("<")
                    ' Only the first space-separated word of the line type is shown, while the
                    ' whole text stays in RouterInfo.adsltype for the logs.
                    DSLTYPE = RouterInfo.adsltype(0).Split(" ")
                    adslkindlbl.Content = DSLTYPE(0)

                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 65)
                    Tempstring = texttemp.Substring(48)
                    RouterInfo.ConnectionTime = Tempstring.Split("<")
                    UptimeLbl.Content = RouterInfo.ConnectionTime(0)

                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 79)
                    Tempstring = texttemp.Substring(73)
                    RouterInfo.SnrDown = Tempstring.Split("<")

                    DSNR.Value = RouterInfo.SnrDown(0)
                    Dsnrlbl.Content = "SNR :" + RouterInfo.SnrDown(0)

                    ' Both values share this line. The text read from offset 66 runs up to '/',
                    ' and the text read from offset 73 runs from that later point up to '<'. So
                    ' the later offset holds the part after the slash, and each Split keeps only
                    ' its own value.
                    Tempstring = texttemp.Substring(66)
                    RouterInfo.SnrUp = Tempstring.Split("/")

                    USNRgraph.Value = RouterInfo.SnrUp(0)
                    usnrlbl.Content = "SNR :" + RouterInfo.SnrUp(0)

                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 77)
                    Tempstring = texttemp.Substring(80)
                    RouterInfo.AtDown = Tempstring.Split("<")
                    DAttenuation.Content = "Attenuation :" + RouterInfo.AtDown(0)

                    ' Same pairing as the SNR line: the later offset ends at '<', and the earlier
                    ' one ends at '/'.
                    Tempstring = texttemp.Substring(73)
                    RouterInfo.AtUp = Tempstring.Split("/")

                    UAttenuation.Content = "Attenuation :" + RouterInfo.AtUp(0)

                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 71)
                    Tempstring = texttemp.Substring(79)
                    RouterInfo.SpeedD = Tempstring.Split("<")
                    DSpeed.Value = RouterInfo.SpeedD(0)

                    Tempstring = texttemp.Substring(73)
                    RouterInfo.SpeedU = Tempstring.Split("/")
                    USpeed.Value = RouterInfo.SpeedU(0)

                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo.htm", 75)
                    Tempstring = texttemp.Substring(77)
                    RouterInfo.PowerDown = Tempstring.Split("<")
                    Label10.Content = "Output Power(dB) :" + RouterInfo.PowerDown(0)

                    Tempstring = texttemp.Substring(70)
                    RouterInfo.PowerUp = Tempstring.Split("/")
                    Label11.Content = "Output Power(dB) :" + RouterInfo.PowerUp(0)

                    ' The next page is requested only after this one parsed without error, which
                    ' keeps the three pages in order within one tick.
                    weburi = New Uri("http://" + Uri.EscapeDataString(Userbox.Text) + ":" + Uri.EscapeDataString(Codebox.Password) + "@192.168.1.1/cgi/b/is/_pppoe_/dt/?be=0&l0=1&l1=2&name=Internet")
                    webbrowser2.Navigate(weburi)

                Catch ex As Exception
                    checkinterval.Stop()
                    Exit Sub
                End Try

                ' Reached only when the Try completed, because the Catch leaves the method. Here
                ' the connected state comes from the internet test, not from a field on the router
                ' page.
                StatusLbl.Content = "Connected"
                Form1.DataGridView1.Rows.Add({My.Computer.Clock.LocalTime.Day.ToString + "/" + My.Computer.Clock.LocalTime.Month.ToString + "/" + My.Computer.Clock.LocalTime.Year.ToString, My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + ":" + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString, RouterInfo.SnrDown(0), RouterInfo.SnrUp(0), "Connection active"})
                Imagenotconnected.Visibility = Windows.Visibility.Hidden
                ImageConnected.Visibility = Windows.Visibility.Visible
                IsConected = 1
            End If


            ' Handles a failed internet test the same way as a down link on the single-page path.
            ' The SNR columns keep the last parsed values, or "-" when none has been parsed yet.
            If Not internetstatus Then
                StatusLbl.Content = "Disconnected"
                If Not IsConected = 2 Then
                    totaldisconnect += 1
                    disconectslbl.Content = "Connection lost : " + totaldisconnect.ToString + " times"
                    Form1.DataGridView1.Rows.Add({My.Computer.Clock.LocalTime.Day.ToString + "/" + My.Computer.Clock.LocalTime.Month.ToString + "/" + My.Computer.Clock.LocalTime.Year.ToString, My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + ":" + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString, If(RouterInfo.SnrDown Is Nothing, "-", RouterInfo.SnrDown(0)), If(RouterInfo.SnrUp Is Nothing, "-", RouterInfo.SnrUp(0)), "Connection Down"})
                    Imagenotconnected.Visibility = Windows.Visibility.Visible
                    ImageConnected.Visibility = Windows.Visibility.Hidden
                    Form1.Alert.ShowBalloonTip(4000)
                    IsConected = 2
                    My.Application.DoEvents()

                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Second page of the chain. The NAT status and router address are fixed texts, not parsed, and
    ''' the router MAC comes from the local ARP table.
    ''' </summary>
    Private Sub webbrowser2_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webbrowser2.DocumentCompleted

        If internetstatus Then
            If checkinterval.Enabled Then
                Try
                    webdocu2.LoadHtml(webbrowser2.DocumentText)
                    webdocu2.Save(InfoFolder + "RouterInfo2.htm")
                    NATStatus = "Not available"
                    NatLbl.Content = NATStatus
                    RouteripLbl.Content = "192.168.1.1"
                    ' Shell with Wait set to True blocks until the command finishes, so
                    ' macinfo.txt is complete before it is read. The redirect replaces the file
                    ' each time, and the quotes keep a temp path with spaces intact.
                    Shell("cmd.exe /C arp -a>""" + InfoFolder + "macinfo.txt""", AppWinStyle.MinimizedNoFocus, True)
                    ' The third line of the arp output is taken as the router's entry; the text
                    ' from offset 24 up to the first space is shown.
                    texttemp = ReadLineFormFile(InfoFolder + "macinfo.txt", 3)
                    Tempstring = texttemp.Substring(24)
                    RouterInfo.MacAdress = Tempstring.Split(" ")
                    MacLbl.Content = RouterInfo.MacAdress(0)

                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo2.htm", 83)
                    Tempstring = texttemp.Substring(46)
                    RouterInfo.connectiontype = Tempstring.Split("<")
                    ConnectiontypeLbl.Content = RouterInfo.connectiontype(0)

                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo2.htm", 107)
                    Tempstring = texttemp.Substring(52)
                    RouterInfo.RealIP = Tempstring.Split("<")
                    ExternalipLbl.Content = RouterInfo.RealIP(0)

                    weburi = New Uri("http://" + Uri.EscapeDataString(Userbox.Text) + ":" + Uri.EscapeDataString(Codebox.Password) + "@192.168.1.1/cgi/b/ST/?be=0&l0=0&l1=-1")
                    ' The third page is requested only after this page parsed without error.
                    webbrowser3.Navigate(weburi)
                Catch ex As Exception
                    ' No Exit Sub is needed here, because nothing follows the Try.
                    checkinterval.Stop()
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Last page of the chain: it reads the firmware and the serial number and starts no further
    ''' navigation, so the chain ends here until the next tick.
    ''' </summary>
    Private Sub webbrowser3_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles webbrowser3.DocumentCompleted

        If internetstatus Then
            If checkinterval.Enabled Then
                Try
                    webdocu2.LoadHtml(webbrowser3.DocumentText)
                    webdocu2.Save(InfoFolder + "RouterInfo3.htm")

                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo3.htm", 69)
                    Tempstring = texttemp.Substring(58)
                    RouterInfo.RouterFirmware = Tempstring.Split("<")
                    FirmwareLbl.Content = RouterInfo.RouterFirmware(0)

                    texttemp = ReadLineFormFile(InfoFolder + "RouterInfo3.htm", 67)
                    Tempstring = texttemp.Substring(55)
                    RouterInfo.SerialNumber = Tempstring.Split("<")
                    Label7.Content = RouterInfo.SerialNumber(0)
                Catch ex As Exception
                    checkinterval.Stop()
                End Try
            End If
        End If
    End Sub


    ''' <summary>
    ''' Chooses the check by the saved model name, so a model picked in the combo box takes effect
    ''' only after Button10 saves it. An unknown name stops the timer after a message.
    ''' </summary>
    Private Sub checkinterval_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles checkinterval.Tick

        Select Case My.Settings.RouterModel
            Case "Baudtec PSTN/TW263r4-A2"
                CheckBaudtek()

            Case "Thompson TG585 V8"
                THOMPSONTG585V8()

            Case Else
                MsgBox("Please choose a Router Model.", MsgBoxStyle.Critical)
                checkinterval.Stop()

        End Select
    End Sub

    ''' <summary>
    ''' Copies the saved settings into the option controls; nothing is written back here.
    ''' </summary>
    Private Sub GetSettings()
        CheckBox1.IsChecked = My.Settings.StartWithOs
        CheckBox2.IsChecked = My.Settings.StartMinimized
        RouterCombo.Text = My.Settings.RouterModel
        textbox1.Text = My.Settings.IntervalCheck
        Userbox.Text = My.Settings.Username
        Codebox.Password = My.Settings.Password
        CheckBox3.IsChecked = My.Settings.SaveLogOnExit


    End Sub

    ''' <summary>
    ''' Returns the settings to their defaults, refreshes the controls, then brings the startup
    ''' entry in line with the default StartWithOs. The two If blocks test opposite conditions, so
    ''' exactly one of them runs.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button9.Click
        My.Settings.Reset()
        GetSettings()
        If My.Settings.StartWithOs Then
            SaveFileToStartup(My.Application.Info.ProductName, My.Application.Info.DirectoryPath + "\NetCheckBeta.exe")
        End If
        If Not My.Settings.StartWithOs Then
            RemoveFileFromStartup(My.Application.Info.ProductName)
        End If


    End Sub

    Private Sub Button10_Click(ByVal sender As Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button10.Click
        ' OrElse keeps CInt from running on non-numeric text. CInt rounds, so "0.4" becomes 0 and
        ' is refused, while "1.5" becomes 2 and is accepted.
        If Not IsNumeric(textbox1.Text) OrElse CInt(textbox1.Text) < 1 Then
            MsgBox("Please enter the check interval in seconds.", MsgBoxStyle.Critical)
            Exit Sub
        End If
        My.Settings.RouterModel = RouterCombo.Text
        My.Settings.Password = Codebox.Password
        My.Settings.Username = Userbox.Text
        My.Settings.StartMinimized = CheckBox2.IsChecked
        My.Settings.IntervalCheck = CInt(textbox1.Text)
        ' Multiplies the text itself rather than the rounded value. For example, "30" gives 30000
        ' ms, while "1.5" gives 1500 ms even though 2 is saved.
        checkinterval.Interval = textbox1.Text * 1000
        My.Settings.SaveLogOnExit = CheckBox3.IsChecked
        My.Settings.StartWithOs = CheckBox1.IsChecked
        My.Settings.Save()

        If My.Settings.StartWithOs Then
            SaveFileToStartup(My.Application.Info.ProductName, My.Application.Info.DirectoryPath + "\NetCheckBeta.exe")
        End If
        If Not My.Settings.StartWithOs Then
            RemoveFileFromStartup(My.Application.Info.ProductName)
        End If
        GetSettings()
    End Sub

    ''' <summary>
    ''' Places Form1's grid inside WinFormHost1. A Windows Forms control has one parent, so the grid
    ''' now shows here, while Form1 still holds the reference used by every Rows.Add. Counters and
    ''' StartTime are reset, and the grid is cleared.
    ''' </summary>
    Private Sub UserControl1_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        WinFormHost1.Child = Form1.DataGridView1
        ValidateIP.WorkerReportsProgress = True
        webbrowser1.Visible = False
        webbrowser2.Visible = False
        webbrowser3.Visible = False
        GetSettings()
        StartTime = My.Computer.Clock.LocalTime.Day.ToString + "." + My.Computer.Clock.LocalTime.Month.ToString + "." + My.Computer.Clock.LocalTime.Year.ToString + ".Time " + My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + "." + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString
        IsConected = 0
        flexposition = 0
        ' The setting is in seconds and the timer takes milliseconds; for example, 60 becomes
        ' 60000.
        checkinterval.Interval = My.Settings.IntervalCheck * 1000
        totaldisconnect = 0
        Form1.DataGridView1.Rows.Clear()
        ' With StartMinimized set, the first check runs at once and the timer starts. Otherwise
        ' monitoring waits for Button5 or Button7.
        If My.Settings.StartMinimized Then
            Form1.Hide()
            Form1.ShowInTaskbar = False
            Form1.DataGridView1.Rows.Add({My.Computer.Clock.LocalTime.Day.ToString + "/" + My.Computer.Clock.LocalTime.Month.ToString + "/" + My.Computer.Clock.LocalTime.Year.ToString, My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + ":" + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString, "Start Monitor", "", ""})

            Select Case My.Settings.RouterModel
                Case "Baudtec PSTN/TW263r4-A2"
                    CheckBaudtek()
                Case "Thompson TG585 V8"
                    THOMPSONTG585V8()
                Case Else
                    MsgBox("Please choose a Router Model.", MsgBoxStyle.Critical)
                    checkinterval.Stop()
            End Select

            checkinterval.Start()
        End If

    End Sub
    ''' <summary>
    ''' Each of the five panel buttons shows exactly one of GridInfo, GridTools, GridOptions,
    ''' GridLog and gridAbout, hides the other four and collapses the menu.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button1.Click

        GridLog.Visibility = Windows.Visibility.Hidden
        GridTools.Visibility = Windows.Visibility.Hidden
        GridOptions.Visibility = Windows.Visibility.Hidden
        GridInfo.Visibility = Windows.Visibility.Visible
        gridAbout.Visibility = Windows.Visibility.Hidden
        MenuExpander.IsExpanded = False

    End Sub


    Private Sub Button1_Copy1_Click(ByVal sender As System.Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button1_Copy1.Click
        GridLog.Visibility = Windows.Visibility.Hidden
        GridTools.Visibility = Windows.Visibility.Visible
        GridOptions.Visibility = Windows.Visibility.Hidden
        GridInfo.Visibility = Windows.Visibility.Hidden
        gridAbout.Visibility = Windows.Visibility.Hidden
        MenuExpander.IsExpanded = False
    End Sub

    Private Sub Button1_Copy2_Click(ByVal sender As System.Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button1_Copy2.Click
        GridLog.Visibility = Windows.Visibility.Hidden
        GridTools.Visibility = Windows.Visibility.Hidden
        GridOptions.Visibility = Windows.Visibility.Visible
        GridInfo.Visibility = Windows.Visibility.Hidden
        gridAbout.Visibility = Windows.Visibility.Hidden
        MenuExpander.IsExpanded = False
    End Sub

    Private Sub Button1_Copy_Click(ByVal sender As System.Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button1_Copy.Click

        GridLog.Visibility = Windows.Visibility.Visible
        GridTools.Visibility = Windows.Visibility.Hidden
        GridOptions.Visibility = Windows.Visibility.Hidden
        GridInfo.Visibility = Windows.Visibility.Hidden
        gridAbout.Visibility = Windows.Visibility.Hidden
        MenuExpander.IsExpanded = False

    End Sub
    ''' <summary>
    ''' Logs a "Start Monitor" row and runs one check immediately, so values appear without waiting
    ''' a full interval, then starts the timer. Unlike Button7, it keeps StartTime, IsConected and
    ''' totaldisconnect.
    ''' </summary>
    Public Sub start_monitor()
        Form1.DataGridView1.Rows.Add({My.Computer.Clock.LocalTime.Day.ToString + "/" + My.Computer.Clock.LocalTime.Month.ToString + "/" + My.Computer.Clock.LocalTime.Year.ToString, My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + ":" + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString, "Start Monitor", "", ""})

        Select Case My.Settings.RouterModel
            Case "Baudtec PSTN/TW263r4-A2"
                CheckBaudtek()
            Case "Thompson TG585 V8"
                THOMPSONTG585V8()
            Case Else
                MsgBox("Please choose a Router Model.", MsgBoxStyle.Critical)
                checkinterval.Stop()
        End Select

        checkinterval.Start()
    End Sub
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button5.Click
        start_monitor()
    End Sub
    ''' <summary>
    ''' Besides ending the ticks, stopping the timer makes any browser page still loading do
    ''' nothing, since each handler checks checkinterval.Enabled.
    ''' </summary>
    Public Sub stop_monitor()

        checkinterval.Stop()
        Form1.DataGridView1.Rows.Add({My.Computer.Clock.LocalTime.Day.ToString + "/" + My.Computer.Clock.LocalTime.Month.ToString + "/" + My.Computer.Clock.LocalTime.Year.ToString, My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + ":" + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString, "Pause Monitor", "", ""})

    End Sub
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button6.Click
        stop_monitor()
    End Sub

    ''' <summary>
    ''' Restarts monitoring. It resets StartTime, the state and the disconnect count, and reloads
    ''' the interval from the saved setting rather than from the text box. The grid is not cleared,
    ''' so rows from the previous run remain and appear in the next saved log.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button7.Click


        StartTime = My.Computer.Clock.LocalTime.Day.ToString + "." + My.Computer.Clock.LocalTime.Month.ToString + "." + My.Computer.Clock.LocalTime.Year.ToString + ".Time " + My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + "." + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString
        IsConected = 0
        flexposition = 0
        checkinterval.Interval = My.Settings.IntervalCheck * 1000
        totaldisconnect = 0
        checkinterval.Stop()
        Form1.DataGridView1.Rows.Add({My.Computer.Clock.LocalTime.Day.ToString + "/" + My.Computer.Clock.LocalTime.Month.ToString + "/" + My.Computer.Clock.LocalTime.Year.ToString, My.Computer.Clock.LocalTime.TimeOfDay.Hours.ToString + ":" + My.Computer.Clock.LocalTime.TimeOfDay.Minutes.ToString, "Start Monitor", "", ""})

        Select Case My.Settings.RouterModel
            Case "Baudtec PSTN/TW263r4-A2"
                CheckBaudtek()
            Case "Thompson TG585 V8"
                THOMPSONTG585V8()
            Case Else
                MsgBox("Please choose a Router Model.", MsgBoxStyle.Critical)
                checkinterval.Stop()
        End Select

        checkinterval.Start()
    End Sub
    Private Sub Button8_Click(ByVal sender As Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button8.Click
        ' Opens Explorer rooted at the application folder, the folder that the backups copy from
        ' and that the reports folders are created in.
        Shell("Explorer.exe /e,/root,""" + My.Application.Info.DirectoryPath + """", AppWinStyle.NormalFocus)

    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button4.Click
        SaveLog()
    End Sub
    Private Sub Button12_Click(ByVal sender As Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button12.Click
        ' Opened modally, so this handler waits until that form closes.
        PrintLogfrm.ShowDialog()
    End Sub
    ''' <summary>
    ''' Writes the same content as SaveLog into a temporary file, except that the router line comes
    ''' last. It prints that file, waits for printing and deletes the file. The path, including its
    ''' trailing space, is the same string for writing, printing and deleting, so all three refer to
    ''' one file.
    ''' </summary>
    Public Sub PrintCurrentLog()

        Try
            DirectorySave = My.Application.Info.DirectoryPath + "/Temp "
            Directory.CreateDirectory(DirectorySave)
            Dim sw As StreamWriter
            sw = New StreamWriter(DirectorySave + "/templog.txt ")
            sw.WriteLine("NetCheck Log File -----Time Started :" + StartTime.ToString)
            If RouterInfo.adsltype IsNot Nothing Then
                sw.WriteLine("ADSL Type" + RouterInfo.adsltype(0))
            End If
            If RouterInfo.SpeedD IsNot Nothing Then
                sw.WriteLine("Download Speed" + RouterInfo.SpeedD(0))
            End If
            If RouterInfo.SpeedU IsNot Nothing Then
                sw.WriteLine("Upload Speed" + RouterInfo.SpeedU(0))
            End If
            If Not totaldisconnect = 0 Then
                sw.WriteLine("Disconnects" + totaldisconnect.ToString)
            End If
            For Each row As DataGridViewRow In Form1.DataGridView1.Rows
                sw.WriteLine("DATE :" + row.Cells(0).Value + "-----TIME :" + row.Cells(1).Value + "-----SNR DOWN :" + row.Cells(2).Value + "-----SNR UP :" + row.Cells(3).Value + "-----CONNECTION STATUS :" + row.Cells(4).Value)
            Next
            sw.WriteLine("Router" + My.Settings.RouterModel.ToString)

            sw.Flush()
            sw.Close()

        Catch ex As Exception
            ' On a write error it returns without a message and without printing.
            Exit Sub
        End Try


        PrintTextFile(DirectorySave + "/templog.txt ", 7, "Segoe UI")

        ' Loops while PrintIsOnProgress stays True, pumping messages so the print work and the
        ' interface keep running. The file is deleted only after the flag clears, keeping it in
        ' place for the whole print job.
        While PrintIsOnProgress
            My.Application.DoEvents()
        End While
        File.Delete(DirectorySave + "/templog.txt ")

    End Sub
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button13.Click

        PrintCurrentLog()

    End Sub


    Private Sub Button1_Copy3_Click(ByVal sender As System.Object, ByVal e As ActiproSoftware.Windows.Controls.Ribbon.Controls.ExecuteRoutedEventArgs) Handles Button1_Copy3.Click
        GridLog.Visibility = Windows.Visibility.Hidden
        GridTools.Visibility = Windows.Visibility.Hidden
        GridOptions.Visibility = Windows.Visibility.Hidden
        GridInfo.Visibility = Windows.Visibility.Hidden
        gridAbout.Visibility = Windows.Visibility.Visible
        MenuExpander.IsExpanded = False


    End Sub
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button11.Click
        Try
            ' Opens a license page in a separate browser process; the handler does not wait for
            ' it.
            Process.Start("IExplore.exe", " http://htmlagilitypack.codeplex.com/license")
        Catch ex As System.Net.WebException

        End Try


    End Sub
    Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button14.Click

        Try
            Process.Start("IExplore.exe", "http://dashboarding.codeplex.com/license")
        Catch ex As System.Net.WebException

        End Try

    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button15.Click
        Try
            ' Opens the donation page in a separate browser process; the handler does not wait for
            ' it.
            Process.Start("IExplore.exe", "https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
        Catch ex As System.Net.WebException

        End Try
    End Sub

    ''' <summary>
    ''' Runs when routerspecs expands and after the combo box closes. It uses the combo's current
    ''' text, not the saved setting, so a model is previewed before it is saved. BitmapImage takes
    ''' UriSource only between BeginInit and EndInit, and the picture file must exist in the Bitmaps
    ''' folder beside the executable.
    ''' </summary>
    Private Sub REFRESH_ROUTER_INFO() Handles routerspecs.Expanded


        Dim RouterBitmap As New System.Windows.Media.Imaging.BitmapImage
        Select Case RouterCombo.Text
            Case "Thompson TG585 V8"
                RouterBitmap.BeginInit()
                RouterBitmap.UriSource = New Uri(My.Application.Info.DirectoryPath + "\Bitmaps\thomson_routertop_300x300.jpg")
                RouterBitmap.EndInit()
                RouterImage.Stretch = System.Windows.Media.Stretch.Uniform
                RouterImage.Source = RouterBitmap
                RouterImage.UpdateLayout()
                thomson585v8specs.Visibility = Windows.Visibility.Visible
                BaudtecPSTNTW263r4A2specs.Visibility = Windows.Visibility.Hidden
            Case "Baudtec PSTN/TW263r4-A2"
                RouterBitmap.BeginInit()
                RouterBitmap.UriSource = New Uri(My.Application.Info.DirectoryPath + "\Bitmaps\802.11g WLAN ADSL2+ Router-TW263r4-inf.jpg")
                RouterBitmap.EndInit()
                RouterImage.Stretch = System.Windows.Media.Stretch.Uniform
                RouterImage.Source = RouterBitmap
                RouterImage.UpdateLayout()
                thomson585v8specs.Visibility = Windows.Visibility.Hidden
                BaudtecPSTNTW263r4A2specs.Visibility = Windows.Visibility.Visible
            Case Else
                ' For an empty or unknown model, it clears the picture and hides both spec panels.
                RouterImage.Source = Nothing
                thomson585v8specs.Visibility = Windows.Visibility.Hidden
                BaudtecPSTNTW263r4A2specs.Visibility = Windows.Visibility.Hidden
        End Select

    End Sub

    Private Sub RouterCombo_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles RouterCombo.DropDownClosed
        REFRESH_ROUTER_INFO()


    End Sub
    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button16.Click

        ' The text is copied on the UI thread, because the workers run on other threads and read
        ' the field instead of the WPF control.
        currentip = TextBox2.Text
        Pingresult.Content = "Pinging the selected server....."
        ' IsBusy guards are needed because RunWorkerAsync throws on a worker that is still
        ' running; a click during a run is ignored for that worker.
        If RadioButton1.IsChecked = True AndAlso ValidateIP.IsBusy = False Then
            ValidateIP.RunWorkerAsync()
        End If
        If RadioButton2.IsChecked = True AndAlso Resolvedns.IsBusy = False Then
            Resolvedns.RunWorkerAsync()
        End If

    End Sub

    Private Sub ValidateIP_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles ValidateIP.DoWork
        ' Runs on a pool thread. The result goes through the field to
        ' ValidateIP_RunWorkerCompleted, which decides whether to ping.
        isvalidated = Internet1.IsValidIPAddress(currentip)
    End Sub

    Private Sub ValidateIP_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles ValidateIP.RunWorkerCompleted

        If isvalidated Then
            ' If an earlier ping is still running, this request ends without its own ping, and the
            ' label later shows the earlier request's result.
            If getpings.IsBusy = False Then
                getpings.RunWorkerAsync()
            End If
        Else
            Pingresult.Content = "The IP address was invalid or could not reach server."
        End If
    End Sub

    Private Sub getpings_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles getpings.DoWork

        ' Stores the whole label text, so the completed handler only has to assign it.
        Pingvalue = "Ping (Milliseconds):" + Internet1.GetPingMs(currentip).ToString

    End Sub

    Private Sub getpings_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles getpings.RunWorkerCompleted
        Pingresult.Content = Pingvalue
    End Sub

    Private Sub Resolvedns_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Resolvedns.DoWork
        ' Same role as ValidateIP_DoWork, for a name that must be resolved instead of an address
        ' that must be checked.
        isresolved = Internet1.ResolveDNS(currentip)
    End Sub

    Private Sub Resolvedns_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Resolvedns.RunWorkerCompleted

        If isresolved Then
            If getpings.IsBusy = False Then
                getpings.RunWorkerAsync()
            End If
        Else
            Pingresult.Content = "The IP address was invalid or could not reach server."
        End If
    End Sub

    Private Sub donatebtn_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles donatebtn.Click
        Try
            Process.Start("IExplore.exe", "https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
        Catch ex As System.Net.WebException

        End Try
    End Sub

    Private Sub CheckBox3_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CheckBox3.Checked
        ' Changes the setting in memory only; Button10's My.Settings.Save writes it to disk.
        My.Settings.SaveLogOnExit = True

    End Sub

    Private Sub CheckBox3_Unchecked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CheckBox3.Unchecked
        My.Settings.SaveLogOnExit = False

    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button17.Click
        ' Form1 is hidden rather than closed, so its default instance and grid stay available to
        ' the handlers here, and it leaves the taskbar.
        Form1.Hide()
        Form1.ShowInTaskbar = False
    End Sub
End Class
