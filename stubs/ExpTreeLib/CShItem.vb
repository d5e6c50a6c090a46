' Stand-in for the ExpTreeLib folder tree control, written for this project.
' One folder shown in the ExpTree: its full path and its display name.

Imports System.IO

Public Class CShItem

    Private m_Path As String

    Public Sub New(ByVal path As String)
        m_Path = path
    End Sub

    ' Full path of the folder.
    Public ReadOnly Property Path() As String
        Get
            Return m_Path
        End Get
    End Property

    ' Display name: the folder's name, or the path itself for a root such as "/" or "C:\".
    Public Overrides Function ToString() As String
        Dim name As String = System.IO.Path.GetFileName(m_Path.TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar))
        If name = "" Then
            Return m_Path
        End If
        Return name
    End Function

End Class
