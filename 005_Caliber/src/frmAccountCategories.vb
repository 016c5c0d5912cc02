' Shows one client's account categories in a list box and lets the user add, rename and delete
' them. The constructor loads the rows through a stored procedure, wraps each AccountCategory in a
' ComboObj whose Tag holds the object, and orders them by DisplayOrder. Add and Edit change only
' the in-memory objects. Delete saves right away with the deleted flag set. btnSave writes every
' remaining item with its list position as display order and closes with OK. The caller then reads
' ACList and AddedAC. Categories with ClientID 0 are treated as masters: they get an "(M) " prefix
' and, when a positive client is set, a warning before they are changed.
Imports Caliber.Base

Imports DevExpress.XtraCharts

Public Class frmAccountCategories

#Region "Attributes And Properties"

    ''' <summary>
    ''' The ClientID whose Account Categories are listed
    ''' </summary>
    Private mClientID As Integer = 0

    ''' <summary>
    ''' The Account Category most recently added by the user
    ''' </summary>
    ''' <remarks>The Items in the listbox will wrap AccountCategories in SharedObjects.ComboObjs</remarks>
    Private mAddedAC As AccountCategory

    ''' <summary>
    ''' Get the added <see cref="AccountCategory"/>.
    ''' </summary>
    Public ReadOnly Property AddedAC() As AccountCategory
        Get
            ' Holds only the last category added during this session, and Nothing if none was
            ' added; earlier additions are reachable only through ACList.
            Return mAddedAC
        End Get
    End Property

    ''' <summary>
    ''' Builds a new ArrayList on each call from the list box's current items, in display order.
    ''' Categories removed by Delete are no longer in the list, so they are not included.
    ''' </summary>
    Public ReadOnly Property ACList() As ArrayList
        Get
            Dim list As New ArrayList()
            For Each obj As SharedObjects.ComboObj In lstCategories.Items
                list.Add(obj.Tag)
            Next
            Return list
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <remarks>All Account Categories are instanced into ComboObjs immediately.</remarks>
    Public Sub New(ByVal iClientID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
        mClientID = iClientID

        Dim strSQL As String = ""
        Dim ds As New DataSet()

        strSQL = "EXEC LoadAccountCategories " & AlmeVo.xNullFunctions.iNull(iClientID, 1, True)
        Dim strError As String = ""

        ' On a load failure the error is shown and the constructor returns early, leaving the list
        ' empty; the form is still created, and Save would then have nothing to write.
        If Not DT.SelectFill(strSQL, "Cats", ds, strError) Then
            MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' An empty filter selects all rows, and the sort string orders them by DisplayOrder
        ' ascending, so list positions start out matching the stored order that btnSave writes
        ' back.
        For Each dRow As DataRow In ds.Tables("Cats").Select("", "DisplayOrder")
            Dim cat As AccountCategory = New AccountCategory(dRow)
            Dim itemName = cat.CategoryName
            ' A row with ClientID 0 and an ID other than -1 is shown as a master: ID 5 named
            ' "Assets" appears as "(M) Assets", while an ID of -1 is shown with its plain name.
            ' The prefix affects only the displayed text, not the category's name.
            If cat.ClientID = 0 And cat.AcctCategoryID <> -1 Then itemName = "(M) " + cat.CategoryName
            ' The Tag carries the AccountCategory so that Edit, Delete, ACList and btnSave can
            ' cast it back from the selected or indexed item.
            Dim obj As New SharedObjects.ComboObj(cat.AcctCategoryID, itemName)
            obj.Tag = cat
            lstCategories.Items.Add(obj)
        Next

    End Sub

#End Region

#Region " Private  Methods "

    ''' <summary>
    ''' Prompts for a name and appends a new category for mClientID at the end of the list. An empty
    ''' answer, including Cancel on the InputBox, adds nothing. The category is not written to the
    ''' database here; btnSave persists it along with the rest.
    ''' </summary>
    Private Sub Add()
        ' Every method here uses the same wrapper: it logs entry, times the body with a stopwatch,
        ' logs and rethrows any exception, and logs the elapsed milliseconds in Finally.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Account Category List", False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ac As AccountCategory = New AccountCategory()
            Dim strName = InputBox("Enter Account Category name.")
            If strName <> "" Then
                ac = New AccountCategory()
                ac.CategoryName = strName
                ac.ClientID = mClientID
                ' The count before the append equals the new item's index: with 4 items already
                ' listed, DisplayOrder becomes 4, and the new item lands at index 4.
                ac.DisplayOrder = lstCategories.Items.Count

                Dim obj As New SharedObjects.ComboObj(ac.AcctCategoryID, ac.CategoryName)
                obj.Tag = ac
                lstCategories.Items.Add(obj)
                mAddedAC = ac
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "GL.Master Account Category List")
        End Try
    End Sub

    ''' <remarks>If mClientID is greater than 0 and the selected Account Category is a master,
    ''' a warning is given first. If the user chooses Yes, the name may be changed.
    ''' 
    ''' If mClientID is 0 or less, the user may freely edit all Account Categories without warning.</remarks>
    Private Sub Edit()
        ' With no selection nothing happens. A rename changes the object and the list text only;
        ' it reaches the database when btnSave runs.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Account Category List", False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            If lstCategories.SelectedItem IsNot Nothing Then
                Dim obj As SharedObjects.ComboObj = CType(lstCategories.SelectedItem, SharedObjects.ComboObj)
                Dim ac As AccountCategory = CType(obj.Tag, AccountCategory)

                Dim cat = ac.CategoryName
                ' The warning is shown only when the form was opened for a specific client
                ' (mClientID > 0) and the selected item is a master (ClientID 0). Answering No
                ' leaves the category untouched.
                If mClientID > 0 AndAlso (ac.ClientID = 0) Then
                    Dim dr = MsgBox("You are attempting to change a master Account Category name." + vbCrLf +
                          "This change will affect all clients using this category throughout" + vbCrLf +
                          "the system." + vbCrLf +
                          "Do you wish to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm")

                    If dr = MsgBoxResult.No Then
                        Return
                    End If
                End If

                ' The prompt is prefilled with the current name. An empty result, including
                ' Cancel, keeps the old name.
                cat = InputBox("Enter New Account Category name.", "Edit Category", ac.CategoryName)
                If cat <> "" Then
                    ac.CategoryName = cat
                    obj.Text = cat

                    ' Remove and reinsert the listbox item so that it updates and doesn't appear selected still even if not
                    Dim index As Integer = lstCategories.SelectedIndex
                    lstCategories.Items.Remove(obj)
                    lstCategories.Items.Insert(index, obj)
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "GL.Master Account Category List")
        End Try
    End Sub

    ''' <remarks>After confirmation, the selected Account Category is flagged as deleted,
    ''' saved and removed from the list.</remarks>
    Private Sub Delete()
        ' Unlike Add and Edit, a confirmed delete is saved at once, so it is not undone by
        ' cancelling the form.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Account Category List", False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            If lstCategories.SelectedItem IsNot Nothing Then
                Dim obj As SharedObjects.ComboObj = CType(lstCategories.SelectedItem, SharedObjects.ComboObj)

                Dim ac As AccountCategory = CType(obj.Tag, AccountCategory)
                Dim strMsg As String = ""
                ' Only a positive client combined with a master category gets the system-wide
                ' warning; every other case gets the plain confirmation naming the category.
                If mClientID > 0 Then
                    If ac.ClientID = 0 Then
                        strMsg = "You are attempting to delete a master Account Category name." + vbCrLf +
                      "This change will affect all clients using this category throughout" + vbCrLf +
                      "the system." + vbCrLf +
                      "Do you wish to continue?"
                    Else
                        strMsg = "Are you sure you wish to delete the category '" & ac.CategoryName & "'?"
                    End If
                Else
                    strMsg = "Are you sure you wish to delete the category '" & ac.CategoryName & "'?"
                End If

                ' Any answer other than Yes aborts before anything is changed.
                If MsgBox(strMsg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") <> MsgBoxResult.Yes Then
                    Exit Sub
                End If

                ' Delete in datatable while saving
                Dim strError As String = ""
                ' The deleted flag is set before Save so that Save performs the deletion. If Save
                ' fails, the flag is cleared again, so the item stays in the list as a live
                ' category and a later btnSave will not delete it.
                ac.IsDeleted = True
                If Not ac.Save(strError) Then
                    ac.IsDeleted = False
                    MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' The item is removed only after a successful save, so ACList and btnSave no
                ' longer see it.
                lstCategories.Items.Remove(obj)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "GL.Master Account Category List")
        End Try
    End Sub

#End Region

#Region "Event Handlers"

    ''' <remarks>Saves every Account Category with its position as its display order,
    ''' then closes the form with OK unless an error occurred.</remarks>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Account Category List", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Dim strError As String = ""

            ' DoEvents lets the wait cursor appear before the save loop blocks the UI thread.
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            Try
                ' Each item is saved in list order with DisplayOrder set to its index. For
                ' example, the third item gets 2, so any gaps left by deletions are closed up.
                For i As Integer = 0 To lstCategories.Items.Count - 1
                    Dim ac As AccountCategory = DirectCast(CType(lstCategories.Items(i), SharedObjects.ComboObj).Tag, AccountCategory)
                    ac.DisplayOrder = i

                    ' A failed save only shows its error; the loop moves on to the next item, and
                    ' the form still closes with OK afterwards.
                    If Not ac.Save(strError) Then
                        MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End If
                Next
            Catch ex As Exception
                ' An exception from the loop is shown rather than rethrown, and Exit Sub skips
                ' setting DialogResult, so the form stays open. The inner Finally still restores
                ' the cursor.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            Finally
                Me.Cursor = Cursors.Default
                Application.DoEvents()
            End Try

            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "GL.Master Account Category List")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Account Category List", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Setting DialogResult closes the form when it is shown modally and reports Cancel to
            ' the caller.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "GL.Master Account Category List")
        End Try
    End Sub

    Private Sub frmAccountCategories_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Account Category List", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Repaints the gradient over the whole client area on every Paint event.
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "GL.Master Account Category List")
        End Try
    End Sub

    Private Sub tsbAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbAdd.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Account Category List", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            ' Add, Edit and Delete log and rethrow their own exceptions, so these handlers pass
            ' any failure on after logging it as well.
            Add()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "GL.Master Account Category List")
        End Try
    End Sub

    Private Sub tsbEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Account Category List", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Edit()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "GL.Master Account Category List")
        End Try
    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "GL.Master Account Category List", New Object() {sender, e}, False)
        Dim stpWatch As Stopwatch = Stopwatch.StartNew()
        Try
            Delete()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpWatch.ElapsedMilliseconds, "GL.Master Account Category List")
        End Try
    End Sub
#End Region

End Class
