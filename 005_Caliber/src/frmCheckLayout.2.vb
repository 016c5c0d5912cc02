' Holds the check-layout form's shared state and its construction and disposal. Field initializers
' run at construction and load three embedded bitmaps from the assembly's manifest resources,
' create a PrintDocument and a header rectangle, build a fixed set of fonts, and set loading flags
' and position offsets. Dispose releases designer components before the base form.
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid.Columns

Partial Public Class frmCheckLayout
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer

    Dim breLogo As Bitmap = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Caliber.bre.gif"))
    ''' <summary>
    ''' If a resource name is missing from the assembly, GetManifestResourceStream returns Nothing
    ''' and the Bitmap constructor throws, so the form cannot be constructed.
    ''' </summary>
    Dim sigjd As Bitmap = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Caliber.johndoe.gif"))
    Dim sigmw As Bitmap = New Bitmap(Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Caliber.paulgreen.gif"))
    Dim doc As New PrintDocument
    Dim res As Integer = 304
    Dim rectHeader As New Rectangle(75, 75, 2400, 45)

#Region "Fonts"
    Dim fntClientName As New Font("Arial", 12, FontStyle.Bold)
    Dim fntClientPhone As New Font("Arial", 10, FontStyle.Regular)
    Dim fntClientAddress As New Font("Arial", 10, FontStyle.Regular)
    ''' <summary>
    ''' If this font family is not installed, GDI+ substitutes a default family instead of failing.
    ''' </summary>
    Dim fntCheckNumber As New Font("OCRb", 18, FontStyle.Regular)
    Dim fntDate As New Font("Tahoma", 12, FontStyle.Regular)
    Dim fntAddressee As New Font("Tahoma", 16, FontStyle.Regular)
    Dim fntAmount As New Font("OCRb", 12, FontStyle.Bold)
    Dim fntAmountText As New Font("OCRb", 12, FontStyle.Bold)
    Dim fntMailingAddress As New Font("Microsoft Sans Serif", 12, FontStyle.Regular)
    Dim fntMemo As New Font("Arial", 10, FontStyle.Regular)
    Dim fntHeader As New Font("Arial", 10, FontStyle.Regular)
    Dim fntRows As New Font("Arial", 8, FontStyle.Regular)
#End Region

    Dim bIsLoading As Boolean = True
    Dim bTopItemChecked As Integer = -1
    Dim bColumnItemChecked As Integer = -1
    Dim pfc As New Drawing.Text.PrivateFontCollection

    ''' <summary>
    ''' These offsets all start at zero, so positions begin unshifted.
    ''' </summary>
    Dim mAddresseeUpDown As Integer = 0
    Dim mAddresseeLeftRight As Integer = 0
    Dim mWrittenAmountUpDown As Integer = 0
    Dim mWrittenAmountLeftRight As Integer = 0

    Dim bSetAddressee As Boolean = False
    Dim bSetWrittenAmount As Boolean = False

    Dim mVoidAfterText = ""

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block runs base disposal even if disposing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not from the finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
