' Stand-in for the Utilities.FTP client library, written for this project. It does real FTP
' through System.Net.FtpWebRequest and has only the members the Restore form uses.

Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions

Public Class FTPclient

    ' Unix "ls -l" style: type and permissions, links, owner, optional group, size, date, name.
    ' The name is everything after the single space that follows the date, so it may hold spaces.
    Private Shared ReadOnly UnixLine As New Regex(
        "^(?<type>[-dlbcps])\S*\s+\d+\s+\S+\s+(?:\S+\s+)?\d+\s+" &
        "(?<date>[A-Za-z]{3}\s+\d{1,2}\s+(?:\d{1,2}:\d{2}|\d{4}))\s(?<name>.+)$")

    Private ReadOnly _hostname As String
    Private ReadOnly _username As String
    Private ReadOnly _password As String

    ''' <summary>Hostname may carry a port, such as "localhost:2121".</summary>
    Public Sub New(ByVal Hostname As String, ByVal Username As String, ByVal Password As String)
        _hostname = Hostname
        _username = Username
        _password = Password
    End Sub

    ''' <summary>
    ''' Lists one remote folder ("/", "/docs", "/docs/sub"; repeated slashes are allowed). "." and
    ''' ".." are left out. Every entry's Path is the folder with a trailing "/".
    ''' </summary>
    Public Function ListDirectoryDetail(ByVal directory As String) As List(Of FTPfileInfo)
        Dim folder As String = FolderPath(directory)
        Dim request As FtpWebRequest = CreateRequest(folder, WebRequestMethods.Ftp.ListDirectoryDetails)
        Dim result As New List(Of FTPfileInfo)

        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                Dim line As String = reader.ReadLine()
                Do While line IsNot Nothing
                    Dim entry As FTPfileInfo = ParseLine(folder, line)
                    If entry IsNot Nothing Then result.Add(entry)
                    line = reader.ReadLine()
                Loop
            End Using
        End Using

        Return result
    End Function

    ''' <summary>Deletes one remote file. A refusal by the server throws a WebException.</summary>
    Public Function FtpDelete(ByVal filename As String) As Boolean
        Dim request As FtpWebRequest = CreateRequest(FilePath(filename), WebRequestMethods.Ftp.DeleteFile)
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
        End Using
        Return True
    End Function

    ''' <summary>Removes one remote folder, which must be empty. Returns False if the server refuses.</summary>
    Public Function FtpDeleteDirectory(ByVal dirpath As String) As Boolean
        Dim request As FtpWebRequest = CreateRequest(FilePath(dirpath), WebRequestMethods.Ftp.RemoveDirectory)
        Try
            Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            End Using
            Return True
        Catch ex As WebException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies a remote file to localFilename. With permitOverwrite False an existing local file
    ''' makes it throw. The local file is only opened once the server has accepted the download.
    ''' </summary>
    Public Function Download(ByVal sourceFilename As String, ByVal localFilename As String, ByVal permitOverwrite As Boolean) As Boolean
        If Not permitOverwrite AndAlso File.Exists(localFilename) Then
            Throw New ApplicationException("Target file already exists: " & localFilename)
        End If

        Dim request As FtpWebRequest = CreateRequest(FilePath(sourceFilename), WebRequestMethods.Ftp.DownloadFile)
        Using response As FtpWebResponse = CType(request.GetResponse(), FtpWebResponse)
            Using source As Stream = response.GetResponseStream()
                Using target As New FileStream(localFilename, FileMode.Create, FileAccess.Write)
                    source.CopyTo(target)
                End Using
            End Using
        End Using
        Return True
    End Function

    Private Function CreateRequest(ByVal remotePath As String, ByVal method As String) As FtpWebRequest
        Dim request As FtpWebRequest = CType(WebRequest.Create(New Uri("ftp://" & _hostname & EscapePath(remotePath))), FtpWebRequest)
        request.Method = method
        request.Credentials = New NetworkCredential(_username, _password)
        request.UsePassive = True
        request.UseBinary = True
        request.KeepAlive = False
        Return request
    End Function

    ' "/docs//a b.txt" gives "/docs/a b.txt": repeated slashes collapse, a leading "/" is ensured.
    Private Shared Function FilePath(ByVal remotePath As String) As String
        If remotePath Is Nothing Then remotePath = ""
        Dim parts As String() = remotePath.Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
        Return "/" & String.Join("/", parts)
    End Function

    ' Like FilePath, with a trailing "/" on every folder but the root.
    Private Shared Function FolderPath(ByVal remotePath As String) As String
        Dim result As String = FilePath(remotePath)
        If result <> "/" Then result &= "/"
        Return result
    End Function

    ' Escapes each path segment, so that names with spaces, "#" or "%" survive the Uri.
    Private Shared Function EscapePath(ByVal remotePath As String) As String
        Dim parts As String() = remotePath.Split("/"c)
        For i As Integer = 0 To parts.Length - 1
            parts(i) = Uri.EscapeDataString(parts(i))
        Next
        Return String.Join("/", parts)
    End Function

    Private Shared Function ParseLine(ByVal folder As String, ByVal line As String) As FTPfileInfo
        Dim m As Match = UnixLine.Match(line)
        If Not m.Success Then Return Nothing
        Dim name As String = m.Groups("name").Value
        If name = "." OrElse name = ".." Then Return Nothing
        If m.Groups("type").Value = "d" Then
            Return New FTPfileInfo(folder, name, FTPfileInfo.DirectoryEntryTypes.Directory)
        End If
        Return New FTPfileInfo(folder, name, FTPfileInfo.DirectoryEntryTypes.File)
    End Function

End Class
