Option Compare Text

Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Settings and state shared by all forms, and the helpers they call.
''' </summary>
Module modCommon

    Public intSelectLine As Integer
    Public intSelectID As Integer
    Public intSelectedColumn As Integer
    Public intWebExtCnt As Integer
    Public intMPExtCnt As Integer
    Public intWebWidth As Integer
    Public intWebHeight As Integer
    Public intFavoriteCnt As Integer
    Public intInitLeft As Integer
    Public intInitTop As Integer

    Public strTargetFile As String
    Public strTargetType As String
    Public strTargetTitle As String
    Public strWebTitle As String
    Public strImportType As String
    Public strDelType As String
    Public strConn As String
    Public strSkyFolder As String
    Public strUserName As String
    Public strPassword As String
    Public strHostName As String
    ' The folder of the database and MCM.ini, and the database that CheckMDataBase creates there.
    Public strMDBFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\PCmanager"
    Public strDBName As String = strMDBFolder & "\pcmanage.mdb"
    ' The type lists of MCM.ini, one comma list each.
    Public strWebExt(99) As String
    Public strMPExt(99) As String
    Public intGridWidth(7) As Integer

    Public blnEbook As Boolean
    Public blnDispMode As Boolean
    Public blnSvMode As Boolean
    Public blnNinsho As Boolean
    Public blnFavorite As Boolean
    Public blnThumbView As Boolean
    Public blnEditMode As Boolean
    Public blnResetMode As Boolean
    Public blnImportMode As Boolean
    Public blnPreview As Boolean
    Public blnImgFix As Boolean
    Public blnTypeDel As Boolean
    Public blnSlideShow As Boolean
    Public blnFirst As Boolean
    Public blnIniFile As Boolean

    Public dtSet As New DataSet
    Public dtCopy As New DataSet

    ' The key of the password line in MCM.ini, for both SaveDBInfo and GetDBConnect.
    Public Const ENCRYPTION_KEY As String = "ENCRYPTION_KEY_PLACEHOLDER"

    Public Function GetAppPath() As String
        Return Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
    End Function

    ''' <summary>
    ''' Starts what the shell opens for the path or address. Mono's shell execute runs no handler,
    ''' so under Unix the system's opener, xdg-open, opens vstrUnixTarget when one is given, or the
    ''' target, with "/" between folders.
    ''' </summary>
    Public Function StartShell(ByVal vstrTarget As String, Optional ByVal vstrUnixTarget As String = Nothing) As Process
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Return Process.Start(vstrTarget)
        Return Process.Start("xdg-open", """" & Replace(If(vstrUnixTarget, vstrTarget), "\", "/") & """")
    End Function

    ''' <summary>
    ''' The processes that run this program, this one included: on Windows those of its name.
    ''' Mono lists every other Mono process under its own name, so under Unix they are this process
    ''' and those where Mono (the command line's first word) runs the program's file (its first
    ''' word after Mono's options); a wrapper that only names the file is no copy.
    ''' </summary>
    Public Function GetProgramProcesses() As Process()
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Return Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)
        Dim strExe As String = Path.GetFileName(Reflection.Assembly.GetExecutingAssembly().Location)
        Dim intSelf As Integer = Process.GetCurrentProcess.Id
        Dim lstProcess As New List(Of Process)
        For Each p As Process In Process.GetProcesses()
            Try
                Dim astrArgs() As String = File.ReadAllText("/proc/" & p.Id & "/cmdline").Split(Chr(0))
                Dim intFile As Integer = Array.FindIndex(astrArgs, 1, Function(a) Not a.StartsWith("-"))
                If p.Id = intSelf OrElse (Path.GetFileName(astrArgs(0)).StartsWith("mono") AndAlso intFile > 0 AndAlso Path.GetFileName(astrArgs(intFile)) = strExe) Then lstProcess.Add(p)
            Catch ex As IOException
            End Try
        Next
        Return lstProcess.ToArray()
    End Function

    ''' <summary>
    ''' The address in the URL= line of an Internet Shortcut file, or "" when it has none.
    ''' </summary>
    Public Function GetFavoriteURL(ByVal vstrFile As String) As String
        For Each strLine As String In File.ReadAllLines(vstrFile)
            If strLine.StartsWith("URL=", StringComparison.OrdinalIgnoreCase) Then Return strLine.Substring(4)
        Next
        Return ""
    End Function

    ''' <summary>
    ''' The picture at a local path or an http/https address.
    ''' </summary>
    Public Function DownloadImage(ByVal vstrPath As String) As Image
        If vstrPath.StartsWith("http://") Or vstrPath.StartsWith("https://") Then
            Using wc As New Net.WebClient, ms As New MemoryStream(wc.DownloadData(vstrPath))
                Return New Bitmap(ms)
            End Using
        End If
        Using fs As New FileStream(vstrPath, FileMode.Open, FileAccess.Read)
            Return New Bitmap(fs)
        End Using
    End Function

    Private Function CreateCipher(ByVal vstrKey As String) As Aes
        Dim aesCipher As Aes = Aes.Create()
        Dim bytHash() As Byte = SHA256.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(vstrKey))
        aesCipher.Key = bytHash
        aesCipher.IV = New MD5CryptoServiceProvider().ComputeHash(bytHash)
        Return aesCipher
    End Function

    ''' <summary>
    ''' Encrypts the text with the key into Base64 text.
    ''' </summary>
    Public Function EncryptString(ByVal vstrText As String, ByVal vstrKey As String) As String
        Dim bytText() As Byte = Text.Encoding.UTF8.GetBytes(vstrText)
        Using aesCipher As Aes = CreateCipher(vstrKey)
            Return Convert.ToBase64String(aesCipher.CreateEncryptor().TransformFinalBlock(bytText, 0, bytText.Length))
        End Using
    End Function

    ''' <summary>
    ''' Decrypts what EncryptString gave. Text that another key or no key made throws.
    ''' </summary>
    Public Function DecryptString(ByVal vstrText As String, ByVal vstrKey As String) As String
        Dim bytText() As Byte = Convert.FromBase64String(vstrText)
        Using aesCipher As Aes = CreateCipher(vstrKey)
            Return Text.Encoding.UTF8.GetString(aesCipher.CreateDecryptor().TransformFinalBlock(bytText, 0, bytText.Length))
        End Using
    End Function

End Module
