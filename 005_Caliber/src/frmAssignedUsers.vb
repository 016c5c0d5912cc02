' Shows the users assigned to a division in a three-column grid, prints that list, and opens a
' dialog to manage the assignments. The caller supplies the users through ARAssignedUser and then
' calls LoadForm to fill the grid. Printing turns the grid rows into pipe-delimited lines in a
' memory stream, and pd_PrintPage reads that stream page by page. The load handler must run before
' printing, because it creates the PrintDocument. The shared mHeaderPending flag makes sure only
' the first line of a print job is drawn as a header.
Imports Common_Objects
Imports Microsoft.VisualBasic.FileIO
Imports AlmeVo
Imports SharedObjects
Imports System.IO

Public Class frmAssignedUsers
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Each item must be a DivisionUser, because LoadAssignedUsers casts every element in its For
    ''' Each loop.
    ''' </summary>
    Private mArUsers As New ArrayList
    Private printFont As New Font("Calibri", 10, FontStyle.Regular)
    Private pd As Printing.PrintDocument
    Private ps As MemoryStream
    Private sw As StreamWriter
    Private streamToPrint As StreamReader
    Private mLocked As Boolean = False
    Private mDivision As Division
    ''' <summary>
    ''' tsbPrint_Click sets this before each job, and pd_PrintPage clears it after drawing the
    ''' header, so later pages do not underline their first line.
    ''' </summary>
    Private mHeaderPending As Boolean = True

    Public Overrides Sub LoadInitial()

    End Sub

    Private Sub frmAssignedUsers_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' pd is created here, so tsbPrint_Click depends on the form having loaded first.
        pd = New Printing.PrintDocument
        AddHandler pd.PrintPage, AddressOf pd_PrintPage
        ToolStrip1.ImageList = fMain.LockImageList
        tsbLock.ImageIndex = 1
        LoadedInitial = True
    End Sub

    Public Property ARAssignedUser() As ArrayList
        Get
            If mArUsers Is Nothing Then
                mArUsers = New ArrayList
            End If
            Return mArUsers
        End Get
        Set(value As ArrayList)
            mArUsers = value
        End Set
    End Property

    Public Property Division() As Common_Objects.Division
        Get
            Return mDivision
        End Get
        Set(value As Common_Objects.Division)
            mDivision = value
        End Set
    End Property

    Public Sub LoadForm()
        LoadAssignedUsers()
    End Sub

    Private Sub LoadAssignedUsers()
        Dim drw As DataGridViewRow
        dgUsers.Rows.Clear()
        For Each du As DivisionUser In mArUsers
            drw = New DataGridViewRow
            drw.Tag = du
            ' Cells are filled in the order name, phone, email, and the print routine reads cells
            ' 0, 1 and 2 in that same order.
            drw.CreateCells(dgUsers, du.ToString, du.Phone, du.Email)
            dgUsers.Rows.Add(drw)
        Next
    End Sub

    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        Dim arText() As String = Nothing
        Dim iCount As Integer = 0
        pd.DocumentName = "Assigned Users"
        If dgUsers.Rows.Count > 0 Then
            ReDim arText(0)
            arText(0) = "Name|Phone|Email"
            ' iCount only estimates the stream's starting capacity as each line's length plus 2
            ' for the line break; for example, the 16-character header gives 18.
            iCount = arText(0).Length + 2
            For Each dgRow As DataGridViewRow In dgUsers.Rows
                ' The array grows by one slot per row, so the header sits at index 0 and the first
                ' data row goes into index 1.
                ReDim Preserve arText(arText.Length)
                ' pd_PrintPage splits each line on the pipe, so a value that contains a pipe would
                ' push the later fields into the wrong columns.
                arText(arText.Length - 1) = sNull(dgRow.Cells(0).Value, 0, True) & "|" & sNull(dgRow.Cells(1).Value, 0, True) & "|" & sNull(dgRow.Cells(2).Value, 0, True)

                iCount += CInt(arText(arText.Length - 1).Length) + 2
            Next
            ps = New MemoryStream(iCount)
            sw = New StreamWriter(ps)
            For i As Integer = 0 To arText.Length - 1
                sw.WriteLine(arText(i))
            Next

            sw.Flush()
            ' The position is rewound so the reader starts at the header line rather than at the
            ' end of the written data.
            ps.Position = 0

            streamToPrint = New StreamReader(ps)
            If streamToPrint.BaseStream.Length > 0 Then
                If PrintDialog1.ShowDialog = DialogResult.OK Then
                    mHeaderPending = True
                    ' Print raises PrintPage once per page, and every page keeps reading from
                    ' streamToPrint, so the streams must stay open until Print returns.
                    pd.Print()
                End If
            End If

            sw.Close()
            ps.Close()
        End If
    End Sub

    Private Sub pd_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim linesPerPage As Decimal = 0
        Dim ypos As Decimal = 0
        Dim linecount As Integer = 0
        Dim printMargins As Decimal = New Decimal(ev.MarginBounds.Left)
        Dim topMargins As Decimal = New Decimal(ev.MarginBounds.Top)
        Dim line As String = Nothing
        Dim bFirstLine As Boolean = mHeaderPending
        ' Column positions are fixed offsets from the left margin; with a margin of 100, phone
        ' starts at 250 and email at 350.
        Dim iPhone As Integer = Convert.ToInt32(printMargins + 150)
        Dim iEmail As Integer = Convert.ToInt32(printMargins + 250)
        ' With a margin height of 800 and a line height of 16, this gives 50 lines, so the loop
        ' draws rows 0 through 49 on each page.
        linesPerPage = ev.MarginBounds.Height / printFont.GetHeight(ev.Graphics)
        While linecount < linesPerPage
            line = streamToPrint.ReadLine()
            If line Is Nothing Then
                Exit While
            End If
            Dim arLineItem As String() = line.Split("|"c)

            ' linecount is local to each page, so every page starts again at the top margin.
            ypos = New Decimal(topMargins + (linecount * printFont.GetHeight(ev.Graphics)))
            If bFirstLine Then
                bFirstLine = False
                mHeaderPending = False
                Using headerFont As New Font(printFont, FontStyle.Underline)
                    ev.Graphics.DrawString(arLineItem(0), headerFont, Brushes.Black, Convert.ToSingle(printMargins), Convert.ToSingle(ypos), New StringFormat())
                    ev.Graphics.DrawString(arLineItem(1), headerFont, Brushes.Black, iPhone, Convert.ToSingle(ypos), New StringFormat())
                    ev.Graphics.DrawString(arLineItem(2), headerFont, Brushes.Black, iEmail, Convert.ToSingle(ypos), New StringFormat())
                End Using
            Else
                ev.Graphics.DrawString(arLineItem(0), printFont, Brushes.Black, Convert.ToSingle(printMargins), Convert.ToSingle(ypos), New StringFormat())
                ev.Graphics.DrawString(arLineItem(1), printFont, Brushes.Black, iPhone, Convert.ToSingle(ypos), New StringFormat())
                ev.Graphics.DrawString(arLineItem(2), printFont, Brushes.Black, iEmail, Convert.ToSingle(ypos), New StringFormat())
            End If
            linecount += 1

        End While
        ' A non-null line means the loop stopped because the page was full; another page is
        ' requested only if the reader still has data left.
        If Not line Is Nothing AndAlso streamToPrint.Peek() >= 0 Then
            ev.HasMorePages = True
        Else
            ev.HasMorePages = False
        End If
    End Sub

    Private Sub tsbLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbLock.Click
        ' The setter only stores the flag; nothing in this form reads it.
        Locked = Not Locked
    End Sub

    Public Property Locked() As Boolean
        Get
            Return mLocked
        End Get
        Set(ByVal value As Boolean)
            mLocked = value
        End Set
    End Property

    Private Sub tsbManageAssignedUsers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbManageAssignedUsers.Click
        If gUsr.CheckRoleProperty("Manage Division User") Then
            If mDivision Is Nothing Then
                ' When no division has been assigned, the current division is used instead.
                mDivision = gCore.CurrentDivision
            End If
            Dim ulist As New frmUsersList(mDivision.DivisionID, mDivision.Name)
            If ulist.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' After the dialog returns OK, the users are reloaded from the division and the
                ' grid is rebuilt from that fresh list.
                mDivision.LoadUsers()
                mArUsers = mDivision.Users
                LoadAssignedUsers()
            End If
        Else
            MsgBox("The current user lacks sufficient permissions to modify these settings.", MsgBoxStyle.Information, gBrandName)
        End If
    End Sub

End Class
