' Drives frmNote through its private members by reflection. It checks which visibility flags a
' saved note gets, either from the chosen "Visible to" entry or from the form's checkboxes.
Imports System.Reflection
Imports System.Windows.Forms
Imports AlmeVo.Enums
Imports Notes
Imports Xunit

Public Class NoteVisibilityTests

    ' The "Visible to" choices in order: Everyone, Managers and Reviewers, Managers Only.
    <Theory>
    <InlineData(NoteTypes.Client, 0, False, False)>
    <InlineData(NoteTypes.PublicHomeowner, 0, False, True)>
    <InlineData(NoteTypes.Client, 1, True, True)>
    <InlineData(NoteTypes.Client, 2, True, False)>
    <InlineData(NoteTypes.Unit, 0, True, True)> ' other types keep the two checkboxes (both checked on a new form)
    Public Sub Save_TakesWhoMaySeeTheNoteFromVisibleToOnlyForClientNotes(type As NoteTypes, visibleTo As Integer, internalOnly As Boolean, boardOK As Boolean)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "tester", "pw")
        Dim note As New CommonClasses.Note(New CaliberData.ConnectionParameters("", "", ConnectionTypes.DirectOnly, SharedObjects.Globals.gUsr))
        Using f As New frmNote(note, True, type, False)
            ' Invokes a non-public instance method of the form by name. LoadVisibilityComboBox
            ' runs first so the combo has entries for the index set below.
            Dim run = Sub(name As String, args As Object()) GetType(frmNote).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
            run("LoadVisibilityComboBox", Nothing)
            Dim visible As Object = f.Controls.Find("cboVisibleTo", True)(0)
            ' visible is typed Object, so SelectedIndex is set through late binding.
            visible.SelectedIndex = visibleTo
            run("btnSave_Click", New Object() {Nothing, EventArgs.Empty})
            Assert.Equal(DialogResult.OK, f.DialogResult)
        End Using
        ' The flags are read after the form is disposed, because the save wrote them onto the note
        ' object.
        Assert.Equal(internalOnly, note.InternalViewOnly)
        Assert.Equal(boardOK, note.BoardMembersOK)
    End Sub

End Class
