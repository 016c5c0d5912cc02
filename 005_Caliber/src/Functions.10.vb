' Sizes and saves DevExpress grid layouts, checks the registry for Word and Excel, merges a letter
' PDF with a statement PDF, and wraps chart-of-accounts import SQL so that accounts it
' soft-deletes can be revived. Grid layouts go to one XML file per form and view under
' gUserSettingsPath; SetGridViewSettings writes it and GetGridViewSettings reads it back using the
' same name pattern. The Office check builds its warning text through
' CreateMsOfficeMissingAppsMessage only when a program is absent. The merge helper reports failure
' through its return value and eMsg, and the SQL helper only returns text for the caller to run.
Imports AlmeVo.xNullFunctions
Imports System.Reflection
Imports AlmeVo
Imports System.IO
Imports Microsoft.Win32

Partial Module Functions

    ''' <summary>
    ''' Progress callback signature taking the count done so far and the total to do.
    ''' </summary>
    Public Delegate Sub ConvertTemplateStatusChangedEventHandler(count As Integer, total As Integer)

    ''' <summary>
    ''' Progress callback signature taking the position of the document just merged and the total to
    ''' merge.
    ''' </summary>
    Public Delegate Sub DocumentMergedEventHandler(index As Integer, total As Integer)

#Region "Grid View Ops"

    ''' <summary>
    ''' Sums each visible column's best width plus the margin, then turns on ColumnAutoWidth only
    ''' when the view is wider than that sum. For example, columns of 100, 120 and 80 with vertical
    ''' lines give 303, so a 400px view stretches the columns while a 300px view keeps the best
    ''' widths and scrolls. If the loop throws, the partial sum reached so far is compared instead.
    ''' </summary>
    Public Sub AdjustColumnBestFit(ByRef view As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim totalWidth As Integer = 0

        ' Since this function is used frequently (after setting view.OptionsView.ShowVerticalLines to true/false),
        ' to preserve performance, add a 1px margin only if VerticalLines are on
        Dim margin As Integer = If(view.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False, 1, 0)

        ' Try/Catch needed to handle bug during resizing of the Form.
        ' Incoherent NullReferenceException that could not be reproduced occasionally popped up
        Try
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In DirectCast(view.VisibleColumns, IEnumerable)
                totalWidth += col.GetBestWidth() + margin
            Next
        Catch ex As Exception

        End Try

        ' Setting AutoWidth to True when TotalWidth < ViewWidth will cause the horiz scrollbar
        ' to be visible and halved until resized to the full viewable width of the view
        view.OptionsView.ColumnAutoWidth = view.ViewRect.Width > totalWidth
    End Sub

#End Region

#Region "Grid Settings"

    Public Sub GetGridViewSettings(ByRef gv As DevExpress.XtraGrid.Views.Grid.GridView, form As String)
        Dim path As String = IO.Path.Combine(gUserSettingsPath, "ViewSettings")
        ' The name joins the form name and the view's Name, e.g. form "frmA" and view "gv1" give
        ' frmA_gv1_ViewSettings.xml; SetGridViewSettings must build the same name for a saved
        ' layout to be found.
        Dim file As String = form & "_" & gv.Name & "_ViewSettings.xml"
        Dim fileName As String = IO.Path.Combine(path, file)
        ' With no saved file the view keeps whatever layout it already has.
        If IO.File.Exists(fileName) = True Then gv.RestoreLayoutFromXml(fileName)
    End Sub

    Public Sub SetGridViewSettings(ByRef gv As DevExpress.XtraGrid.Views.Grid.GridView, form As String)
        Dim path As String = IO.Path.Combine(gUserSettingsPath, "ViewSettings")
        Dim file As String = form & "_" & gv.Name & "_ViewSettings.xml"
        Dim fileName As String = IO.Path.Combine(path, file)
        ' Creates the ViewSettings folder on the first save so the layout file has somewhere to
        ' go.
        If IO.Directory.Exists(path) = False Then IO.Directory.CreateDirectory(path)
        gv.SaveLayoutToXml(fileName)
    End Sub

#End Region

#Region "Microsoft Office check"

    ''' <summary>
    ''' Returns True only when both Word.Application and Excel.Application have a CurVer key under
    ''' HKEY_CLASSES_ROOT, and each key is closed as soon as its presence is noted. Otherwise it
    ''' returns False, first showing a warning that names the missing programs unless showWarning is
    ''' False.
    ''' </summary>
    Public Function CheckMicrosoftOfficePresence(Optional showWarning As Boolean = True) As Boolean
        Dim wordKey As RegistryKey = Registry.ClassesRoot.OpenSubKey("Word.Application\\CurVer")
        Dim isWordPresent As Boolean = (wordKey IsNot Nothing)
        wordKey?.Close()
        Dim excelKey As RegistryKey = Registry.ClassesRoot.OpenSubKey("Excel.Application\\CurVer")
        Dim isExcelPresent As Boolean = (excelKey IsNot Nothing)
        excelKey?.Close()

        If isWordPresent AndAlso isExcelPresent Then Return True

        If showWarning Then
            MessageBox.Show(CreateMsOfficeMissingAppsMessage(isWordPresent, isExcelPresent),
                            "Missing Microsoft Office applications",
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        Return False
    End Function

    ''' <summary>
    ''' Covers three cases: Word missing alone gives "Microsoft Word is missing...", Excel missing
    ''' alone gives "Microsoft Excel is missing...", and both missing gives "Both Microsoft Word and
    ''' Microsoft Excel are missing...". The install request repeats the same name. Any call with
    ''' Word present names Excel, so this is only meaningful when at least one program is absent.
    ''' </summary>
    Private Function CreateMsOfficeMissingAppsMessage(isWordPresent As Boolean, isExcelPresent As Boolean) As String
        Dim missingOfficeApp As String
        Dim IsAreParam As String
        Dim bothPrefix As String = String.Empty

        If Not isWordPresent Then
            If Not isExcelPresent Then
                bothPrefix = "Both "
                missingOfficeApp = "Microsoft Word and Microsoft Excel"
                IsAreParam = "are"
            Else
                missingOfficeApp = "Microsoft Word"
                IsAreParam = "is"
            End If
        Else
            missingOfficeApp = "Microsoft Excel"
            IsAreParam = "is"
        End If

        Return $"{bothPrefix}{missingOfficeApp} {IsAreParam} missing from the system, and certain features of Caliber will not be available or will behave unexpectedly.{vbCrLf}{vbCrLf}Please ask your administrator to install {missingOfficeApp}."
    End Function

#End Region

#Region "Document Merging"

    ''' <summary>
    ''' Returns "" when the letter file is absent and the letter's own path when only the statement
    ''' is absent. Otherwise it returns the path of a new merged file. On any exception it fills
    ''' eMsg and returns "", and eMsg is left untouched on success.
    ''' </summary>
    Public Function MergeLetterAndStatementPDF(letterPdfPath As String, statementPdfPath As String, ByRef eMsg As String) As String
        Try
            ' Handle null/empty paths
            If String.IsNullOrEmpty(letterPdfPath) OrElse Not File.Exists(letterPdfPath) Then
                Return ""
            End If

            If String.IsNullOrEmpty(statementPdfPath) OrElse Not File.Exists(statementPdfPath) Then
                Return letterPdfPath
            End If

            ' Now both are valid, proceed with merging
            Dim collatedFileName As String = Caliber.Globals.gUserSettingsPath + "temp\" + Guid.NewGuid.ToString + ".pdf"
            Dim documents As EO.Pdf.PdfDocument() = New EO.Pdf.PdfDocument() {New EO.Pdf.PdfDocument(letterPdfPath),
                                                                              New EO.Pdf.PdfDocument(statementPdfPath)} ' the order of the files will be determined by the order of the files in the array

            ' Letter pages come first and statement pages follow, matching the array order.
            EO.Pdf.PdfDocument.Merge(documents).Save(collatedFileName)

            Return collatedFileName
        Catch ex As Exception
            eMsg = "Failed to collate letter and statement: " & ex.Message
            Return ""
        End Try
    End Function

