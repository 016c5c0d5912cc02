' Supports a bank reconciliation form: a document button whose count badge is painted over it,
' per-user view settings kept in a binary file, and the data types behind the reconciliation
' lists. ReconciliationItem reads one transaction from a DataRow and paints itself as a two-line
' card inside its own rectangle, so SizeRectangle must run and the caller must then place the
' rectangle before Paint is called. ReconciliationDepositSlip groups items and shares one cleared
' date with them. ReconciliationSave holds a whole reconciliation in serializable form, and
' CustomFormatBinder maps document type names onto CommonClasses.Document types when such data is
' read back.
Imports CommonClasses
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions
Imports System.Data.SqlClient

Partial Public Class frmReconciliation
    Inherits Form

    Private Delegate Function DEL_GetRecItemPopup() As Object

    Private Delegate Sub DEL_SetDGCellValue(ByVal dg As ControlsLib.DJDataGridView, ByVal dgr As DataGridViewRow, ByVal colindex As Integer, _
                                            ByVal value As Object)

    Private Delegate Sub DEL_dtpStatementDate_Value(value As Date)
    Private Delegate Sub DEL_txtStatementBalance_Text(txt As String)

    Private Sub dgDeposits_SelectionChangedByUser(sender As Object, rowhandle As Integer) Handles dgDeposits.SelectionChangedByUser

    End Sub

    Private Sub btnAttachDocument_Click(sender As Object, e As EventArgs) Handles btnAttachDocument.Click
        Try
            Dim frm As New frmReconciliationAttachments(mClientID, mDocuments)
            ' Only an OK result replaces the document list; cancelling keeps mDocuments as it was.
            If frm.ShowDialog() <> DialogResult.OK Then Return

            mDocuments = frm.SelectedDocuments

            ' Refresh forces the Paint handler below to redraw the count badge over the button.
            SetupDocumentButton()
            btnAttachDocument.Refresh()

        Catch ex As Exception
            ' Any exception from the dialog or the button setup is shown with its full text, and
            ' the form stays open.
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Draws a red ellipse with the document count in white at the button's top right, over the
    ''' normal button face.
    ''' </summary>
    Private Sub btnAttachDocument_Paint(sender As Object, e As PaintEventArgs) Handles btnAttachDocument.Paint

        ' A zero or negative count draws nothing, so the button shows no badge.
        If mDocumentCount <= 0 Then Return

        Dim sText = mDocumentCount.ToString()

        Dim fnt As New Font("Times New Roman", 7.0!, FontStyle.Bold)

        Dim szf = e.Graphics.MeasureString(sText, fnt)

        ' The gap left at the right edge shrinks as the number grows: 8 for one digit, 6 for two,
        ' 4 for three or more.
        Dim ext = 8
        If mDocumentCount > 99 Then
            ext = 4
        ElseIf mDocumentCount > 9 Then
            ext = 6
        End If

        ' For example, a button 40 wide and count text measuring 6 puts the badge at 40 - (6 + 8)
        ' = 26.
        Dim iX As Integer = btnAttachDocument.Width - (szf.Width + ext)

        Dim Y As Integer = 4

        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The ellipse is 2 larger than the text in each direction, and the text is drawn 1 in from
        ' its corner so it sits centred.
        e.Graphics.FillEllipse(Brushes.Red, iX, Y, szf.Width + 2, szf.Height + 2)
        e.Graphics.DrawString(sText, fnt, Brushes.White, iX + 1, Y + 1)
        fnt.Dispose()
    End Sub

    ''' <summary>
    ''' Holds the form's view preferences and saves them to the user settings folder with
    ''' BinaryFormatter.
    ''' </summary>
    <Serializable>
    Private Class UISettings

        Private mHideTransactions As Boolean = False
        Public Property HideTransactions As Boolean
            Get
                Return mHideTransactions
            End Get
            Set(value As Boolean)
                mHideTransactions = value
            End Set
        End Property

        ''' <summary>
        ''' Passing False builds an empty instance without touching the settings file.
        ''' </summary>
        Public Sub New(Optional bLoad As Boolean = True)
            If bLoad Then Load()
        End Sub

        ''' <summary>
        ''' A missing file leaves HideTransactions False; a file that cannot be read or holds
        ''' another type raises its exception to whoever called New.
        ''' </summary>
        Private Sub Load()
            Dim FileName = gUserSettingsPath & "\frmReconciliation_settings.bin"
            If IO.File.Exists(FileName) = True Then
                Dim Stream As New IO.FileStream(FileName, IO.FileMode.Open)
                Dim Formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Formatter.Binder = New UISettingsBinder()

                ' The placeholder is built with False, because building it with True would call
                ' Load again and recurse without end.
                Dim ui As New UISettings(False)
                Try
                    ui = CType(Formatter.Deserialize(Stream), UISettings)
                Finally
                    Stream.Close()
                    Stream.Dispose()
                End Try

                ' Only the stored value is copied onto this instance; the deserialized object
                ' itself is dropped.
                mHideTransactions = ui.HideTransactions

            Else
                mHideTransactions = False
            End If
        End Sub

        Public Sub Save()
            Dim FileName = gUserSettingsPath & "\frmReconciliation_settings.bin"
            ' FileMode.Create replaces any earlier settings file, so each save holds only the
            ' current values.
            Dim Stream As New IO.FileStream(FileName, IO.FileMode.Create)
            Dim Formatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            Formatter.Serialize(Stream, Me)
            Stream.Close()
            Stream.Dispose()
        End Sub

        ' Only the settings type itself may be read back from the settings file
        Private Class UISettingsBinder
            Inherits Runtime.Serialization.SerializationBinder

            Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
                If typeName = GetType(UISettings).FullName Then Return GetType(UISettings)
                Throw New Runtime.Serialization.SerializationException("Unexpected type in settings file: " & typeName)
            End Function
        End Class
    End Class

End Class

''' <summary>
''' Wraps one transaction row for the reconciliation lists, together with the state needed to draw
''' it as a selectable card.
''' </summary>
Public Class ReconciliationItem
    ''' <summary>
    ''' Holds the main GLID first, then every extra GLID read from the row.
    ''' </summary>
    Private mGLIDS As ArrayList
    Private mGLID As Integer = 0
    Private mPostingDate As Date
    Private mGLPostingDate As Date
    Private mDebit As Boolean = False
    Private mAmount As Decimal = 0
    Private mDescription As String = ""
    Private mCheckNumber As String = ""
    Private mPostingCode As String = ""
    Private mPCLineItemDescription As String = ""
    Private mDepositID As Integer = 0
    Private mVoided As Boolean = False
    Private mAutoRecItemID As Integer = 0
    Private mDR As DataRow
    ''' <summary>
    ''' A date of 2000-01-01 marks the cleared date as not yet set; ReconciliationDepositSlip checks
    ''' for any date before 2001-01-01.
    ''' </summary>
    Private mAutoRecClearedDate As Date = New Date(2000, 1, 1)

    Private mFont As Font = New Font("tahoma", 8.25!, FontStyle.Regular)
    Private mBrush As Brush = Brushes.Black
    Private mBackColorBrush As Brush = Brushes.AliceBlue
    Private mSelected As Boolean = False
    Private mRec As Rectangle
    Private mHighlighted As Boolean = False
    ''' <summary>
    ''' Created with a yellow colour, but Paint sets it to dark orange before every use.
    ''' </summary>
    Private mHighlightPen As Pen = New Pen(Color.LightGoldenrodYellow, 2.0F)

    ''' <summary>
    ''' Every column read here without a Contains check must exist in the row's table, because the
    ''' DataRow indexer throws for an unknown column name.
    ''' </summary>
    Sub New(ByVal rr As DataRow)
        mGLIDS = New ArrayList
        mGLIDS.Add(AlmeVo.xNullFunctions.iNull(rr("GLID")))


        ' Extra GLIDs arrive as one pipe-separated string; for example GLID 5 with "|12|40|"
        ' splits into "", "12", "40", "" and, with the empty parts skipped, GLIDS becomes 5, 12,
        ' 40.
        Dim s As String = xNullFunctions.sNull(rr("ExtraGLIDS"))
        If s <> "" Then
            Dim str() As String = s.Split("|")
            For ii As Integer = 0 To str.Length - 1
                If str(ii).ToString <> "" And str(ii).ToString <> "|" Then
                    mGLIDS.Add(xNullFunctions.iNull(str(ii)))
                End If
            Next
        End If

        mPostingDate = AlmeVo.xNullFunctions.dNull(rr("PostingDate"))
        ' GLPostingDate falls back to PostingDate when the column is missing or holds DBNull, so
        ' it always has a value.
        If rr.Table.Columns.Contains("GLPostingDate") Then
            If IsDBNull(rr("GLPostingDate")) = False Then
                mGLPostingDate = AlmeVo.xNullFunctions.dNull(rr("GLPostingDate"))
            Else
                mGLPostingDate = mPostingDate
            End If
        Else
            mGLPostingDate = mPostingDate
        End If

        mDebit = xNullFunctions.bNull(rr("Debit"))
        mAmount = xNullFunctions.decNull(rr("Amount"))
        mDescription = xNullFunctions.sNull(rr("Description"))
        mCheckNumber = xNullFunctions.sNull(rr("CheckNumber"))
        mPostingCode = xNullFunctions.sNull(rr("PostingCode"))
        mPCLineItemDescription = xNullFunctions.sNull(rr("LineItemDescription"))
        mDepositID = xNullFunctions.iNull(rr("DepositID"))

        ' Voided is optional in the source query; without the column it stays False.
        If rr.Table.Columns.Contains("Voided") Then
            mVoided = xNullFunctions.bNull(rr("Voided"))
        End If

        mGLID = xNullFunctions.iNull(rr("GLID"))
        ' The source row is kept by reference, so later edits to the row are seen through DR.
        mDR = rr
    End Sub

    Public Property AutoRecClearedDate As Date
        Get
            Return mAutoRecClearedDate
        End Get
        Set(ByVal value As Date)
            mAutoRecClearedDate = value
        End Set
    End Property
    Public ReadOnly Property DR As DataRow
        Get
            Return mDR
        End Get
    End Property
    Public Property GLID As Integer
        Get
            Return mGLID
        End Get
        Set(ByVal Value As Integer)
            mGLID = Value
        End Set
    End Property
    Public Property GLIDS As ArrayList
        Get
            Return mGLIDS
        End Get
        Set(ByVal Value As ArrayList)
            mGLIDS = Value
        End Set
    End Property
    Public Property PostingDate As Date
        Get
            Return mPostingDate
        End Get
        Set(ByVal Value As Date)
            mPostingDate = Value
        End Set
    End Property
    Public ReadOnly Property GLPostingDate As Date
        Get
            Return mGLPostingDate
        End Get
    End Property

    Public Property Debit As Boolean
        Get
            Return mDebit
        End Get
        Set(ByVal Value As Boolean)
            mDebit = Value
        End Set
    End Property
    Public Property Amount As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property
    Public Property Description As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property
    Public Property CheckNumber As String
        Get
            Return mCheckNumber
        End Get
        Set(ByVal Value As String)
            mCheckNumber = Value
        End Set
    End Property
    Public Property PostingCode As String
        Get
            Return mPostingCode
        End Get
        Set(ByVal Value As String)
            mPostingCode = Value
        End Set
    End Property
    Public Property LineItemDescription As String
        Get
            Return mPCLineItemDescription
        End Get
        Set(ByVal Value As String)
            mPCLineItemDescription = Value
        End Set
    End Property
    Public Property DepositID As Integer
        Get
            Return mDepositID
        End Get
        Set(ByVal Value As Integer)
            mDepositID = Value
        End Set
    End Property
    Public Property Voided As Boolean
        Get
            Return mVoided
        End Get
        Set(ByVal Value As Boolean)
            mVoided = Value
        End Set
    End Property

    Public Property AutoRecItemID As Integer
        Get
            Return mAutoRecItemID
        End Get
        Set(ByVal value As Integer)
            mAutoRecItemID = value
        End Set
    End Property

    Public Property Rec As Rectangle
        Get
            Return mRec
        End Get
        Set(ByVal Value As Rectangle)
            mRec = Value
        End Set
    End Property
    Public Property BackColorBrush As Brush
        Get
            Return mBackColorBrush
        End Get
        Set(ByVal Value As Brush)
            mBackColorBrush = Value
        End Set
    End Property
    Public Property Selected As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property
    Public Property Highlight As Boolean
        Get
            Return mHighlighted
        End Get
        Set(ByVal Value As Boolean)
            mHighlighted = Value
        End Set
    End Property

    ''' <summary>
    ''' Uses mRec as set by SizeRectangle and by the caller, and draws the date and amount on the
    ''' first line and the description on the second. It never sets a return value, so it always
    ''' returns False, and any drawing error is caught and ignored.
    ''' </summary>
    Public Function Paint(ByVal g As Graphics) As Boolean
        Try
            Dim x As Integer = mRec.Left + 2
            Dim y As Integer = mRec.Top + 4

            Dim brBackColor As Brush
            Dim brForeColor As Brush
            Dim prForeColor As Pen
            ' Selection takes priority over BackColorBrush: a selected card is always dark blue
            ' with light text and border.
            If mSelected = True Then
                brBackColor = Brushes.DarkBlue
                brForeColor = Brushes.WhiteSmoke
                prForeColor = Pens.WhiteSmoke
            Else
                brBackColor = mBackColorBrush
                brForeColor = mBrush
                prForeColor = Pens.Black
            End If
            g.FillRectangle(brBackColor, mRec)
            ' The border is one pixel smaller than mRec so its right and bottom edges fall inside
            ' the filled area.
            g.DrawRectangle(prForeColor, New Rectangle(mRec.X, mRec.Y, mRec.Width - 1, mRec.Height - 1))

            Dim szf As SizeF
            szf = g.MeasureString("Posting Date: " & mPostingDate.ToShortDateString, mFont)
            g.DrawString("Posting Date: " & mPostingDate.ToShortDateString, mFont, brForeColor, New Rectangle(x, y, szf.Width + 2, szf.Height))
            x = x + szf.Width

            szf = g.MeasureString("Amount: " & Functions.FormatCurrency(mAmount, 2, , , , "$"), mFont)
            g.DrawString("Amount: " & Functions.FormatCurrency(mAmount, 2, , , , "$"), mFont, brForeColor, _
                         New Rectangle(x, y, szf.Width + 2, szf.Height))

            ' The second line starts back at the left margin, one Amount-line height lower.
            x = mRec.Left + 2
            y = y + szf.Height

            szf = g.MeasureString("Desc: " & mDescription, mFont)
            g.DrawString("Desc: " & mDescription, mFont, brForeColor, New Rectangle(x, y, szf.Width + 2, szf.Height))
            x = x + szf.Width
            mHighlightPen.Color = Color.DarkOrange
            ' The highlight border is drawn last, inset by 1, so it sits on top of both the fill
            ' and the plain border.
            If mHighlighted = True Then
                g.DrawRectangle(mHighlightPen, New Rectangle(mRec.X + 1, mRec.Y + 1, mRec.Width - 2, mRec.Height - 2))
            End If
        Catch exX As Exception
        End Try
    End Function

    Public Sub SizeRectangle(ByVal g As Graphics)
        Try
            ' Measures the same strings in the same font that Paint draws, so the rectangle fits
            ' the painted text. For example, a date line of 100 and an amount line of 80 give 184,
            ' a description of 150 gives max(152, 184) = 184, and adding 8 gives a width of 192.
            Dim x As Integer = 0
            Dim y As Integer = 0
            Dim szf As SizeF

            szf = g.MeasureString("Posting Date: " & mPostingDate.ToShortDateString, mFont)

            x = x + szf.Width + 2
            y = szf.Height

            szf = g.MeasureString("Amount: " & Functions.FormatCurrency(mAmount, 2, , , , "$"), mFont)

            x = x + szf.Width + 2
            y = y + szf.Height

            szf = g.MeasureString("Desc: " & mDescription, mFont)

            x = Math.Max(szf.Width + 2, x)
            x = x + 8

            ' The rectangle is reset to the origin, so the caller must position it. Height is
            ' two text lines plus 8, e.g. 13 + 13 + 8 = 34; width is the larger of the
            ' description line width plus 2 and the first line width, plus 8.
            mRec = New Rectangle(0, 0, x, y + 8)
        Catch ex As Exception
        End Try
    End Sub
