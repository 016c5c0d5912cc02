' Holds application-wide settings and shared resources: display names and feature flags as public
' fields, a data-access object created on demand, a private font collection loaded from embedded
' resources, and helpers that export Word documents to PDF through Office interop. Fonts loaded by
' GetFont live in unmanaged buffers that stay allocated until Dispose, which disposes the
' collection first and then frees every buffer. The data object is created on the first read of DT
' and is released only by KillDT, after which the next read builds a new one. The folder-path
' property asks the user for a folder when the roaming profile folder cannot be used.
Imports System.Drawing.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Linq.Expressions
Imports Microsoft.Office.Interop.Word
Imports Microsoft.Office.Interop
Imports CaliberData
Imports StaticObjects
Imports AlmeVo.Globals

''' <summary>
''' Owns unmanaged font memory, so callers must call Dispose once they no longer draw with the
''' loaded fonts.
''' </summary>
Public Class MiniGlobals
    Implements IDisposable

    Public gUnitNameSingular As String = "Unit"
    Public gUnitNamePlural As String = "Units"
    ''' <summary>
    ''' Backing field for DT; it stays Nothing until DT is first read or assigned, and KillDT sets
    ''' it back to Nothing.
    ''' </summary>
    Dim mDT As CaliberData.Data
    ''' <summary>
    ''' Shared across GetFont calls: each call adds its fonts to this same collection and returns
    ''' it.
    ''' </summary>
    Public pfc As New PrivateFontCollection()
    ''' <summary>
    ''' Addresses of the unmanaged font copies; they must outlive pfc, because a memory font reads
    ''' its data from this memory while the collection is in use.
    ''' </summary>
    Private fontBuffers As New System.Collections.Generic.List(Of IntPtr)
    ''' <summary>
    ''' Built once when the object is created, from the roaming application-data folder plus a
    ''' subfolder; nothing here checks that the folder exists or creates it.
    ''' </summary>
    Public globalUserItemsPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\"
    Public gUsePaylease As Boolean = False
    Public gMGMTCOName As String = ""
    Public gMgmtCoState As String = ""
    Public gMgmtCOAlwaysGenerateNewMatters As Boolean = True
    Public gMgmtCoTrackInsurance As Boolean = False
    ''' <summary>
    ''' Private; read and written only through NoInsuranceIsExpired.
    ''' </summary>
    Private gMGMTCoNoInsuranceIsExpiredInsurance As Boolean = False
    Public gMgmtCoAllowCorpAccounting As Boolean = False
    Public gMgmtCoPostingDaysLimit As Integer = 0
    Public gCustomerId As Integer = 0
    Public gEnableThirdPartyVendorPayments As Boolean = False
    Public gUseInteropExcelReader As Boolean = False
    Public gClientDashboardEnhanced As Boolean = False
    Public gCaliberAccountDashboardEnhancements As Boolean = False
    Public gCaliberEnhancedDelinquencies As Boolean = False
    Public gEnhancedACHRun As Boolean = False
    Public gEnhancedReverseTransactions As Boolean = False
    Public gEnhancedBillingPosting As Boolean = False
    Public gOnlyShowLast4Digits As Boolean = True
    Dim gPathByUser As Boolean = False

    Public ReadOnly Property UnifiedPathSet As Boolean
        Get
            Return gPathByUser
        End Get
    End Property

    Public Property NoInsuranceIsExpired As Boolean
        Set(value As Boolean)
            gMGMTCoNoInsuranceIsExpiredInsurance = value
        End Set
        Get
            Return gMGMTCoNoInsuranceIsExpiredInsurance
        End Get
    End Property
    ''' <summary>
    ''' Resolves the roaming application-data folder, or a folder the user picks when that one is
    ''' unusable, then makes sure the subfolder exists under it and returns that path with a
    ''' trailing backslash. A cancelled dialog, an exception or a failed log write each lead to an
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property UnifiedUserItemsPath_OLD() As String
        Get
            Try
                Dim UserItemsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                If UserItemsPath Is Nothing OrElse UserItemsPath = "" OrElse Not System.IO.Directory.Exists(UserItemsPath) Then
                    ' In VB, Nothing compares equal to an empty string, so this logs only when a
                    ' non-empty path came back but the folder is missing.
                    If UserItemsPath <> "" Then
                        Dim ErrorText As String = ""
                        If Not DT.InsertError(Classes.Enums.ErrorLogTypes.Debug, "Returned Path for Environment.SpecialFolder.ApplicationData: " & System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData).ToString, ErrorText) Then
                            ' If the debug entry cannot be written, the error text is shown and
                            ' the folder picker is never offered.
                            MsgBox(ErrorText, MsgBoxStyle.Exclamation, gBrandName)
                            Return ""
                        End If
                    End If
                    MsgBox("Caliber is unable to access a roaming profile. You will now be prompted to provide an alternative folder.", MsgBoxStyle.Exclamation, gBrandName)
                    Using FBD As New FolderBrowserDialog
                        FBD.Description = "Select a folder:"
                        FBD.SelectedPath = "C:\"
                        FBD.ShowNewFolderButton = True
                        If FBD.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                            UserItemsPath = FBD.SelectedPath
                        End If
                    End Using
                End If
                ' Example: a picked folder D:\Data gives D:\Data\ plus the subfolder and a
                ' trailing backslash, and the subfolder is created first if it is absent.
                If System.IO.Directory.Exists(UserItemsPath) Then
                    If Not (IO.Directory.Exists(UserItemsPath & "\Caliber\")) Then System.IO.Directory.CreateDirectory(UserItemsPath & "\Caliber\")
                    Return UserItemsPath & "\Caliber\"
                End If
                Return ""
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Exclamation, gBrandName)
                Return ""
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Creates the data object on first read; assigning a new one replaces it without disposing the
    ''' previous one.
    ''' </summary>
    Public Property DT As CaliberData.Data
        Get
            If mDT Is Nothing Then
                mDT = New CaliberData.Data()
            End If
            Return mDT
        End Get
        Set(value As CaliberData.Data)
            mDT = value
        End Set
    End Property

    ''' <summary>
    ''' Disposes and clears the data object so the next DT read creates a fresh one; it does nothing
    ''' when no object exists.
    ''' </summary>
    Public Sub KillDT()
        If mDT IsNot Nothing Then
            mDT.Dispose()
            mDT = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Each name in FontResource is read from this assembly's embedded resources, copied into
    ''' unmanaged memory, and added both to pfc and to GDI's per-process font table.
    ''' </summary>
    Public Function GetFont(ByVal FontResource() As String) As PrivateFontCollection
        Dim namespac As String = Reflection.Assembly.GetExecutingAssembly.GetName.Name.ToString
        'If the assembly name has been changed to Common_Objects from CommonObjects then change the namespace value to 'Common_Objects'
        If namespac = "CommonObjects" Then
            namespac = "Common_Objects"
        End If

        Dim strm As IO.Stream

        For i As Integer = 0 To FontResource.GetUpperBound(0)

            strm = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(namespac & "." & FontResource(i))
            ' The whole resource is read into one array because AddMemoryFont needs the font as a
            ' single contiguous block of memory.
            Dim data As Byte() = New Byte(CInt(strm.Length) - 1) {}
            strm.Read(data, 0, Int(CInt(strm.Length)))
            strm.Dispose()
            ' The size of a Byte is 1, so this allocates exactly data.Length bytes.
            Dim buffer As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(GetType(Byte)) * (data.Length))
            System.Runtime.InteropServices.Marshal.Copy(data, 0, buffer, data.Length)
            pfc.AddMemoryFont(buffer, data.Length)

            'add the following code so that windows installed fonts are available to code
            Dim numFonts As Integer = 1
            Try ' GDI's own call: where gdi32 lacks it (Mono), the font stays in the private collection alone
                AddFontMemResourceEx(buffer, data.Length, 0, numFonts)
            Catch ex As TypeLoadException
                ' Not logged, as no Catch in this file logs: under Mono every font load lands here, and the callers draw with pfc.
            End Try
            ' The buffer is kept rather than freed here, since pfc and GDI keep using this memory;
            ' Dispose frees it.
            fontBuffers.Add(buffer)
        Next
        ' Returns the shared collection, which also holds the fonts from earlier calls.
        Return pfc
    End Function
    ''' <summary>
    ''' Exports an already open Word document to PDF at filename. The export is optimized for print,
    ''' covers the whole document content, includes Word bookmarks, structure tags and bitmaps for
    ''' missing fonts, and is not PDF/A. Returns False when WordDoc is Nothing or the export throws,
    ''' and the document is left open.
    ''' </summary>
    Public Function ConvertWordDocToPDF(ByVal WordDoc As Microsoft.Office.Interop.Word.Document, ByVal filename As String) As Boolean
        Dim ExportsfileName As String = filename
        Dim ExportsExportFormat As Microsoft.Office.Interop.Word.WdExportFormat = Microsoft.Office.Interop.Word.WdExportFormat.wdExportFormatPDF
        Dim ExportsOpenAfterExport As Boolean = False
        Dim ExportsOptimizeFor As Microsoft.Office.Interop.Word.WdExportOptimizeFor = Microsoft.Office.Interop.Word.WdExportOptimizeFor.wdExportOptimizeForPrint
        Dim ExportsRange As Microsoft.Office.Interop.Word.WdExportRange = Microsoft.Office.Interop.Word.WdExportRange.wdExportAllDocument
        ' From and To are ignored because the range is the whole document.
        Dim ExportsFrom As Integer = 0
        Dim ExportsTo As Integer = 0
        Dim ExportsItem As Microsoft.Office.Interop.Word.WdExportItem = Microsoft.Office.Interop.Word.WdExportItem.wdExportDocumentContent
        Dim ExportsIncludeDocProps As Boolean = True
        Dim ExportsKeepIRM As Boolean = True
        Dim ExportsCreateBookmarks As Microsoft.Office.Interop.Word.WdExportCreateBookmarks = Microsoft.Office.Interop.Word.WdExportCreateBookmarks.wdExportCreateWordBookmarks
        Dim ExportsDocStructureTags As Boolean = True
        Dim ExportsBitmapMissingFonts As Boolean = True
        Dim ExportsUseISO19005_1 As Boolean = False
        Try
            If WordDoc IsNot Nothing Then
                WordDoc.ExportAsFixedFormat(ExportsfileName, ExportsExportFormat, ExportsOpenAfterExport, ExportsOptimizeFor, ExportsRange, ExportsFrom, ExportsTo, ExportsItem, ExportsIncludeDocProps, ExportsKeepIRM, ExportsCreateBookmarks, ExportsDocStructureTags, ExportsBitmapMissingFonts, ExportsUseISO19005_1)
                ConvertWordDocToPDF = True
            End If
        Catch ex As Exception
            ConvertWordDocToPDF = False
        End Try

    End Function
    ''' <summary>
    ''' Opens a new document based on DocPath in oApp, then exports it with the same settings as the
    ''' other overload. When oApp is Nothing, a Word instance is created and handed back through
    ''' ByRef so the caller can reuse it or quit it.
    ''' </summary>
    Public Function ConvertWordDocToPDF(ByVal DocPath As String, ByRef oApp As Microsoft.Office.Interop.Word.Application, ByVal filename As String) As Boolean

        Dim WordDoc As Microsoft.Office.Interop.Word.Document = Nothing
        If oApp Is Nothing Then oApp = New Microsoft.Office.Interop.Word.Application()

        ' Documents.Add treats DocPath as a template, so the source file itself is not changed.
        ' This call sits outside the Try, so a failure here reaches the caller.
        WordDoc = oApp.Documents.Add(DocPath)
        Dim ExportsfileName As String = filename

        Dim ExportsExportFormat As Microsoft.Office.Interop.Word.WdExportFormat = Microsoft.Office.Interop.Word.WdExportFormat.wdExportFormatPDF
        Dim ExportsOpenAfterExport As Boolean = False
        Dim ExportsOptimizeFor As Microsoft.Office.Interop.Word.WdExportOptimizeFor = Microsoft.Office.Interop.Word.WdExportOptimizeFor.wdExportOptimizeForPrint
        Dim ExportsRange As Microsoft.Office.Interop.Word.WdExportRange = Microsoft.Office.Interop.Word.WdExportRange.wdExportAllDocument
        Dim ExportsFrom As Integer = 0
        Dim ExportsTo As Integer = 0
        Dim ExportsItem As Microsoft.Office.Interop.Word.WdExportItem = Microsoft.Office.Interop.Word.WdExportItem.wdExportDocumentContent
        Dim ExportsIncludeDocProps As Boolean = True
        Dim ExportsKeepIRM As Boolean = True
        Dim ExportsCreateBookmarks As Microsoft.Office.Interop.Word.WdExportCreateBookmarks = Microsoft.Office.Interop.Word.WdExportCreateBookmarks.wdExportCreateWordBookmarks
        Dim ExportsDocStructureTags As Boolean = True
        Dim ExportsBitmapMissingFonts As Boolean = True
        Dim ExportsUseISO19005_1 As Boolean = False
        Try
            If WordDoc IsNot Nothing Then
                WordDoc.ExportAsFixedFormat(ExportsfileName, ExportsExportFormat, ExportsOpenAfterExport, ExportsOptimizeFor, ExportsRange, ExportsFrom, ExportsTo, ExportsItem, ExportsIncludeDocProps, ExportsKeepIRM, ExportsCreateBookmarks, ExportsDocStructureTags, ExportsBitmapMissingFonts, ExportsUseISO19005_1)
                ConvertWordDocToPDF = True
            End If
        Catch ex As Exception
            ConvertWordDocToPDF = False
        Finally
            ' The new document is closed without saving on every path through the Try; an error
            ' while closing is ignored, so it cannot replace the export result.
            Try
                WordDoc.Close(False)
            Catch ex As Exception

            End Try

        End Try

    End Function
#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Guards against disposing twice. The collection is disposed before its backing buffers
        ' are freed, since it reads font data from them.
        If Not Me.disposedValue Then
            If disposing Then
                pfc.Dispose()
                For Each b As IntPtr In fontBuffers
                    System.Runtime.InteropServices.Marshal.FreeHGlobal(b)
                Next
                fontBuffers.Clear()
            End If
        End If
        ' Set even when disposing is False, so the unmanaged buffers are freed only through a
        ' Dispose(True) call.
        Me.disposedValue = True
    End Sub


    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Public entry point; it runs the managed cleanup path, which is the one that frees the
        ' font memory.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
