' Handles image files dropped onto the problem's picture list. Each dropped path is checked
' against imageExtensions and wrapped as a PicRec tied to the current problem. The batch is then
' saved on a BackgroundWorker while a modal status form shows "item of total" progress, and
' pictures that save are added to lstPictures on the UI thread. Typing a caption re-saves the
' selected picture. ProblemActionShort holds one template row for display by name, and
' ClientVendor adds KB item ids and a display string to a vendor.
Imports AlmeVo
Imports AlmeVo.Enums
Imports CommonObjects
Imports Common_Objects
Imports System.ComponentModel

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub lstPictures_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstPictures.DragDrop
        ' Only file drops are handled; any other dragged data is ignored.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim MyFiles() As String
            MyFiles = e.Data.GetData(DataFormats.FileDrop)

            Dim toUploadPictures As New List(Of PicRec)

            For Each item As String In MyFiles
                ' The text after the last dot is the extension. It is matched against
                ' imageExtensions ignoring case, and a name with no dot compares its whole
                ' path.
                Dim validFile As String() = item.Split(".")
                Dim def_patterns = ", "
                Dim file_ext_arr = imageExtensions
                ' Builds the readable list for the error message. If imageExtensions held jpg, png
                ' and gif, the join gives ".jpg, .png, .gif", and replacing the last comma with "
                ' or" gives ".jpg, .png or .gif".
                Dim definitionsStr = String.Join(def_patterns, file_ext_arr.Select(Function(extension) $".{extension}"))
                Dim index As Integer = definitionsStr.LastIndexOf(",")
                definitionsStr = definitionsStr.Remove(index, 1).Insert(index, " or")
                ' One rejected file ends the whole drop: Exit Sub returns before the upload, so
                ' files already accepted in the same drop are not uploaded either.
                If imageExtensions.Contains(validFile.Last, StringComparer.OrdinalIgnoreCase) = False Then

                    Dim Message As String = $"Cannot upload the file. The file type is not allowed for '{item}'.To attach a photo, please upload a {definitionsStr} file type."
                    Dim detectedInvalidFileTitle As String = "File Type Error"
                    MessageBox.Show(Message, detectedInvalidFileTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Else
                    Dim noCaption As String
                    Dim p As New PicRec()

                    p.Path = item
                    noCaption = String.Empty
                    p.Caption = noCaption
                    p.RefType = PicRec.ReferenceTypes.MaintenanceProblem
                    ' A problem with ID 0 is saved first so the picture gets a real RefID. If that
                    ' save fails, the whole drop is abandoned.
                    If curProblem.ProblemID = 0 AndAlso Not SaveProblem(False) Then

                        Exit Sub
                    End If


                    p.RefID = curProblem.ProblemID
                    p.Type = PicRec.PicRecTypes.General
                    p.UploadPicRec = True

                    p.Author = $"{SharedObjects.Globals.gUsr.FirstName} {SharedObjects.Globals.gUsr.LastName}".Trim
                    bIsLoading = True

                    toUploadPictures.Add(p)
                End If


            Next
            If toUploadPictures.Any Then
                ' DoWork checks this flag before each file and stops the loop once it is False.
                continueUploadPicture = True

                ' Cancellation is off, so continueUploadPicture is the only way to stop the loop
                ' early.
                bwLoad = New BackgroundWorker With
                            {
                            .WorkerSupportsCancellation = False,
                            .WorkerReportsProgress = True
                            }
                bwLoad.RunWorkerAsync(toUploadPictures)
                ' fStatus is assigned after the worker starts, yet before it is used.
                ' ProgressChanged and RunWorkerCompleted are posted to this UI thread and only run
                ' once ShowDialog pumps messages.
                fStatus = New Common_Objects.frmStatus(String.Empty, True, True, False)
                ' Blocks this handler until bwLoad_RunWorkerCompleted closes the form.
                fStatus.ShowDialog()
            End If



        End If

    End Sub
    Private Delegate Sub DEL_AddObjectToList(ByVal lst As ControlsLib.TGListBox, ByVal obj As Object)
    ''' <summary>
    ''' Called from the worker thread. It calls itself again through Me.Invoke, so the add and the
    ''' selection run on the UI thread, and the worker waits until they finish. Any exception is
    ''' swallowed.
    ''' </summary>
    Private Sub AddObjectToList_THREADSAFE(ByVal lst As ControlsLib.TGListBox, ByVal obj As Object)
        Try

            If lst.InvokeRequired Then
                Dim d As New DEL_AddObjectToList(AddressOf AddObjectToList_THREADSAFE)
                Me.Invoke(d, New Object() {lst, obj})

            Else
                lst.Items.Add(obj)
                ' Each added picture becomes the selection, so the last one saved stays selected.
                lst.SelectedItem = obj

            End If
        Catch ex As Exception

        End Try

    End Sub


    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles bwLoad.DoWork
        Dim curPicRecList As List(Of PicRec) = e.Argument
        Dim sMsg As String
        sMsg = String.Empty
        ' The loop counts from 1 so i can go straight into the message, and the item is read at i
        ' - 1. For the third of five files, the message gets 3 and 5.
        For i As Integer = 1 To curPicRecList.Count
            If Not continueUploadPicture Then
                Exit For
            End If
            Dim p As PicRec = curPicRecList(i - 1)

            bwLoad.ReportProgress(0, String.Format(uploadPicturesMessage, i, curPicRecList.Count))

            ' On a failed save, sMsg carries the reason. The box is shown from the worker thread,
            ' and the loop moves on to the next picture.
            If Not p.Save(sMsg) Then

                MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

            Else
                ' The picture is listed only when its save succeeded.
                Me.AddObjectToList_THREADSAFE(Me.lstPictures, p)
            End If
        Next i

    End Sub

    Private Sub bwLoad_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles bwLoad.ProgressChanged
        ' The percentage is always 0; only the formatted text in UserState is used.
        fStatus.SetMessage(e.UserState)

    End Sub

    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        fStatus.Close()

    End Sub

    Private Sub txtPicCaption_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPicCaption.TextChanged
        ' Runs on every text change. When a picture is selected, its caption is updated and saved
        ' immediately, and the save result is not checked.
        Dim p As PicRec = lstPictures.SelectedItem
        If p IsNot Nothing Then
            Dim boxText As ControlsLib.BMMultiLineTextBox = sender
            p.Caption = boxText.Text
            Dim sMsg As String
            sMsg = String.Empty
            p.Save(sMsg)
        End If

    End Sub

End Class

''' <summary>
''' Holds a template's follow-up, fine and stage values. ToString returns the template name, so list
''' controls show that name.
''' </summary>
Public Class ProblemActionShort
    Private mTemplateName As String
    Private mFollowUpDays As Integer
    Private mFineAmount As String
    Private mAssessFine As Boolean
    Private mStageID As Integer
    Private mTemplateID As Integer
    Public Property TemplateName As String
        Get
            Return mTemplateName
        End Get
        Set(value As String)
            mTemplateName = value
        End Set
    End Property
    Public Property FollowUpDays As Integer
        Get
            Return mFollowUpDays
        End Get
        Set(value As Integer)
            mFollowUpDays = value
        End Set
    End Property
    Public Property FineAmount As String
        Get
            Return mFineAmount
        End Get
        Set(value As String)
            mFineAmount = value
        End Set
    End Property
    Public Property AssessFine As Boolean
        Get
            Return mAssessFine
        End Get
        Set(value As Boolean)
            mAssessFine = value
        End Set
    End Property
    Public Property StageID As Integer
        Get
            Return mStageID
        End Get
        Set(value As Integer)
            mStageID = value
        End Set
    End Property
    Public Property TemplateID As Integer
        Get
            Return mTemplateID
        End Get
        Set(value As Integer)
            mTemplateID = value
        End Set
    End Property
    Public Overrides Function ToString() As String
        Return mTemplateName
    End Function
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Reads the columns Name, FollowUpDays, FineAmount, AssessFine, StageID and TemplateID through
    ''' xNullFunctions, so the row's table must contain all six.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)

        mTemplateName = xNullFunctions.sNull(dr("Name"), , True)
        mFollowUpDays = xNullFunctions.iNull(dr("FollowUpDays"), , True)
        mFineAmount = xNullFunctions.sNull(dr("FineAmount"), , True)
        mAssessFine = xNullFunctions.bNull(dr("AssessFine"), , True)
        mStageID = xNullFunctions.iNull(dr("StageID"), , True)
        mTemplateID = xNullFunctions.iNull(dr("TemplateID"), , True)

    End Sub
End Class

''' <summary>
''' A vendor with a list of KB item ids and a display string made of its company name, DBA and
''' location.
''' </summary>
Public Class ClientVendor
    Inherits APClasses.Vendor

    Private mKBItemIDs As String
    Public Overrides Function ToString() As String
        ' With CompanyName "Alpha", DBA "Beta" and Location "East", this gives "Alpha (dba: Beta)
        ' - East". The DBA part is left out when it is empty or the same as the company name, and
        ' the location part is left out when it is empty.
        Return Me.CompanyName & IIf(Me.DBA <> "" And Me.DBA <> Me.CompanyName, " (dba: " & Me.DBA & ")", "") & IIf(Me.Location <> "", " - " & Me.Location, "")
    End Function
    Public Property KBItemIDs As String
        Get
            Return mKBItemIDs
        End Get
        Set(value As String)
            mKBItemIDs = value
        End Set
    End Property
    Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)
        MyBase.New(cnString, wsURLStr, cnType, UserID)
        ' KBItemIDs starts as an empty string, not Nothing.
        mKBItemIDs = ""
    End Sub

    Sub New(ByVal dr As DataRow, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As ConnectionTypes, ByVal UserID As Integer)
        MyBase.New(dr, cnString, wsURLStr, cnType, UserID)
        mKBItemIDs = ""
        ' The base constructor also receives the row; these fields are then set again from it
        ' here.
        Me.VendorID = xNullFunctions.iNull(dr("VendorID"), , True)
        Me.CompanyName = xNullFunctions.sNull(dr("CompanyName"), , True)
        Me.DBA = xNullFunctions.sNull(dr("DBA"), , True)
        Me.Location = xNullFunctions.sNull(dr("Location"), , True)
        mKBItemIDs = xNullFunctions.sNull(dr("KBItemIDs"), , True)

        ' These two columns are optional; each is read only if the row's table has it.
        ' VendorHasExpiredInsurance is True only when InsuranceStatus equals 2.
        If dr.Table.Columns.Contains("InsuranceStatus") Then
            Me.VendorHasExpiredInsurance = xNullFunctions.iNull(dr("InsuranceStatus"), , True) = 2
        End If

        If dr.Table.Columns.Contains("InsuranceExempt") Then
            Me.InsuranceExempt = xNullFunctions.bNull(dr("InsuranceExempt"), , True)
        End If
    End Sub

End Class
