' Stand-in for the SkyDrive client library and its cloud store, which can't be had here: the drive
' is kept in a local folder, <My Documents>\SkyDrive\<root folder>\<type folder>\<file>. LogOn,
' the sign-in, accepts any account.
Imports System.IO

Namespace Global.HgCo.WindowsLive.SkyDrive

    Friend Enum WebFolderItemShareType
        ''' <summary>
        ''' The share type is accepted by CreateRootWebFolderInstance but never stored, so every
        ''' folder behaves the same.
        ''' </summary>
        [Private]
        [Public]
        Recipients
    End Enum

    Friend Enum WebFolderViewType
        FileOnly
    End Enum

    Friend Class WebFolderInfo
        Public Name As String
        Public Parent As WebFolderInfo

        Public Shared Function CreateRootWebFolderInstance(ByVal name As String, ByVal shareType As WebFolderItemShareType) As WebFolderInfo
            ' A root folder has no Parent; its LocalPath sits directly under DriveFolder.
            Return New WebFolderInfo With {.Name = name}
        End Function

        Public Shared Function CreateSubWebFolderInstance(ByVal name As String, ByVal parent As WebFolderInfo) As WebFolderInfo
            Return New WebFolderInfo With {.Name = name, .Parent = parent}
        End Function

        ' The path below the drive: "/<root>/<folder>".
        Friend ReadOnly Property PathUrl As String
            Get
                ' A root "Contents" with a sub-folder "PDF" gives "/Contents/PDF", and a file
                ' "a.pdf" in it gives "/Contents/PDF/a.pdf".
                Return If(Parent Is Nothing, "", Parent.PathUrl) & "/" & Name
            End Get
        End Property

        Friend ReadOnly Property LocalPath As String
            Get
                ' Resolved level by level through Entry on every read, so a folder already on disk
                ' as "pdf" is reused for the name "PDF".
                Return SkyDriveWebClient.Entry(If(Parent Is Nothing, SkyDriveWebClient.DriveFolder, Parent.LocalPath), Name)
            End Get
        End Property
    End Class

    Friend Class WebFileInfo
        Public FullName As String
        Public Parent As WebFolderInfo

        Public Shared Function CreateWebFileInstance(ByVal fullName As String, ByVal parent As WebFolderInfo) As WebFileInfo
            Return New WebFileInfo With {.FullName = fullName, .Parent = parent}
        End Function

        Public ReadOnly Property PathUrl As String
            Get
                Return Parent.PathUrl & "/" & FullName
            End Get
        End Property

        Friend ReadOnly Property LocalPath As String
            Get
                Return SkyDriveWebClient.Entry(Parent.LocalPath, FullName)
            End Get
        End Property
    End Class

    Friend Class SkyDriveWebClient
        Public Timeout As Integer

        Friend Shared ReadOnly Property DriveFolder As String
            Get
                ' Recomputed on each read from the user's documents folder.
                Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "SkyDrive")
            End Get
        End Property

        ''' <summary>
        ''' The entry of the folder with that name. The drive, like the service, does not tell upper
        ''' from lower case in names.
        ''' </summary>
        Friend Shared Function Entry(ByVal folder As String, ByVal name As String) As String
            If Directory.Exists(folder) Then
                ' When several entries differ only in case, the first one listed wins.
                For Each strPath As String In Directory.GetFileSystemEntries(folder)
                    If String.Equals(Path.GetFileName(strPath), name, StringComparison.OrdinalIgnoreCase) Then Return strPath
                Next
            End If
            ' With no folder or no match, the name keeps the case it was given, so a new folder is
            ' created with that case.
            Return Path.Combine(folder, name)
        End Function

        ''' <summary>
        ''' Accepts any user name and password without a check and never throws.
        ''' </summary>
        Public Sub LogOn(ByVal userName As String, ByVal password As String)
        End Sub

        Public Function IsWebFolderExists(ByVal folder As WebFolderInfo) As Boolean
            Return Directory.Exists(folder.LocalPath)
        End Function

        Public Sub CreateSubWebFolder(ByVal name As String, ByVal parent As WebFolderInfo)
            ' CreateDirectory also makes missing parents such as the root, and does nothing when
            ' the folder already exists.
            Directory.CreateDirectory(WebFolderInfo.CreateSubWebFolderInstance(name, parent).LocalPath)
        End Sub

        Public Function ListSubWebFolders(ByVal folder As WebFolderInfo) As WebFolderInfo()
            Dim folders As New List(Of WebFolderInfo)
            ' Throws when the folder is absent, so IsWebFolderExists must hold first.
            For Each strPath As String In Directory.GetDirectories(folder.LocalPath)
                folders.Add(WebFolderInfo.CreateSubWebFolderInstance(Path.GetFileName(strPath), folder))
            Next
            Return folders.ToArray()
        End Function

        ''' <summary>
        ''' The view type is ignored; only files are listed, never sub-folders.
        ''' </summary>
        Public Function ListSubWebFolderFiles(ByVal folder As WebFolderInfo, ByVal viewType As WebFolderViewType) As WebFileInfo()
            Dim files As New List(Of WebFileInfo)
            For Each strPath As String In Directory.GetFiles(folder.LocalPath)
                files.Add(WebFileInfo.CreateWebFileInstance(Path.GetFileName(strPath), folder))
            Next
            Return files.ToArray()
        End Function

        Public Function IsWebFileExists(ByVal file As WebFileInfo) As Boolean
            Return IO.File.Exists(file.LocalPath)
        End Function

        Public Sub UploadWebFile(ByVal localPath As String, ByVal folder As WebFolderInfo)
            ' The local path may use "\" even under Unix, so it is converted before taking the
            ' file's name; a file of the same name, matched in any case, is overwritten.
            IO.File.Copy(localPath, Entry(folder.LocalPath, Path.GetFileName(localPath.Replace("\"c, Path.DirectorySeparatorChar))), True)
        End Sub

        Public Function DownloadWebFile(ByVal file As WebFileInfo) As Stream
            ' The caller owns the stream and must dispose it to free the file.
            Return IO.File.OpenRead(file.LocalPath)
        End Function

        Public Sub DeleteWebFile(ByVal file As WebFileInfo)
            ' File.Delete does not throw when the file is already gone.
            IO.File.Delete(file.LocalPath)
        End Sub
    End Class

End Namespace
