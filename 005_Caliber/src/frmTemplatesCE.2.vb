' Holds the form's shared state fields together with its construction and disposal: the
' constructor builds the designer controls, and Dispose releases the designer component container
' before the base form cleans up.
Imports AlmeVo.Enums
Imports AlmeVo.Functions
Imports CaliberFieldCodes
Imports CommonClasses
Imports DevExpress.XtraRichEdit
Imports DevExpress.Office.Utils
Imports DevExpress.XtraBars
Imports CaliberData
Imports Reports
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraRichEdit.Commands
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.BandedGrid.ViewInfo
Imports CaliberFieldCodes.Enums
Imports DevExpress.XtraRichEdit.Layout
Imports DevExpress.XtraRichEdit.Model
Imports CommonClasses.Structures
Imports CommonClasses.Enums
Imports System.Drawing.Printing
Imports CaliberPrinting
Imports DevExpress.XtraEditors
Imports DevExpress.Pdf

Partial Public Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer

#Region " Variables and Options "

    Dim fcc As New FieldCodeCollection
    ''' <summary>
    ''' Starts True, so the form counts as loading until some code clears it.
    ''' </summary>
    Dim bIsLoading As Boolean = True
    Dim bCancel As Boolean = False
    Dim bImSelecting As Boolean = False
    Dim bMouseDown As Boolean = False

    'drag and drop from one grid to another
    Dim bIsDragging As Boolean = False
    Dim bJustSaved As Boolean = False
    Dim bShowGroups As Boolean = False
    Dim bIsPainting As Boolean = False
    Dim highlightColor As Integer = 7

    Dim templateRTF As String = "" 'store the template rich text converted to a string
    Dim fSettings As New Settings
    Dim bLoadFailed As Boolean = False
    ''' <summary>
    ''' Starts True with an empty message, so the save state reads as successful before any save has
    ''' run.
    ''' </summary>
    Private mSaveSucceeded As Boolean = True
    Private mSaveErrorMessage As String = ""

    Dim threadError As String = ""

    Dim mColTextIndex As Integer = 0
#End Region

    ''' <summary>
    ''' Designer controls do not exist until InitializeComponent returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if releasing the components throws.
        Try
            ' Components are released only on explicit disposal; when disposing is False, as from
            ' a finalizer, managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
