Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.Win32
''' <summary>
''' Provides shared file utilities: MD5 hashing, Run-key startup entries, reading one line of a text
''' file, password-based Rijndael file encryption, file-type registry association and paged text
''' printing. SecureFile derives its key and IV through CreateData, so the same password always
''' gives the same pair, and decryption only restores data encrypted with that same password.
''' Printing runs through shared state: PrintTextFile loads the whole text into stringToPrint, and
''' each PrintPage event draws and removes the part that fits. Because that state is shared, only
''' one print job can run at a time.
''' </summary>
Public Class Files
    Private Shared StartupDirectory As String
    Private Shared Returnvalue As String
    ''' <summary>
    ''' Calculate file MD5 hash value
    ''' </summary>
    ''' <param name="File">File name (full path)</param>
    Public Shared Function MD5File(ByVal File As String, Optional ByVal Seperator As String = Nothing) As String
        Using Handle As New FileStream(File, FileMode.Open, FileAccess.Read)
            Using Provider As New MD5CryptoServiceProvider
                Dim ByteHash() As Byte = Provider.ComputeHash(Handle)
                ' BitConverter gives pairs such as "0A-1B"; a separator of ":" yields "0A:1B", and
                ' the default Nothing removes the dashes, giving "0A1B".
                Return Replace(BitConverter.ToString(ByteHash), "-", Seperator)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Save file to startup
    ''' </summary>
    ''' <param name="appname">Startup App Name</param>
    ''' <param name="filepath">File name (full path)</param>
    Public Shared Sub SaveFileToStartup(ByVal appname As String, ByVal filepath As String)
        Try
            ' Writing under HKLM usually needs administrator rights; any failure, including a
            ' missing key, is swallowed, so the caller gets no sign of failure.
            My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True).SetValue(appname, filepath)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Remove file from startup
    ''' </summary>
    ''' <param name="appname">Startup App Name</param>
    Public Shared Sub RemoveFileFromStartup(ByVal appname As String)
        Try
            ' Errors are swallowed here too, including the case where no value exists under
            ' appname.
            My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True).DeleteValue(appname)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Read selected line from text file
    ''' </summary>
    ''' <param name="file">File name (full path)</param>
    ''' <param name="lineNum">Line to read</param>
    Public Shared Function ReadLineFormFile(ByVal file As String, ByVal lineNum As Integer) As String
        Dim linedText As String = String.Empty
        Try
            Using fileReader As New StreamReader(file)
                ' CRLF and LF-CR pairs are reduced to LF so the split below sees one separator per
                ' line break.
                linedText = fileReader.ReadToEnd().Replace(vbCrLf, vbLf).Replace(vbLf & vbCr, vbLf)
                ' For "a\r\nb\r\nc" this gives {"a","b","c"}; lineNum 1 returns "b", while lineNum
                ' 5 or -1 falls back to "a".
                Dim orig As String() = linedText.Split(New Char() {ControlChars.Lf})
                If orig.Length > 1 Then
                    If lineNum < orig.Length AndAlso lineNum >= 0 Then
                        Return orig(lineNum)
                    End If
                    Return orig(0)
                Else
                    ' Text with no line break is returned whole, whatever lineNum is.
                    Return linedText
                End If
            End Using
        Catch ex As Exception
            ' On failure the exception text is returned in place of file content, so callers
            ' cannot tell the two apart by type.
            Return ex.ToString()
        End Try
    End Function

#Region "Crypt File"
    Public Enum CryptData
        Key = 0
        IV = 1
    End Enum
    ''' <summary>
    ''' Hashes the password with SHA-512 (64 bytes): bytes 0 to 31 form the 32-byte key and bytes 32
    ''' to 47 the 16-byte IV, so both come from the password alone.
    ''' </summary>
    Private Shared Function CreateData(ByVal Text As String, ByVal Type As CryptData) As Byte()
        Dim Characters() As Char = Text.ToCharArray
        Dim Bytes(Characters.GetUpperBound(0)) As Byte
        For Counter As Integer = 0 To Characters.GetUpperBound(0)
            ' Asc turns each character into one byte value before hashing.
            Bytes(Counter) = Asc(Characters(Counter))
        Next Counter
        Dim SHA As New SHA512Managed
        Dim BytesHash() As Byte = SHA.ComputeHash(Bytes)
        If Type = CryptData.IV Then
            Dim IV(15) As Byte
            For Index As Integer = 32 To 47
                IV(Index - 32) = BytesHash(Index)
            Next Index
            Return IV
        Else
            Dim Key(31) As Byte
            For Index As Integer = 0 To 31
                Key(Index) = BytesHash(Index)
            Next Index
            Return Key
        End If
    End Function
    Public Enum CryptAction
        Decrypt = 0
        Encrypt = 1
    End Enum
    Public Shared Function SecureFile(ByVal File As String, ByVal Password As String, Optional ByVal Method As CryptAction = CryptAction.Encrypt) As Boolean
        ' Output goes to a sibling temp file; for "C:\d\a.txt" that is "C:\d\a.txt.X".
        Dim FFile As New FileStream(File & ".X", FileMode.Create, FileAccess.Write)
        Dim SFile As New FileStream(File, FileMode.Open, FileAccess.Read)
        Dim FLength As Long = SFile.Length
        Dim Buffer(4096) As Byte
        Dim Total As Long
        Dim Read As Integer

        Dim Crypto As CryptoStream = Nothing
        Dim RM As New RijndaelManaged
        If Method = CryptAction.Decrypt Then
            ' Encryption and decryption both write through the CryptoStream into the temp file, so
            ' only the transform differs between the two modes.
            Crypto = New CryptoStream(FFile, RM.CreateDecryptor(CreateData(Password, CryptData.Key), CreateData(Password, CryptData.IV)), CryptoStreamMode.Write)
        ElseIf Method = CryptAction.Encrypt Then
            Crypto = New CryptoStream(FFile, RM.CreateEncryptor(CreateData(Password, CryptData.Key), CreateData(Password, CryptData.IV)), CryptoStreamMode.Write)
        End If

        ' Reads in blocks of up to 4096 bytes until the byte count reaches the length captured
        ' before the loop.
        Do While Total < FLength
            Read = SFile.Read(Buffer, 0, 4096)
            Crypto.Write(Buffer, 0, Read)
            Total += Read
        Loop

        ' Closing the CryptoStream first flushes the final padded block into FFile; closing FFile
        ' first would lose it.
        Crypto.Close()
        SFile.Close()
        FFile.Close()
        ' The original file is deleted only after the transformed copy is complete, and the copy
        ' is then renamed back to the original name, e.g. "a.txt.X" to "a.txt".
        My.Computer.FileSystem.DeleteFile(File)
        My.Computer.FileSystem.RenameFile(File & ".X", My.Computer.FileSystem.GetName(File))
        Return True
    End Function
#End Region

#Region "File association"
    ''' <summary>
    ''' Associate selected file type to selected program
    ''' </summary>
    ''' <param name="Extension">File Type to Associate</param>
    ''' <param name="Description">The Text Displayed in the Type Column</param>
    ''' <param name="Executable">The Executable Associated with the Type</param>
    ''' <param name="Icon">[Optional] The Icon assigned to this file type</param>
    Public Shared Sub AssociateFileType(ByVal Extension As String, ByVal Description As String, ByVal Executable As String, Optional ByVal Icon As String = "")
        ' The default value of the extension key holds the description shown in the Type column.
        My.Computer.Registry.ClassesRoot.CreateSubKey(Extension).SetValue("", Description, RegistryValueKind.String)
        ' The open command is the executable followed by the %l placeholder, which the shell
        ' replaces with the opened file's path.
        My.Computer.Registry.ClassesRoot.CreateSubKey(Extension & "\Shell\Open\Command").SetValue("", Executable & " %l", RegistryValueKind.String)
        If Icon <> "" Then
            My.Computer.Registry.ClassesRoot.CreateSubKey(Extension & "\DefaultIcon").SetValue("", Icon, RegistryValueKind.String)
        End If
    End Sub
    ''' <summary>
    ''' Unassociate selected file type
    ''' </summary>
    ''' <param name="Extension">File type extension (.txt)</param>
    Public Shared Sub UnassociateFileType(ByVal Extension As String)
        ' Removes the extension key and every subkey under it, including the Shell and DefaultIcon
        ' keys created above.
        My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(Extension)
    End Sub
    ''' <summary>
    ''' Check if selected file type is associated
    ''' </summary>
    ''' <param name="Extension">File Type to Check(.txt)</param>
    Public Shared Function IsAssociated(ByVal Extension As String) As Boolean
        Try
            ' OpenSubKey returns Nothing when the key is absent, so GetValue throws and the catch
            ' returns False; a present key returns True even if the value is missing.
            My.Computer.Registry.ClassesRoot.OpenSubKey(Extension).GetValue("Default")
            Return True
        Catch : Return False
        End Try
    End Function
