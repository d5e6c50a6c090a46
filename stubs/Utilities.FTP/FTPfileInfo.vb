' Stand-in for the Utilities.FTP client library, written for this project. It holds only the
' members the Restore form uses.

''' <summary>
''' One entry of a remote directory listing. Path is the listed folder with a trailing "/"
''' ("/" for the root, "/docs/" for a sub-folder), Filename is the entry's own name, and
''' FullName is Path &amp; Filename ("/docs/a.txt"), so FullName.Replace(Path, "") and
''' FullName.Remove(0, Path.Length) both give the bare name.
''' </summary>
Public Class FTPfileInfo

    Public Enum DirectoryEntryTypes
        File
        Directory
    End Enum

    Private ReadOnly _path As String
    Private ReadOnly _filename As String
    Private ReadOnly _fileType As DirectoryEntryTypes

    Friend Sub New(ByVal folderPath As String, ByVal filename As String, ByVal fileType As DirectoryEntryTypes)
        _path = folderPath
        _filename = filename
        _fileType = fileType
    End Sub

    ''' <summary>The folder that was listed, always ending with "/".</summary>
    Public ReadOnly Property Path() As String
        Get
            Return _path
        End Get
    End Property

    ''' <summary>The entry's name as the server listed it.</summary>
    Public ReadOnly Property Filename() As String
        Get
            Return _filename
        End Get
    End Property

    ''' <summary>Path and Filename together, such as "/docs/a.txt".</summary>
    Public ReadOnly Property FullName() As String
        Get
            Return _path & _filename
        End Get
    End Property

    ''' <summary>
    ''' A file's name without its extension ("a.txt" gives "a"). A directory's name is given
    ''' whole, because the callers build remote and local folder paths from it.
    ''' </summary>
    Public ReadOnly Property NameOnly() As String
        Get
            If _fileType = DirectoryEntryTypes.Directory Then Return _filename
            Dim dot As Integer = _filename.LastIndexOf("."c)
            If dot > 0 Then Return _filename.Substring(0, dot)
            Return _filename
        End Get
    End Property

    Public ReadOnly Property FileType() As DirectoryEntryTypes
        Get
            Return _fileType
        End Get
    End Property

End Class
