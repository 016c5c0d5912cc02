' Hosts a documents control for the current client: LoadForm fills it, the Load handler puts its
' toolbar at the bottom, and the first focus event clears its selection. Every method uses the
' same wrapper: it logs entry, times the work with a Stopwatch, logs and rethrows any exception,
' and logs the elapsed milliseconds in Finally. Events raised by the control come back to this
' form. DisplayNote hands a note ID to the Notes toolbox on the main form. ForceSave saves or
' deletes a document, updates its WebDocs row, then reloads the list.
Imports System.Reflection
Imports CaliberDocuments.ucDocuments
Imports CaliberData

Public Class frmDocuments

#Region "Private Properties"


    ''' <summary>
    ''' Starts True and is cleared on the first focus event, so the selection is cleared only once
    ''' for each form instance.
    ''' </summary>
    Private bIsFirst As Boolean = True

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Public entry point for filling the control. A failure in LoadDocuments is logged both there
    ''' and here before it reaches the caller.
    ''' </summary>
    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            LoadDocuments()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Although named for activation, this handler is wired to GotFocus.
    ''' </summary>
    Private Sub frmDocuments_Activated(sender As Object, e As EventArgs) Handles Me.GotFocus
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Later focus events skip this block, so a selection the user makes afterwards is
            ' kept.
            If bIsFirst Then
                bIsFirst = False
                Me.uDocs.ClearSelection()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Me.uDocs.ToolbarLocation = Locations.Bottom

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    Private Sub LoadDocuments()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' With no current client the control is not loaded and keeps whatever it already
            ' shows.
            If gCore.CurrentClient IsNot Nothing Then
                Me.uDocs.LoadControl(gCore.CurrentClient, gUsr, DT, gMgmtCO.UseCaliberWeb2, True)
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    Private Sub uDocs_DisplayNote(ByVal NoteID As Integer, ByVal srcType As AlmeVo.Enums.NoteTypes) Handles uDocs.DisplayNote
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {NoteID, srcType}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' A note can be opened only while "Notes" is among the client dashboard's visible
            ' toolboxes. Otherwise the user is asked to open that toolbox and nothing else
            ' happens.
            If fMain.uAdmin.uClient.VisibleToolboxes.Contains("Notes") Then
                fMain.uAdmin.uClient.fNT.OpenNote_THREADSAFE(NoteID)
            Else
                MsgBox("You must have the Notes toolbox open on the dashboard in order to display this document (which is attached to a note).  Please open the Notes toolbox and then try again.", MsgBoxStyle.Exclamation, "Notes Toolbox Not Open")
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

    Private Sub uDocs_ForceSave(ByRef doc As CommonClasses.Document) Handles uDocs.ForceSave
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Dashboard Toolboxes.Documents", New Object() {doc}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim Err As String = ""
            Dim sSQL As String = ""
            ' Created and Modified documents are saved and Deleted ones are deleted. Any other
            ' state skips straight to the reload below.
            If doc.State = AlmeVo.Enums.ObjectStates.Created Or doc.State = AlmeVo.Enums.ObjectStates.Modified Then
                If Not doc.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), Err) Then
                    MsgBox("The document could not be saved." & vbCrLf & vbCrLf & Err, MsgBoxStyle.Exclamation, "Save Failed")
                    ' Returning on failure skips the web-record update and the reload, but Finally
                    ' still logs the timing.
                    Return
                End If
                ' A web record is kept only when all three conditions hold. For example, a
                ' document with DisplayOnWeb set but WebCategoryID 0 goes to the Else branch, and
                ' its WebDocs row for this client is flagged deleted.
                If doc.DisplayOnWeb And gMgmtCO.UseCaliberWeb2 And doc.WebCategoryID > 0 Then
                    ' Builds the EXEC text by concatenating the document ID, client ID and
                    ' category ID, with the last argument fixed at 0.
                    sSQL = "EXEC SaveWebDocRecord " & xNullFunctions.iNull(doc.ID) & ", " & xNullFunctions.iNull(gCore.CurrentClient.ClientID) & ", " & xNullFunctions.iNull(doc.WebCategoryID) & ", 0"
                    DT.ExecuteSQL(sSQL, Err, Nothing)
                Else
                    ' Flags rather than removes rows, and only those matching both this document
                    ' and the current client.
                    sSQL = "UPDATE WebDocs SET IsDeleted = 1 WHERE DocID = " & xNullFunctions.iNull(doc.ID) & " AND ClientID = " & xNullFunctions.iNull(gCore.CurrentClient.ClientID)
                    DT.ExecuteSQL(sSQL, Err, Nothing)
                End If
            ElseIf doc.State = AlmeVo.Enums.ObjectStates.Deleted Then
                ' A deletion failure is reported with the message from Delete and, like a save
                ' failure, leaves the list unreloaded.
                If Not doc.Delete(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), Err) Then
                    MsgBox("The document could not be deleted." & vbCrLf & vbCrLf & Err, MsgBoxStyle.Exclamation, "Delete Failed")
                    Return
                End If
            End If

            ' Reloads the list after every successful save or delete. With no current client, the
            ' list is left as it was.
            LoadDocuments()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Dashboard Toolboxes.Documents")
        End Try
    End Sub

#End Region

End Class
