' Stand-in for the ExpTreeLib folder tree control, written for this project.
' A TreeView listing folders under a start folder; sub-folders are loaded when a node is expanded.

Imports System.IO
Imports System.Windows.Forms

Public Class ExpTree
    Inherits TreeView

    Public Enum StartDir
        Desktop
    End Enum

    Private m_StartDir As StartDir = StartDir.Desktop

    ' Setting the start folder rebuilds the tree with one root node for it.
    Public Property StartUpDirectory() As StartDir
        Get
            Return m_StartDir
        End Get
        Set(ByVal value As StartDir)
            m_StartDir = value
            LoadRoot()
        End Set
    End Property

    ' The folder of the selected node.
    Public ReadOnly Property SelectedItem() As CShItem
        Get
            If SelectedNode Is Nothing Then
                Return Nothing
            End If
            Return CType(SelectedNode.Tag, CShItem)
        End Get
    End Property

    Private Sub LoadRoot()
        Dim path As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Nodes.Clear()
        Dim root As TreeNode = MakeNode(path)
        Nodes.Add(root)
        If IsHandleCreated Then
            SelectedNode = root
        End If
    End Sub

    ' A node for a folder, with a placeholder child so the + shows until it is expanded.
    Private Function MakeNode(ByVal path As String) As TreeNode
        Dim item As New CShItem(path)
        Dim node As New TreeNode(item.ToString())
        node.Tag = item
        If Directory.Exists(path) Then
            node.Nodes.Add(New TreeNode(""))
        End If
        Return node
    End Function

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        If Nodes.Count = 0 Then
            LoadRoot()
        End If
        If SelectedNode Is Nothing Then
            SelectedNode = Nodes(0)
        End If
    End Sub

    ' Fill in the sub-folders the first time a node is expanded.
    Protected Overrides Sub OnBeforeExpand(ByVal e As TreeViewCancelEventArgs)
        Dim node As TreeNode = e.Node
        If node.Nodes.Count = 1 AndAlso node.Nodes(0).Tag Is Nothing Then
            node.Nodes.Clear()
            Dim item As CShItem = CType(node.Tag, CShItem)
            Try
                Dim dirs As String() = Directory.GetDirectories(item.Path)
                Array.Sort(dirs, StringComparer.CurrentCultureIgnoreCase)
                For Each d As String In dirs
                    node.Nodes.Add(MakeNode(d))
                Next
            Catch ex As UnauthorizedAccessException
                ' Unreadable folder: shown without children.
            End Try
        End If
        MyBase.OnBeforeExpand(e)
    End Sub

End Class
