' A WPF user control that wraps the inner TextBox txtMain and builds its own right-click menu. The
' menu offers spelling suggestions, Ignore All, Add to Dictionary and Cut/Copy/Paste. The
' ContextMenu in cmnu is created once. On every opening, ClearSpellCheckMenuItems empties it
' through the Paste item, then the spelling items (when the caret sits in a misspelling) and the
' three clipboard items are added again. The constructor turns the registry DPI into scal, which
' shrinks the inner TextBox on resize. Text changes in txtMain are raised again to the host
' through this control's own TextChanged event.
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Drawing
Imports Microsoft.Win32
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.IO


Partial Public Class kwTextbox
    Inherits UserControl

    ''' <summary>
    ''' The signature matches the WPF TextChanged handler, so txtMain_TextChanged can pass the inner
    ''' box's sender and arguments through unchanged.
    ''' </summary>
    Public Delegate Sub TextChangedEventHandler(sender As Object, e As Controls.TextChangedEventArgs)
    Public Event TextChanged As TextChangedEventHandler


    Private WithEvents cmnu As ContextMenu
    ''' <summary>
    ''' Ratio of the desktop DPI to 96, set in the constructor; for example, 120 DPI gives 1.25.
    ''' </summary>
    Private scal As Decimal = 1

    ''' <summary>
    ''' The trailing backslash is needed because AddDict_Click appends the file name directly to
    ''' this path.
    ''' </summary>
    Private gUserSettingsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Caliber\"
    Private bLoading As Boolean = False
    Public Sub New()

        InitializeComponent()

        Dim dpi As Integer = 96

        Try
            ' GetValue returns the default 96 when the LogPixels value is absent; any exception
            ' while reading or converting it also falls back to 96.
            dpi = Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop", "LogPixels", 96)
        Catch ex As Exception
            dpi = 96
        End Try

        ' For example, 144 DPI gives 1.5; at the default 96 the scale stays 1.
        scal = dpi / 96.0

    End Sub

    Public Property Text() As String
        Get
            Return txtMain.Text
        End Get
        Set(ByVal value As String)
            ' bLoading is True only while the assignment runs, which is when txtMain raises
            ' TextChanged for the new value.
            bLoading = True
            txtMain.Text = value
            bLoading = False
        End Set
    End Property

    Public Property BackColor() As System.Drawing.Color
        Get
            Dim c As System.Windows.Media.Color


            ' The getter assumes Background is a SolidColorBrush, and the cast throws for any
            ' other brush type.
            c = CType(txtMain.Background, System.Windows.Media.SolidColorBrush).Color

            ' The colour is copied channel by channel, alpha included, from the WPF type to the
            ' System.Drawing type; the setter does the reverse.
            Return System.Drawing.Color.FromArgb(c.A, c.R, c.G, c.B)

        End Get
        Set(ByVal value As System.Drawing.Color)
            txtMain.Background = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Color.FromArgb(value.A, value.R, value.G, value.B))
        End Set
    End Property


    Private Sub kwTextbox_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        cmnu = New ContextMenu
        txtMain.ContextMenu = cmnu
    End Sub
    Private Sub AddDict_Click(sender As Object, e As EventArgs)

        Dim myItem As MenuItem = sender
        Dim myF As IO.FileStream
        ' Append mode creates the file if it is missing, but the Caliber folder must already
        ' exist. Each call adds the word stored in CommandParameter as one line. The item's
        ' IgnoreSpellingError command also stops the word being flagged in this box.
        myF = New FileStream(gUserSettingsPath & "dictionary.lex", FileMode.Append, FileAccess.Write)
        Dim streamWriter As StreamWriter = New StreamWriter(myF)
        streamWriter.WriteLine(myItem.CommandParameter.ToString)
        streamWriter.Flush()
        myF.Flush()
        myF.Close()


    End Sub
    Private Sub kwTextbox_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        Grid1.Width = Me.Width
        Grid1.Height = Me.Height

        ' The grid takes the control's size, while the TextBox is divided by scal; for example,
        ' 300 wide at scale 1.5 gives 200.
        txtMain.Width = (Me.Width / scal)
        txtMain.Height = (Me.Height / scal)
    End Sub
    Friend Sub txtMain_ContextMenuOpening(sender As Object, e As ContextMenuEventArgs) Handles txtMain.ContextMenuOpening
        'clear existing menu; changes to spelling suggestions and potential dictionaries
        ClearSpellCheckMenuItems(cmnu)
        ' The misspelling is looked up at the caret index, not at the mouse position.
        Dim rightIndex As Integer = txtMain.CaretIndex
        'get spell checker error at given index
        Dim spellingError = txtMain.GetSpellingError(rightIndex)
        Dim selectedString As String = ""
        Dim mnuItem As MenuItem = Nothing
        Dim mnuitemDict As MenuItem = Nothing
        ' A non-null result means a misspelled word; its start and length cut it from Text so Add
        ' to Dictionary can save it.
        If Not (spellingError Is Nothing) Then
            'returned object indicates a misspelling at the right click index
            selectedString = Me.txtMain.Text.Substring(txtMain.GetSpellingErrorStart(rightIndex), txtMain.GetSpellingErrorLength(rightIndex))
            'add spelling suggestions to menu
            For Each item As String In spellingError.Suggestions
                ' Each suggestion is both the header and the CommandParameter, and
                ' CorrectSpellingError replaces the misspelling with that parameter.
                mnuItem = GetMenu(item, EditingCommands.CorrectSpellingError, txtMain)
                mnuItem.Tag = "S"
                txtMain.ContextMenu.Items.Add(mnuItem)
            Next

            'add ignore spelling menu option
            Dim curString As String = "Ignore All"
            mnuItem = GetMenu(curString, EditingCommands.IgnoreSpellingError, txtMain)
            mnuItem.Tag = "S"
            txtMain.ContextMenu.Items.Add(mnuItem)

            txtMain.ContextMenu.Items.Add(New Separator())
            'dictionary context menu
            mnuitemDict = New MenuItem()
            mnuitemDict.Header = "Add to Dictionary"
            AddHandler mnuitemDict.Click, AddressOf AddDict_Click
            mnuitemDict.Command = EditingCommands.IgnoreSpellingError
            mnuitemDict.CommandParameter = selectedString
            mnuitemDict.CommandTarget = txtMain
            cmnu.Items.Add(mnuitemDict)

            txtMain.ContextMenu.Items.Add(New Separator())


        End If
        ' The clipboard items always come last, so Paste is the final item, which the stop
        ' condition in ClearSpellCheckMenuItems relies on.
        AddCutCopyPasteMenuItems()
    End Sub
    Private Sub AddCutCopyPasteMenuItems()
        Dim mnuItemCut As MenuItem = Nothing
        'cut
        mnuItemCut = New MenuItem()
        mnuItemCut.Header = "Cut"
        AddHandler mnuItemCut.Click, AddressOf CutToolStripItem_Clicked
        cmnu.Items.Add(mnuItemCut)

        mnuItemCut = New MenuItem()
        mnuItemCut.Header = "Copy"
        AddHandler mnuItemCut.Click, AddressOf CopyToolStripItem_Clicked
        cmnu.Items.Add(mnuItemCut)

        mnuItemCut = New MenuItem()
        mnuItemCut.Header = "Paste"
        AddHandler mnuItemCut.Click, AddressOf PasteToolStripItem_Clicked
        cmnu.Items.Add(mnuItemCut)

    End Sub
    Private Function GetMenu(ByRef header As String, command As System.Windows.Input.ICommand, ByRef target As TextBox) As MenuItem
        'create menu item
        Dim mnuItem As New MenuItem With {
           .Header = header,
           .Command = command,
       .CommandParameter = header,
       .CommandTarget = target
       }

        'initialize and return new menu object
        Return mnuItem
    End Function
    ''' <summary>
    ''' Always removes the item at index 0 and detaches the click handlers from Cut, Copy and Paste
    ''' as they go. An empty menu, as on first opening, skips the loop.
    ''' </summary>
    Private Sub ClearSpellCheckMenuItems(ByRef menu As ContextMenu)
        'removes items that correct spelling not in cut/copy/paste group

        Dim mnuItemHeader As String = ""
        If Not (menu Is Nothing) Then
            'continue removing items until cut/copy/paste group reached
            For i As Integer = 0 To menu.Items.Count - 1
                'reset item name
                mnuItemHeader = ""
                'set string representing menu item
                If TypeOf menu.Items(0) Is MenuItem Then mnuItemHeader = CStr(DirectCast(menu.Items(0), MenuItem).Header)

                'perform action based on item name
                Select Case mnuItemHeader
                    Case "Cut" : RemoveHandler DirectCast(menu.Items(0), MenuItem).Click, AddressOf CutToolStripItem_Clicked
                    Case "Copy" : RemoveHandler DirectCast(menu.Items(0), MenuItem).Click, AddressOf CopyToolStripItem_Clicked
                    Case "Paste" : RemoveHandler DirectCast(menu.Items(0), MenuItem).Click, AddressOf PasteToolStripItem_Clicked

                End Select

                'always remove the first item in list
                menu.Items.RemoveAt(0)

                ' For example, [suggestion, Ignore All, separator, Add to Dictionary, separator,
                ' Cut, Copy, Paste] loops eight times and ends empty, because the bound was fixed
                ' at Count - 1.
                If mnuItemHeader = "Paste" Then Exit For
            Next
        End If
    End Sub
    Private Sub txtMain_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtMain.TextChanged
        RaiseEvent TextChanged(sender, e)
    End Sub

    Private Sub CutToolStripItem_Clicked(sender As Object, e As System.EventArgs)

        'pull current carat position, length
        'get string relative to current selection
        Dim myStartPos As Integer = txtMain.SelectionStart
        Dim myLength As Integer = txtMain.SelectionLength
        ' The before and after parts are taken before the length check; with an empty selection
        ' they join back into the full text.
        Dim SB1 As String = txtMain.Text.Substring(0, myStartPos)
        Dim SB2 As String = txtMain.Text.Substring(myStartPos + myLength)

        'need to have text
        If txtMain.SelectionLength > 0 Then
            'copy selection to clipboard, strip it out of current text
            Clipboard.SetText(txtMain.SelectedText)
            ' For example, in "hello world", start 6 and length 5 leave "hello ".
            txtMain.Text = SB1 + SB2

        End If

    End Sub

    Private Sub CopyToolStripItem_Clicked(sender As Object, e As System.EventArgs)

        ' An empty selection leaves the clipboard unchanged.
        If txtMain.SelectionLength > 0 Then
            'copy selection to clipboard
            Clipboard.SetText(txtMain.SelectedText)

        End If

    End Sub

    Private Sub PasteToolStripItem_Clicked(sender As Object, e As System.EventArgs)
        'is there text to paste?
        Dim myStartPos As Integer = txtMain.SelectionStart
        Dim myLength As Integer = txtMain.SelectionLength
        Dim SB1 As String = txtMain.Text.Substring(0, myStartPos)
        Dim SB2 As String = txtMain.Text.Substring(myStartPos + myLength)
        Dim SB As String
        Dim sPaste As String = ""

        ' The pasted text replaces the selection, or is inserted at the caret when nothing is
        ' selected; for example, "abcd" with start 1, length 2 and clipboard "X" gives "aXd".
        If Clipboard.ContainsText Then

            sPaste = Clipboard.GetText
            SB = SB1 + sPaste + SB2
            txtMain.Text = SB

        End If

    End Sub

End Class