End Class

''' <summary>
''' Groups the reconciliation items of one deposit slip and presents them as a single line with a
''' shared cleared date.
''' </summary>
Public Class ReconciliationDepositSlip
    Private mARReconciliationItems As ArrayList
    Private mDescription As String = ""
    Private mDepositID As Integer = 0
    Private mIsOpen As Boolean = False
    Private mAmount As Decimal = 0
    Private mPostingDate As Date
    Private mOpenDate As Date
    Private mDebit As Boolean = False
    Private mAutoRecItemID As Integer = 0
    Private mAutoRecClearedDate As Date = New Date(2000, 1, 1)
    ''' <summary>
    ''' DepositDate, OpenDate, Amount, DepositID and IsOpen are read without a check; Description is
    ''' read only when DepositID is negative.
    ''' </summary>
    Sub New(ByVal rr As DataRow)
        mPostingDate = AlmeVo.xNullFunctions.dNull(rr("DepositDate"))
        mOpenDate = xNullFunctions.dNull(rr("OpenDate"))

        mAmount = xNullFunctions.decNull(rr("Amount"))
        mDepositID = xNullFunctions.iNull(rr("DepositID"))
        ' A negative DepositID keeps the row's own Description; otherwise the label is built from
        ' the open date when the slip is open, or from the deposit date when it is not.
        If mDepositID < 0 Then
            mDescription = xNullFunctions.sNull(rr("Description"))
        ElseIf xNullFunctions.bNull(rr("IsOpen")) = True Then
            mDescription = "Open Deposit Slip: " & xNullFunctions.dNull(rr("OpenDate")).ToShortDateString
        Else
            mDescription = "Deposit Slip: " & xNullFunctions.dNull(rr("DepositDate")).ToShortDateString
        End If
        mIsOpen = xNullFunctions.bNull(rr("IsOpen"))
    End Sub

    ''' <summary>
    ''' Read and write keep the slip and its items in step: reading an unset date takes the first
    ''' item's date, and writing pushes the date to every item.
    ''' </summary>
    Public Property AutoRecClearedDate() As Date
        Get
            ' The field is used directly so that reading never creates an empty list; with no
            ' items, or a first item that is also unset, the sentinel is returned.
            If mAutoRecClearedDate < New Date(2001, 1, 1) AndAlso mARReconciliationItems IsNot Nothing Then
                For Each ri As ReconciliationItem In mARReconciliationItems
                    mAutoRecClearedDate = ri.AutoRecClearedDate
                    Exit For
                Next
            End If
            Return mAutoRecClearedDate
        End Get
        Set(ByVal value As Date)
            mAutoRecClearedDate = value

            If mARReconciliationItems IsNot Nothing Then
                For Each ri As ReconciliationItem In mARReconciliationItems
                    ri.AutoRecClearedDate = mAutoRecClearedDate
                Next
            End If
        End Set
    End Property

    Public Property AutoRecItemID As Integer
        Get
            Return mAutoRecItemID
        End Get
        Set(ByVal value As Integer)
            mAutoRecItemID = value
        End Set
    End Property

    Public Property Debit As Boolean
        Get
            Return mDebit
        End Get
        Set(ByVal Value As Boolean)
            mDebit = Value
        End Set
    End Property

    Public Property Amount As Decimal
        Get
            Return mAmount
        End Get
        Set(ByVal Value As Decimal)
            mAmount = Value
        End Set
    End Property

    Public Property OpenDate As Date
        Get
            Return mOpenDate
        End Get
        Set(ByVal Value As Date)
            mOpenDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Sums item amounts as stored without looking at Debit; for example items of 100.00 and 25.50
    ''' give 125.50, and a slip with no items gives 0.
    ''' </summary>
    Public Function CalculatedAmount() As Decimal
        Dim mCalculatedAmount As Decimal = 0
        For Each ri As ReconciliationItem In ReconciliationItems
            mCalculatedAmount += ri.Amount
        Next

        Return mCalculatedAmount
    End Function

    ''' <summary>
    ''' Any date up to and including 2000-01-01, the default Date among them, is shown as "OPEN".
    ''' </summary>
    Public ReadOnly Property PostingDateString As String
        Get
            If mPostingDate > New Date(2000, 1, 1) Then
                Return mPostingDate.ToShortDateString
            End If
            Return "OPEN"
        End Get
    End Property

    Public ReadOnly Property PostingDateDate As Date
        Get
            Return mPostingDate
        End Get
    End Property

    Public Property IsOpen As Boolean
        Get
            Return mIsOpen
        End Get
        Set(ByVal Value As Boolean)
            mIsOpen = Value
        End Set
    End Property

    ''' <summary>
    ''' Created on first read, so callers such as CalculatedAmount always get a list, though never
    ''' Nothing.
    ''' </summary>
    Public Property ReconciliationItems As ArrayList
        Get
            If mARReconciliationItems Is Nothing Then
                mARReconciliationItems = New ArrayList
            End If
            Return mARReconciliationItems
        End Get
        Set(ByVal Value As ArrayList)
            mARReconciliationItems = Value
        End Set
    End Property

    Public Property Description As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    Public Property DepositID As Integer
        Get
            Return mDepositID
        End Get
        Set(ByVal Value As Integer)
            mDepositID = Value
        End Set
    End Property
End Class

''' <summary>
''' Used while reading serialized data so that saved document types, whose names contain
''' "common_objects.document", resolve to CommonClasses.Document.
''' </summary>
Public Class CustomFormatBinder
    Inherits System.Runtime.Serialization.SerializationBinder

    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        Dim retType As System.Type = Nothing
        retType = Nothing
        ' The test ignores case and surrounding spaces, and a generic list of documents is checked
        ' first, since its name also contains the document type name.
        If (typeName.Trim.ToLower.Contains("common_objects.document") And typeName.Trim.ToLower.Contains("system.collections.generic.list")) Then
            retType = GetType(List(Of CommonClasses.Document))
        ElseIf typeName.Trim.ToLower.Contains("common_objects.document") Then
            retType = GetType(CommonClasses.Document)
        Else
            retType = System.Type.GetType(typeName)
        End If
        Return retType
    End Function
End Class

''' <summary>
''' Holds everything needed to store a reconciliation; being Serializable, its fields, not its
''' properties, form the saved shape.
''' </summary>
<Serializable()> Public Class ReconciliationSave
    Private arItems As New ArrayList
    Private mStatementDate As Date
    Private mStatementAmount As Decimal = 0
    Private mBankFeeAmount As Decimal = 0
    Private mInterestAmount As Decimal = 0
    Private mBankFeePCID As Integer = 0
    Private mInterestFeePCID As Integer = 0
    ''' <summary>
    ''' Assigning Nothing to an Integer stores 0, the same start value as the other IDs.
    ''' </summary>
    Private mBankCCID As Integer = Nothing
    ''' <summary>
    ''' Stays Nothing until set, unlike arItems, which starts as an empty list.
    ''' </summary>
    Private mInterestCCIDS As ArrayList
    Private mAccountID As Integer = 0
    Private mCombineDeposits As Boolean = False
    Private mHideTransactionsAfterStatementDate As Boolean = False
    Private mDocuments As List(Of Document) = Nothing

    Public Property AccountID As Integer
        Get
            Return mAccountID
        End Get
        Set(ByVal Value As Integer)
            mAccountID = Value
        End Set
    End Property

    Public Property HideTransactionsAfterStatementDate As Boolean
        Get
            Return mHideTransactionsAfterStatementDate
        End Get
        Set(ByVal Value As Boolean)
            mHideTransactionsAfterStatementDate = Value
        End Set
    End Property

    Public Property CombineDeposits As Boolean
        Get
            Return mCombineDeposits
        End Get
        Set(ByVal Value As Boolean)
            mCombineDeposits = Value
        End Set
    End Property

    Public Property ReconciliationItems() As ArrayList
        Get
            Return arItems
        End Get
        Set(ByVal Value As ArrayList)
            arItems = Value
        End Set
    End Property

    Public Property StatementDate() As Date
        Get
            Return mStatementDate
        End Get
        Set(ByVal Value As Date)
            mStatementDate = Value
        End Set
    End Property

    Public Property StatementAmount() As Decimal
        Get
            Return mStatementAmount
        End Get
        Set(ByVal Value As Decimal)
            mStatementAmount = Value
        End Set
    End Property

    Public Property BankFeeAmount() As Decimal
        Get
            Return mBankFeeAmount
        End Get
        Set(ByVal Value As Decimal)
            mBankFeeAmount = Value
        End Set
    End Property

    Public Property InterestAmount() As Decimal
        Get
            Return mInterestAmount
        End Get
        Set(ByVal Value As Decimal)
            mInterestAmount = Value
        End Set
    End Property

    Public Property BankFeePCID() As Integer
        Get
            Return mBankFeePCID
        End Get
        Set(ByVal Value As Integer)
            mBankFeePCID = Value
        End Set
    End Property

    Public Property InterestFeePCID() As Integer
        Get
            Return mInterestFeePCID
        End Get
        Set(ByVal Value As Integer)
            mInterestFeePCID = Value
        End Set
    End Property

    Public Property BankFeeCCID() As Integer
        Get
            Return mBankCCID
        End Get
        Set(ByVal Value As Integer)
            mBankCCID = Value
        End Set
    End Property

    Public Property InterestCCs As ArrayList
        Get
            Return mInterestCCIDS
        End Get
        Set(Value As ArrayList)
            mInterestCCIDS = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing until set; its type is the List(Of Document) that CustomFormatBinder maps saved
    ''' document lists onto.
    ''' </summary>
    Public Property Documents As List(Of CommonClasses.Document)
        Get
            Return mDocuments
        End Get
        Set(value As List(Of CommonClasses.Document))
            mDocuments = value
        End Set
    End Property

End Class