#End Region

#Region "COA Import Checks"

    ''' <summary>
    ''' Builds one T-SQL batch. It first records the client's active account IDs in a table variable
    ''' and then runs ImportSQL. Afterwards it sets IsDeleted back to 0, stamped with the current
    ''' user's RefID, on each recorded account that the import left deleted with ModifiedBy -2000.
    ''' An account is skipped when an active account for the same client already has the same number
    ''' and name. The table variable lives only for the batch, so the whole string must run as one
    ''' batch.
    ''' </summary>
    Public Function WrapCOAImportPreservingExistingAccounts(ImportSQL As String, TargetClientID As Integer) As String
        Return "DECLARE @PreExistingAccounts TABLE (AccountID int PRIMARY KEY)" & vbCrLf &
            "INSERT INTO @PreExistingAccounts (AccountID) SELECT AccountID FROM Accounts WHERE ClientID = " & TargetClientID & " AND IsDeleted = 0" & vbCrLf &
            ImportSQL & vbCrLf &
            "UPDATE ac SET IsDeleted = 0, LastModified = getdate(), ModifiedBy = " & SharedObjects.Globals.gUsr.RefID & " FROM Accounts ac " &
            "INNER JOIN @PreExistingAccounts pe ON pe.AccountID = ac.AccountID WHERE ac.IsDeleted = 1 AND ac.ModifiedBy = -2000 AND " &
            "NOT EXISTS (SELECT 1 FROM Accounts a WHERE a.ClientID = ac.ClientID AND a.AccountNumber = ac.AccountNumber AND a.AccountName = ac.AccountName AND a.IsDeleted = 0)"
    End Function

#End Region

End Module
