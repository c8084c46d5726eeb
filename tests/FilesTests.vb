Imports System.IO
Imports System.Text
Imports Microsoft.Win32
''' <summary>
''' Each public call of Files, the helper class that the log, options and router jobs go through.
''' </summary>
Public Class FilesTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own folder with a random name under the temp directory, so files
    ''' written by one test never meet those of another.
    ''' </summary>
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>
    ''' Creates the folder before each test. Dispose deletes it recursively with everything in it,
    ''' so tests need not remove their own files.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>
    ''' Writes the text to a file of that name in the test folder, overwriting any earlier one, and
    ''' returns the full path for passing straight to Files.
    ''' </summary>
    Private Function WriteFile(name As String, text As String) As String
        Dim FilePath As String = Path.Combine(Folder, name)
        File.WriteAllText(FilePath, text)
        Return FilePath
    End Function

    <Fact>
    Public Sub MD5FileJoinsTheHashPairsWithTheSeparator()
        Dim FilePath As String = WriteFile("abc.txt", "abc")
        ' With ":" the 32 hex digits come out as 16 upper-case pairs joined by the separator.
        ' Without a separator the same digits come back unbroken.
        Assert.Equal("90:01:50:98:3C:D2:4F:B0:D6:96:3F:7D:28:E1:7F:72", Files.MD5File(FilePath, ":"))
        Assert.Equal("900150983CD24FB0D6963F7D28E17F72", Files.MD5File(FilePath))
    End Sub

    <Fact>
    Public Sub SaveFileToStartupSetsAndRemoveFileFromStartupDeletesTheRunValue()
        ' Windows always has the Run key; a new Mono registry does not.
        Using Run As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
            ' The value is read back through the Run key opened above, so the test checks what
            ' Files actually wrote there and that removal leaves nothing.
            Files.SaveFileToStartup("NetCheckBetaTest", "C:\NetCheck\NetCheckBeta.exe")
            Assert.Equal("C:\NetCheck\NetCheckBeta.exe", Run.GetValue("NetCheckBetaTest"))
            Files.RemoveFileFromStartup("NetCheckBetaTest")
            Assert.Null(Run.GetValue("NetCheckBetaTest"))
        End Using
    End Sub

    <Fact>
    Public Sub ReadLineFormFileReadsTheNumberedLineOfCrLfAndLfFiles()
        ' Line indexes count from zero: index 1 of the CRLF file is "second" and index 2 of the LF
        ' file is "third", so both line endings must split alike.
        Assert.Equal("second", Files.ReadLineFormFile(WriteFile("crlf.htm", "first" & vbCrLf & "second" & vbCrLf & "third"), 1))
        Assert.Equal("third", Files.ReadLineFormFile(WriteFile("lf.htm", "first" & vbLf & "second" & vbLf & "third"), 2))
    End Sub

    <Fact>
    Public Sub ReadLineFormFileFallsBackToLineZeroTheWholeTextOrTheError()
        ' Index 3 is past the last of three lines, and the result falls back to line zero,
        ' "first". A one-line file returns its whole text even for index 5. A missing file returns
        ' the exception text instead of throwing.
        Assert.Equal("first", Files.ReadLineFormFile(WriteFile("three.htm", "first" & vbLf & "second" & vbLf & "third"), 3))
        Assert.Equal("only line", Files.ReadLineFormFile(WriteFile("one.htm", "only line"), 5))
        Assert.Contains("FileNotFoundException", Files.ReadLineFormFile(Path.Combine(Folder, "missing.htm"), 0))
    End Sub

    <Fact>
    Public Sub SecureFileEncryptsInPlaceAndDecryptsBack()
        ' A long run of one byte followed by a distinct tail, so a lost or doubled end shows up in
        ' the byte comparison after the round trip.
        Dim Original As Byte() = Encoding.ASCII.GetBytes(New String("x"c, 5000) & "end of log")
        Dim FilePath As String = Path.Combine(Folder, "log.txt")
        File.WriteAllBytes(FilePath, Original)
        ' A longer temp file left by an earlier run must not leave its tail in the result.
        File.WriteAllBytes(FilePath & ".X", New Byte(9999) {})
        ' Encryption must change the bytes at the same path. Decryption with the same password
        ' must restore every original byte and no more.
        Assert.True(Files.SecureFile(FilePath, "secret"))
        Assert.NotEqual(Original, File.ReadAllBytes(FilePath))
        Assert.True(Files.SecureFile(FilePath, "secret", Files.CryptAction.Decrypt))
        Assert.Equal(Original, File.ReadAllBytes(FilePath))
    End Sub

    <Fact>
    Public Sub AssociateFileTypeWritesTheOpenCommandAndUnassociateFileTypeRemovesIt()
        Files.AssociateFileType(".nctest", "NetCheck log", "netcheck.exe")
        Assert.True(Files.IsAssociated(".nctest"))
        Assert.Equal("netcheck.exe %l", Registry.ClassesRoot.OpenSubKey(".nctest\Shell\Open\Command").GetValue(""))
        Files.UnassociateFileType(".nctest")
        Assert.False(Files.IsAssociated(".nctest"))
    End Sub

    <Fact>
    Public Sub PrintTextFilePrintsTheFileOnTheDefaultPrinter()
        ' The default printer here is the cups-pdf queue that .ci/run sets up; it writes ~/PDF.
        Dim PdfFolder As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
        Directory.CreateDirectory(PdfFolder)
        ' Records the PDFs already present, so that only a file appearing after the print counts
        ' as its output.
        Dim Before As New List(Of String)(Directory.GetFiles(PdfFolder, "*.pdf"))
        Assert.True(Files.PrintTextFile(WriteFile("print.txt", "NetCheck Log File" & vbCrLf & "Connection active" & vbCrLf), 7, "Segoe UI"))
        ' The test expects the in-progress flag to be clear as soon as PrintTextFile returns true.
        Assert.False(Files.PrintIsOnProgress)

        Dim Printed As String = Nothing
        ' Polls every half second for up to 30 seconds, because the queue writes the PDF some time
        ' after the call returns.
        Dim Deadline As Date = Now.AddSeconds(30)
        Do While Printed Is Nothing AndAlso Now < Deadline
            Threading.Thread.Sleep(500)
            Printed = Directory.GetFiles(PdfFolder, "*.pdf").FirstOrDefault(Function(f) Not Before.Contains(f))
        Loop
        Assert.NotNull(Printed)
        ' The extra second lets the queue finish writing the file before pdftotext reads it. The
        ' "-" argument sends the extracted text to standard output.
        Threading.Thread.Sleep(1000)
        Dim Text As String = Process.Start(New ProcessStartInfo("pdftotext", """" & Printed & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True}).StandardOutput.ReadToEnd()
        Assert.Contains("NetCheck Log File", Text)
        Assert.Contains("Connection active", Text)
    End Sub
End Class
