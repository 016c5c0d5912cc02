' Lets the user review and change a client's PDF attachments through the ucDocs control, and hands
' back the resulting list when the dialog closes with OK. The constructor stores the caller's
' document list. On Load, that list's paths are pushed into ucDocs. On Save, the control's current
' files are rebuilt into new Document objects, which are exposed through SelectedDocuments. Cancel
' never touches the list.
Imports CommonClasses
Imports AlmeVo.Enums
Imports AlmeVo.Globals
Imports SharedObjects.Globals

Public Class frmReconciliationAttachments
    Private mClientID As Integer = 0
    Private mSelectedDocuments As New List(Of Document)

    Public ReadOnly Property SelectedDocuments As List(Of Document)
        Get
            Return mSelectedDocuments
        End Get
    End Property

    Public Sub New(ByVal iClientID As Integer, lDocs As List(Of Document))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon

        Me.mClientID = iClientID

        ' Kept by reference; GetDocuments later swaps in a new list rather than editing this one,
        ' so callers should read SelectedDocuments after OK.
        Me.mSelectedDocuments = lDocs

    End Sub
#Region "Load"
    Private Sub SetPDFFilters()

        Me.ucDocs.SetOFDFileFilter("PDF Documents|*.pdf")

    End Sub
    Private Function LoadDocuments(ByRef erMsg As String) As Boolean
        Try

            Dim lFilePaths As New List(Of String)

            ' A Nothing or empty list still reaches LoadMultiFiles, with an empty path list.
            If Not Me.mSelectedDocuments Is Nothing AndAlso Me.mSelectedDocuments.Count > 0 Then

                For Each oDoc As Document In Me.mSelectedDocuments

                    lFilePaths.Add(oDoc.DocPath)

                Next

            End If

            If Not Me.ucDocs.LoadMultiFiles(lFilePaths, erMsg) Then
                Return False
            End If

        Catch ex As Exception
            erMsg = ex.ToString
            Return False

        End Try
        Return True

    End Function
#End Region
#Region "Other Functions"
    Private Function GetDocuments(ByRef erMsg As String) As Boolean
        Try
            ' Rebuilt from scratch on every Save, so files removed in the control drop out and no
            ' earlier Document instance is reused.
            Me.mSelectedDocuments = New List(Of Document)

            If Me.ucDocs.FileCount > 0 Then

                For Each oFile As System.IO.FileInfo In Me.ucDocs.FileList

                    Dim oDoc As New Document
                    oDoc.CreatedBy = gUsr.RefID
                    oDoc.AddedBy = gUsr.FirstName & " " & gUsr.LastName
                    oDoc.DocTitle = oFile.Name
                    oDoc.DocPath = oFile.FullName
                    ' Strips the dot, so ".pdf" is stored as "pdf".
                    oDoc.Extension = oFile.Extension.Replace(".", "")

                    oDoc.State = ObjectStates.Saved
                    oDoc.ItemType = ObjectTypes.ClientGL

                    Me.mSelectedDocuments.Add(oDoc)

                Next
            End If

        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
#End Region
#Region "Control Events"
    Private Sub frmReconciliationAttachments_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetPDFFilters()

        Dim erMsg As String = ""
        If Not LoadDocuments(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
        End If
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim erMsg As String = ""
        If Not GetDocuments(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        ' Setting DialogResult closes a modally shown form; on failure the exit above keeps it
        ' open.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
#End Region
End Class
