' Manages the current user's task types in a list box. Rows come from a stored procedure and are
' wrapped as TaskType items; the user can add, edit, delete or set a default type, or, in color
' mode, customize a type's colors. Each action helper reports failure by returning False with a
' message in a ByRef string, and the click handlers show that message under the brand name. After
' each successful save the list is rebuilt from the database, not patched in place. The
' two-argument constructor chooses color mode, which the Load handler applies by swapping the
' toolbar and context menu.
Imports SharedObjects
Imports DevExpress.XtraEditors
Public Class frmTaskTypeList
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Constructors/Destructors"

    ''' <summary>
    ''' Opens in the normal editing mode, because bColorPicker keeps its False default.
    ''' </summary>
    Public Sub New(ByVal sBrandName As String)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        mBrandName = sBrandName
    End Sub

    ''' <summary>
    ''' Passing True for bColor puts the form in color mode. The flag is only read in Load and in
    ''' the double-click handler, so setting it after InitializeComponent is early enough.
    ''' </summary>
    Public Sub New(ByVal sBrandName As String, ByVal bColor As Boolean)
        InitializeComponent()
        Me.Icon = Globals.Favicon
        mBrandName = sBrandName
        bColorPicker = bColor
    End Sub

#End Region

    ''' <summary>
    ''' Used as the caption of every message box and passed to each child dialog.
    ''' </summary>
    Private mBrandName As String = ""
    Private bColorPicker As Boolean = False


    ''' <summary>
    ''' Clears the list before querying, so the list stays empty if the fill fails. When iTypeID is
    ''' above zero, the item with that ID is reselected after the reload. With 0, or with an ID that
    ''' no returned row has, no item is selected.
    ''' </summary>
    Private Function LoadTaskTypes(ByRef erMsg As String, Optional ByVal iTypeID As Integer = 0) As Boolean
        Try
            Me.lbTaskTypes.Items.Clear()

            Dim dstGrp As New DataSet
            Dim pArr As New ArrayList
            Dim dta As New CaliberData.Data

            'Fill Group Parameters
            pArr.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))

            ' Converts the untyped ArrayList into the OleDbParameter array that ExecuteSPFill
            ' takes.
            Dim prms() As OleDb.OleDbParameter = CType(pArr.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

            ' The result goes into a table named "Types", which the loop below reads by that name.
            If dta.ExecuteSPFill("[GetTaskTypes]", prms, "Types", dstGrp, erMsg) = False Then Return False

            For Each rw As DataRow In dstGrp.Tables("Types").Rows
                Dim ctlGrp As New TaskType(rw)
                Me.lbTaskTypes.Items.Add(ctlGrp)
            Next

            ' Reloaded items are new objects, so the match is made by TypeID rather than by
            ' reference.
            If iTypeID > 0 Then
                For Each ct As TaskType In Me.lbTaskTypes.Items
                    If ct.TypeID = iTypeID Then
                        Me.lbTaskTypes.SelectedItem = ct
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Opens the editor with no existing type. If the user cancels, or the editor yields Nothing,
    ''' the function returns True and nothing changes.
    ''' </summary>
    Private Function AddTaskType(ByRef erMsg As String) As Boolean
        Try
            Using oForm As New frmEditTaskType(mBrandName)
            If oForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If Not oForm.TaskType Is Nothing Then
                    If oForm.TaskType.Save(erMsg) = False Then Return False

                    If LoadTaskTypes(erMsg) = False Then Return False
                End If
            End If
            End Using

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Passes the selected item itself to the editor. With nothing selected the function returns
    ''' True without doing anything.
    ''' </summary>
    Private Function EditTaskType(ByRef erMsg As String) As Boolean
        Try
            If Not Me.lbTaskTypes.SelectedItem Is Nothing Then
                Using oForm As New frmEditTaskType(CType(Me.lbTaskTypes.SelectedItem, TaskType), mBrandName)
                If oForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If Not oForm.TaskType Is Nothing Then
                        If oForm.TaskType.Save(erMsg) = False Then Return False

                        If LoadTaskTypes(erMsg) = False Then Return False
                    End If
                End If
                End Using
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Deletes by setting IsDeleted and saving, rather than by a separate delete call. A locked
    ''' item yields an error message. Declining the confirmation returns True with no change.
    ''' </summary>
    Private Function DeleteTaskType(ByRef erMsg As String) As Boolean
        Try
            If Not Me.lbTaskTypes.SelectedItem Is Nothing Then
                Dim iType As TaskType = CType(Me.lbTaskTypes.SelectedItem, TaskType)
                If Not iType.IsLocked Then
                    If MessageBox.Show("Any Daily Tasks currently using this Task Type will also be deleted. Do you wish to proceed?", "Delete Task Type", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        iType.IsDeleted = True
                        ' Restores the flag when the save fails, so the item still in the list is
                        ' not left marked as deleted.
                        If iType.Save(erMsg) = False Then iType.IsDeleted = False : Return False

                        If LoadTaskTypes(erMsg) = False Then Return False
                    End If
                Else
                    erMsg = "This item is locked and cannot be deleted."
                    Return False
                End If
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Moves the default flag to the selected type. Every item currently flagged as default is
    ''' cleared and saved first, then the selected item is flagged and saved. System types are
    ''' rejected, and a type that is already the default returns True at once.
    ''' </summary>
    Private Function SetDefault(ByRef erMsg As String) As Boolean
        Try
            If Not Me.lbTaskTypes.SelectedItem Is Nothing Then
                Dim iType As TaskType = TryCast(Me.lbTaskTypes.SelectedItem, TaskType)
                If Not iType Is Nothing Then
                    If iType.SystemType Then
                        erMsg = "Cannot set System Types as Default."
                        Return False
                    Else
                        If iType.IsDefault Then Return True

                        Dim iID As Integer = iType.TypeID

                        For Each tt As TaskType In Me.lbTaskTypes.Items
                            If tt.IsDefault Then
                                tt.IsDefault = False
                                ' When a default item's name contains "*", its first character is
                                ' dropped before saving. For example, "*General" becomes
                                ' "General".
                                If tt.TypeName.Contains("*") Then
                                    tt.TypeName = tt.TypeName.Remove(0, 1)
                                End If
                                ' A failure returns immediately, and items saved earlier in this
                                ' loop keep their cleared flag.
                                If tt.Save(erMsg) = False Then Return False
                            End If
                        Next

                        iType.IsDefault = True
                        If iType.Save(erMsg) = False Then Return False

                        ' Passes the saved ID so the new default stays selected after the list is
                        ' rebuilt.
                        If LoadTaskTypes(erMsg, iID) = False Then Return False
                    End If
                End If
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' If loading fails, Exit Sub also skips the button setup and the color-mode switch below.
    ''' </summary>
    Private Sub frmTaskList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim erMsg As String = ""
        If LoadTaskTypes(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
            Exit Sub
        End If

        ' A fresh load selects nothing, so these two normally start disabled until the user picks
        ' an item.
        Me.tsbEdit.Enabled = If(Me.lbTaskTypes.SelectedItem Is Nothing, False, True)
        Me.tsbDelete.Enabled = If(Me.lbTaskTypes.SelectedItem Is Nothing, False, True)

        ' In color mode the editing toolbar and the main context menu give way to the color
        ' toolbar and the cmColors menu.
        If bColorPicker Then
            Me.tsMain.Visible = False
            Me.tsColors.Visible = True
            Me.lbTaskTypes.ContextMenuStrip = Me.cmColors
        End If
    End Sub

    Private Sub shared_Add(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmMainAdd.Click, tsbAdd.Click
        Dim erMsg As String = ""
        If AddTaskType(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
            Exit Sub
        End If
    End Sub

    Private Sub shared_Edit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click, cmMainEdit.Click
        Dim erMsg As String = ""
        If EditTaskType(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
            Exit Sub
        End If
    End Sub

    Private Sub shared_Delete(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click, cmMainDelete.Click
        Dim erMsg As String = ""
        If DeleteTaskType(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
            Exit Sub
        End If
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Routes the double-click through the toolbar buttons' PerformClick, so it runs the same
    ''' handler as clicking the edit or customize button.
    ''' </summary>
    Private Sub lbTaskTypes_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTaskTypes.DoubleClick
        If Not bColorPicker Then
            Me.tsbEdit.PerformClick()
        Else
            Me.tsbCustomize.PerformClick()
        End If
    End Sub

    Private Sub lbTaskTypes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lbTaskTypes.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right-click selects the item under the pointer before the context menu opens, so
            ' menu commands act on it. IndexFromPoint gives -1 over empty space, and then the
            ' selection is left as it is.
            Dim index As Integer = Me.lbTaskTypes.IndexFromPoint(New System.Drawing.Point(e.X, e.Y))
            If index >= 0 Then
                Me.lbTaskTypes.SelectedItem = Me.lbTaskTypes.Items(index)
            End If
        End If
    End Sub

    Private Sub lbTaskTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbTaskTypes.SelectedIndexChanged
        Me.tsbEdit.Enabled = If(Me.lbTaskTypes.SelectedItem Is Nothing, False, True)
        Me.tsbDelete.Enabled = If(Me.lbTaskTypes.SelectedItem Is Nothing, False, True)
    End Sub

    ''' <summary>
    ''' Edit and Set Default need only a selection. Delete is also disabled for locked or system
    ''' types.
    ''' </summary>
    Private Sub cmMain_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmMain.Opening
        Me.cmMainEdit.Enabled = If(Me.lbTaskTypes.SelectedItem Is Nothing, False, True)
        Me.cmMainSetDefault.Enabled = If(Me.lbTaskTypes.SelectedItem Is Nothing, False, True)

        Dim dFlag As Boolean = False
        If Not Me.lbTaskTypes.SelectedItem Is Nothing Then
            Dim iI As TaskType = CType(Me.lbTaskTypes.SelectedItem, TaskType)
            ' Or is not short-circuiting here, so both properties are read. The result is True
            ' only when the type is neither locked nor a system type.
            dFlag = Not (iI.IsLocked Or iI.SystemType)
        End If
        Me.cmMainDelete.Enabled = dFlag
    End Sub

    Private Sub frmTaskTypeList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Draws the themed gradient across the whole client area on each repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub cmMainSetDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmMainSetDefault.Click
        Dim erMsg As String = ""
        If SetDefault(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Opens the color dialog for the selected type with the current user's ID. On OK the list is
    ''' reloaded and the same type is reselected by its ID.
    ''' </summary>
    Private Sub tsbCustomize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCustomize.Click
        If Not Me.lbTaskTypes.SelectedItem Is Nothing Then
            Dim iCode As TaskType = CType(Me.lbTaskTypes.SelectedItem, TaskType)
            Using dForm As New frmColorPicker(Globals.gUsr.RefID, iCode, mBrandName)
            If dForm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim erMsg As String = ""
                If LoadTaskTypes(erMsg, iCode.TypeID) = False Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
                    Exit Sub
                End If
            End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The context-menu entry reuses the toolbar button's handler, so both follow the same path.
    ''' </summary>
    Private Sub cmColorsCustomize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmColorsCustomize.Click
        Me.tsbCustomize.PerformClick()
    End Sub
End Class