#End Region
#Region "Print a text file"
    Private Shared WithEvents printDocument1 As New PrintDocument
    Private Shared stringToPrint As String
    Private Shared WithEvents printDocument2 As New PrintDocument
    Private Shared printfontsize As Integer
    Private Shared printfontfamily As String
    ''' <summary>
    ''' Set True by the first PrintPage and reset by EndPrint, so callers can poll it during a print
    ''' job.
    ''' </summary>
    Private Shared _PrintIsOnProgress As Boolean = False

    ''' <summary>
    ''' Status of printing
    ''' </summary>
    Public Shared Property PrintIsOnProgress() As Boolean
        Get
            Return _PrintIsOnProgress
        End Get
        Set(ByVal value As Boolean)
            _PrintIsOnProgress = value
        End Set
    End Property

    ''' <summary>
    ''' Print a text file
    ''' </summary>
    ''' <param name="NameFile">filename (full path)</param>
    ''' <param name="fontsize">font size</param>
    ''' <param name="fontfamily">font face name</param>
    Public Shared Function PrintTextFile(ByVal NameFile As String, ByVal fontsize As Integer, ByVal fontfamily As String) As Boolean
        Try
            Dim objFic As New FileInfo(NameFile)
            Dim objNom As String = objFic.Name
            Dim objDir As String = objFic.DirectoryName
            printDocument1.DocumentName = objNom
            ' The path is rebuilt from the directory and name that FileInfo parsed.
            Using stream As New FileStream(objDir + "\" + objNom, FileMode.Open)
                Using reader As New StreamReader(stream)
                    stringToPrint = reader.ReadToEnd()
                    printfontsize = fontsize
                    printfontfamily = fontfamily
                    ' Print raises PrintPage once per page and then EndPrint; stringToPrint and
                    ' the font settings must already be set here.
                    printDocument1.Print()
                    Return True
                End Using
            End Using
        Catch e As Exception
            Return False
        End Try
    End Function
    Private Shared Sub printDocument1_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles printDocument1.EndPrint
        PrintIsOnProgress = False
    End Sub

    Public Shared Sub printDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles printDocument1.PrintPage

        PrintIsOnProgress = True
        Dim charFitted As Integer = 0
        Dim linesFilled As Integer = 0
        Dim printFont As New Font(printfontfamily, printfontsize)
        ' charFitted receives how many characters fit inside the margin rectangle with this font,
        ' which tells how much of the text this page holds.
        e.Graphics.MeasureString(stringToPrint, printFont, e.MarginBounds.Size, StringFormat.GenericTypographic, charFitted, linesFilled)
        e.Graphics.DrawString(stringToPrint, printFont, Brushes.Black, e.MarginBounds, StringFormat.GenericTypographic)
        printFont.Dispose()
        ' Dropping the printed characters leaves the rest for the next page; for 5000 characters
        ' with 1800 fitted, 3200 remain and another page is requested.
        stringToPrint = stringToPrint.Substring(charFitted)
        e.HasMorePages = (stringToPrint.Length > 0)

    End Sub
#End Region
End Class
