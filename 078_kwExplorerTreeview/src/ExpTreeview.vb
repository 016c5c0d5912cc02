Imports System.Collections.Generic
Imports System.IO
Imports System.Windows.Forms

''' <summary>
''' A tree of a folder on disk: the root folder, its sub-folders (read when a node is first
''' expanded) and, when asked, the files whose extension is in the list. A folder node's Tag is its
''' DirectoryInfo, a file node's Tag its FileInfo.
''' </summary>
Public Class ExpTreeview
    Inherits TreeView

    Private Const Placeholder As String = "..."
    Private mShowFiles As Boolean = True
    Private mExtensions As List(Of String)
    Private mExcludedFolders As List(Of String)

    ''' <summary>
    ''' Shows rootPath, opens the folders down to selectFile (a full path, or a file name in the
    ''' root folder) and selects it. Extensions are given without the dot; Nothing or an empty list
    ''' shows every file. Sub-folders named in excludedFolders are left out.
    ''' </summary>
    Public Sub Load(ByVal rootPath As String, ByVal selectFile As String, ByVal showFiles As Boolean, ByVal extensions As List(Of String), ByVal excludedFolders As List(Of String))
        mShowFiles = showFiles
        mExtensions = If(extensions, New List(Of String))
        mExcludedFolders = If(excludedFolders, New List(Of String))
        BeginUpdate()
        Try
            Nodes.Clear()
            Dim root As New DirectoryInfo(rootPath)
            If Not root.Exists Then Return
            Dim rootNode As TreeNode = NewFolderNode(root)
            Nodes.Add(rootNode)
            rootNode.Expand()
            If Not String.IsNullOrEmpty(selectFile) Then
                Dim full As String = If(Path.IsPathRooted(selectFile), selectFile, Path.Combine(root.FullName, selectFile))
                Dim found As TreeNode = FindPath(rootNode, Path.GetFullPath(full))
                If found IsNot Nothing Then SelectedNode = found
            End If
        Finally
            EndUpdate()
        End Try
    End Sub

    Private Function NewFolderNode(ByVal dir As DirectoryInfo) As TreeNode
        Dim n As New TreeNode(If(dir.Parent Is Nothing, dir.FullName, dir.Name)) With {.Tag = dir}
        n.Nodes.Add(Placeholder)
        Return n
    End Function

    Private Function Shows(ByVal f As FileInfo) As Boolean
        If Not mShowFiles Then Return False
        If mExtensions.Count = 0 Then Return True
        Dim ext As String = f.Extension.TrimStart("."c)
        Return mExtensions.Exists(Function(x) String.Equals(x.TrimStart("."c), ext, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>Reads a folder node's sub-folders and files the first time it opens.</summary>
    Private Sub Fill(ByVal n As TreeNode)
        If n.Nodes.Count <> 1 OrElse n.Nodes(0).Tag IsNot Nothing OrElse n.Nodes(0).Text <> Placeholder Then Return
        n.Nodes.Clear()
        Dim dir As DirectoryInfo = CType(n.Tag, DirectoryInfo)
        Try
            For Each d As DirectoryInfo In dir.GetDirectories().OrderBy(Function(x) x.Name, StringComparer.OrdinalIgnoreCase)
                If (d.Attributes And FileAttributes.Hidden) = 0 AndAlso Not mExcludedFolders.Exists(Function(x) String.Equals(x, d.Name, StringComparison.OrdinalIgnoreCase)) Then
                    n.Nodes.Add(NewFolderNode(d))
                End If
            Next
            For Each f As FileInfo In dir.GetFiles().Where(AddressOf Shows).OrderBy(Function(x) x.Name, StringComparer.OrdinalIgnoreCase)
                n.Nodes.Add(New TreeNode(f.Name) With {.Tag = f})
            Next
        Catch ex As UnauthorizedAccessException
            ' A folder that can't be read shows empty.
        End Try
    End Sub

    Protected Overrides Sub OnBeforeExpand(ByVal e As TreeViewCancelEventArgs)
        Fill(e.Node)
        MyBase.OnBeforeExpand(e)
    End Sub

    Private Function FindPath(ByVal folder As TreeNode, ByVal full As String) As TreeNode
        Fill(folder)
        For Each child As TreeNode In folder.Nodes
            Dim p As String = If(TypeOf child.Tag Is FileInfo, CType(child.Tag, FileInfo).FullName, CType(child.Tag, DirectoryInfo).FullName)
            If String.Equals(p, full, StringComparison.OrdinalIgnoreCase) Then Return child
            If TypeOf child.Tag Is DirectoryInfo AndAlso full.StartsWith(p.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                child.Expand()
                Return FindPath(child, full)
            End If
        Next
        Return Nothing
    End Function
End Class
