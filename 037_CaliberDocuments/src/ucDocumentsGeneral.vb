''' <summary>
''' A user control that keeps a list of files in a grid. Each row shows a file's full path and a
''' readable size, and the row's Tag holds the file's FileInfo. Files come in through
''' LoadMultiFiles, called by the host or through the add button and menu, which open the file
''' dialog. Each added row raises FileAdded and then ListChanged. Removing the selected rows raises
''' FileRemoved for each row and then one ListChanged. Failures return False with the message in the
''' ByRef erMsg, which the UI handlers show in a message box.
''' </summary>
Public Class ucDocumentsGeneral
    Public Event ListChanged()
    Public Event FileAdded(file As System.IO.FileInfo)
    Public Event FileRemoved(file As System.IO.FileInfo)
    Private mFiles As List(Of System.IO.FileInfo) = Nothing

    Public ReadOnly Property FileList As List(Of System.IO.FileInfo)
        Get
            ' Rebuilt from the grid rows on every read, so callers get a new snapshot and changing
            ' it does not change the grid.
            mFiles = New List(Of System.IO.FileInfo)
            If Me.dgDocs.Rows.Count > 0 Then
                For Each oRow As ControlsLib.DJDataGridViewRow In Me.dgDocs.Rows
                    ' The Tag is set to the FileInfo in AddFileToDataGridView, so every row added
                    ' by this control carries one.
                    Dim ofile As System.IO.FileInfo = oRow.Tag
                    Me.mFiles.Add(ofile)
                Next
            End If

            Return Me.mFiles
        End Get
    End Property
    Public ReadOnly Property FileCount() As Integer
        Get
            Return Me.dgDocs.Rows.Count
        End Get
    End Property

#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

#End Region
    Public Function LoadMultiFiles(ByVal lFiles As List(Of String), ByRef erMsg As String) As Boolean
        Try
            If lFiles IsNot Nothing AndAlso lFiles.Count > 0 Then
                For Each ofile As String In lFiles
                    ' Stops at the first file that fails, but rows already added stay and their
                    ' events have already fired. A Nothing or empty list returns True and adds
                    ' nothing.
                    If AddFileToDataGridView(New System.IO.FileInfo(ofile), erMsg) = False Then
                        Return False
                    End If
                Next
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function
    Public Sub ClearFiles()
        ' Clears the rows without raising FileRemoved or ListChanged, so listeners are not told
        ' the list was emptied.
        mFiles = New List(Of System.IO.FileInfo)
        Me.dgDocs.Rows.Clear()
    End Sub
    Private Function AddNew(ByRef erMsg As String) As Boolean
        Try

            'call the open dialog and set the result to our OFD object.
            If Me.ofd.ShowDialog() = DialogResult.OK Then
                ' If the dialog is cancelled, nothing is loaded and AddNew still returns True.
                If Me.LoadMultiFiles(Me.ofd.FileNames.ToList, erMsg) = False Then
                    Return False
                End If

            End If

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function
    Private Function AddFileToDataGridView(ByVal file As System.IO.FileInfo, ByRef erMsg As String) As Boolean
        Try
            Dim newRow As New ControlsLib.DJDataGridViewRow
            newRow.Tag = file
            ' The cell values (path, then size) fill the grid's columns in order, so a change to
            ' the column order must be matched in AddFileDGVRArray.
            newRow.CreateCells(Me.dgDocs, AddFileDGVRArray(file))
            Me.dgDocs.Rows.Add(newRow)
            ' Both events fire once per file, so loading three files raises ListChanged three
            ' times.
            RaiseEvent FileAdded(file)
            RaiseEvent ListChanged()
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    Private Function AddFileDGVRArray(ByVal file As System.IO.FileInfo) As Object()

        Return New ArrayList(New Object() {file.FullName,
                                        GetFileSize(file)}).ToArray(GetType(Object))

    End Function
    Private Function GetFileSize(ByVal file As System.IO.FileInfo) As String
        ' A missing file and an empty file both show "N/A" rather than a size.
        If file.Exists = False Then
            Return "N/A"
        ElseIf file.Length = 0 Then
            Return "N/A"
        Else

            'figures out the file size
            Dim lFileSize As ULong = file.Length
            Try

                ' Uses 1024-based units. For example, 1536 bytes falls in the 1024 to 1048575
                ' case, and 1536 / 1024 = 1.5 gives "1.50 KB", while 3221225472 bytes gives "3.00
                ' GB".
                Select Case lFileSize
                    Case Is >= 1099511627776

                        'Terabytes
                        Return FormatNumber((lFileSize / 1099511627776.0), 2) & " TB"

                    Case 1073741824 To 1099511627775

                        'Gigabytes
                        Return FormatNumber((lFileSize / 1073741824.0), 2) & " GB"
                    Case 1048576 To 1073741823

                        'Megabytes
                        Return FormatNumber((lFileSize / 1048576.0), 2) & " MB"
                    Case 1024 To 1048575

                        'Kilobytes
                        Return FormatNumber((lFileSize / 1024.0), 2) & " KB"
                    Case 0 To 1023

                        'Bytes
                        Return FormatNumber(CDbl(lFileSize), 2) & " bytes"
                    Case Else
                        Return "N/A"
                End Select

            Catch ex As Exception
                Return "N/A"
            End Try
        End If
    End Function
    Private Function RemoveFiles(ByRef erMsg As String) As Boolean
        Try
            If Me.dgDocs.SelectedRows.Count > 0 Then
                For Each orow In Me.dgDocs.SelectedRows
                    Dim ofile As System.IO.FileInfo = orow.Tag
                    Me.dgDocs.Rows.Remove(orow)
                    ' The FileInfo is taken from the Tag before the row is removed, so listeners
                    ' receive it. ListChanged is raised once, after the loop, and only when a row
                    ' was selected.
                    RaiseEvent FileRemoved(ofile)
                Next
                RaiseEvent ListChanged()
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
#Region "Form Events"
    ''' <summary>
    ''' The filter must use the open-file dialog's "description|pattern" format and only takes
    ''' effect when the dialog is next shown.
    ''' </summary>
    Public Sub SetOFDFileFilter(sFilter As String)
        Me.ofd.Filter = sFilter
    End Sub
    Private Sub ucDocumentsGeneral_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub
    Private Sub bbiAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAdd.ItemClick
        Dim erMsg As String = ""
        If AddNew(erMsg) = False Then
            ' Each button and menu handler has the same pattern: run the action and show any error
            ' text with the brand name as the title.
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub
    Private Sub bbiDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDelete.ItemClick
        Dim erMsg As String = ""
        If RemoveFiles(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub
    Private Sub cmMainAdd_Click(sender As Object, e As EventArgs) Handles cmMainAdd.Click
        Dim erMsg As String = ""
        If AddNew(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub
    Private Sub cmMainDelete_Click(sender As Object, e As EventArgs) Handles cmMainDelete.Click
        Dim erMsg As String = ""
        If RemoveFiles(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub
    Private Sub cmMain_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmMain.Opening
        ' The menu's delete item is enabled only when rows are selected. The toolbar delete has no
        ' such check, but RemoveFiles does nothing when no row is selected.
        Me.cmMainDelete.Enabled = Me.dgDocs.SelectedRows.Count > 0
    End Sub

#End Region
End Class
