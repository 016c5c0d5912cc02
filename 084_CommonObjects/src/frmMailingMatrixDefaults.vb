' Lets the user view and edit default mailing-matrix settings, one entry per correspondence type,
' and then save them. LoadDefaults fills one DataSet from two stored procedures. It builds a
' MailingMatrixDefault for each row of the first result, gives it three MailMatrixDefaultByType
' children (PrimaryOwner, Owner, NonOwner) filled from the second result, and lists the objects in
' lstMM. Selecting an item copies its values into the check boxes, and the CheckedChanged handlers
' write user edits straight back into the selected object while cascading checked and enabled
' state from master boxes to per-type boxes. The mbLoading flag marks updates made by code so that
' most handlers skip that write-back.
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Public Class frmMailingMatrixDefaults
    ''' <summary>
    ''' Set while code, not the user, changes the check boxes; the default, force and per-type
    ''' handlers test it and skip writing to the selected item, but the two Allow handlers do not
    ''' test it.
    ''' </summary>
    Dim mbLoading As Boolean = False
    Private Sub frmMailingMatrixDefaults_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = SharedObjects.Globals.Favicon

        ' LoadDefaults sets and clears this flag itself in its Finally, so it is already False
        ' when the next line runs; its Boolean result is not used here.
        mbLoading = True
        LoadDefaults()
        mbLoading = False

    End Sub
    ''' <summary>
    ''' Returns False after showing a message if either stored procedure fails or any exception is
    ''' thrown. On success lstMM gains one item per MM row; items are appended without clearing, so
    ''' a second call would add another full set.
    ''' </summary>
    Private Function LoadDefaults() As Boolean
        Dim lds As New DataSet
        Dim lsMessage As String = ""
        Try
            mbLoading = True
            ' Both results land in the same DataSet under the table names MM and MMD, which the
            ' loop below reads by name.
            If Not Globals.DT.ExecuteSPFill("[GetDefaultMailMatrix]", "MM", lds, lsMessage) Then
                MsgBox(lsMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            End If
            If Not Globals.DT.ExecuteSPFill("[GetContactMailMatrixDefaults]", "MMD", lds, lsMessage) Then
                MsgBox(lsMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            End If
            ' Objects are collected first and only added to lstMM after every row has been built,
            ' so an exception inside the loop leaves the list box unchanged.
            Dim larrMM As New List(Of MailingMatrixDefault)
            For Each ldr As DataRow In lds.Tables("MM").Rows

                Dim lMailingMatrix As New MailingMatrixDefault(ldr)
                Dim ldgr As New DataGridViewRow
                larrMM.Add(lMailingMatrix)
                'first contact type
                Dim lcontactDefault As New MailMatrixDefaultByType(MMContactDefaultTypes.PrimaryOwner, xNullFunctions.iNull(ldr.Item("MailingMatrixID"), 0, False))
                ' The filter pairs this item's MailingMatrixID with the MMD CorrespondenceTypeID
                ' and the child's contact type as its enum integer, e.g. an ID of 7 gives
                ' "CorrespondenceTypeID = 7 AND ContactType = " followed by PrimaryOwner's value.
                ' Populate runs once per matching row; with no match the child keeps its
                ' constructed values.
                For Each ldrContactDefault As DataRow In lds.Tables("MMD").Select("CorrespondenceTypeID = " & xNullFunctions.iNull(lMailingMatrix.MailingMatrixID, 1, False) & " AND ContactType = " & xNullFunctions.iNull(lcontactDefault.MailingMatrixContactType, 1, False))

                    lcontactDefault.Populate(ldrContactDefault)

                Next
                lMailingMatrix.ContactDefaultTypes.Add(lcontactDefault)
                ' The same lookup is repeated for the Owner type, reusing the variable after the
                ' previous child has been added to the list.
                lcontactDefault = New MailMatrixDefaultByType(MMContactDefaultTypes.Owner, xNullFunctions.iNull(ldr.Item("MailingMatrixID"), 0, False))
                For Each ldrContactDefault As DataRow In lds.Tables("MMD").Select("CorrespondenceTypeID = " & xNullFunctions.iNull(lMailingMatrix.MailingMatrixID, 1, False) & " AND ContactType = " & xNullFunctions.iNull(lcontactDefault.MailingMatrixContactType, 1, False))

                    lcontactDefault.Populate(ldrContactDefault)

                Next
                lMailingMatrix.ContactDefaultTypes.Add(lcontactDefault)
                lcontactDefault = New MailMatrixDefaultByType(MMContactDefaultTypes.NonOwner, xNullFunctions.iNull(ldr.Item("MailingMatrixID"), 0, False))
                For Each ldrContactDefault As DataRow In lds.Tables("MMD").Select("CorrespondenceTypeID = " & xNullFunctions.iNull(lMailingMatrix.MailingMatrixID, 1, False) & " AND ContactType = " & xNullFunctions.iNull(lcontactDefault.MailingMatrixContactType, 1, False))

                    lcontactDefault.Populate(ldrContactDefault)

                Next
                lMailingMatrix.ContactDefaultTypes.Add(lcontactDefault)


            Next
            ' Layout is suspended while all items are added in one pass.
            lstMM.SuspendLayout()
            For Each lmm As MailingMatrixDefault In larrMM
                lstMM.Items.Add(lmm)
            Next
            lstMM.ResumeLayout()

        Catch ex As Exception
            ' The Finally below still clears mbLoading after this message.
            MsgBox(ex.Message)
            Return False
        Finally
            mbLoading = False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Packs five values in a fixed order: Correspondence, MailEnabled, EmailEnabled, MailDefault,
    ''' EmailDefault; ForceMail is not included.
    ''' </summary>
    Private Function GetDGArray(ByVal mm As MailingMatrixDefault) As Object()
        Return New ArrayList(New Object() {mm.Correspondence, mm.MailEnabled, mm.EmailEnabled, mm.MailDefault, mm.EmailDefault}).ToArray(GetType(Object))
    End Function

    Private Sub frmMailingMatrixDefaults_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Repaints the whole client area with the shared gradient on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Edits already written into the list objects are not persisted by this path.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Dim lsMessage As String = ""
            ' Saves items in list order and stops at the first Save that returns False, showing
            ' its message and leaving the form open; items saved before it stay saved, and
            ' DialogResult becomes OK only when every Save succeeds.
            For Each lm As MailingMatrixDefault In lstMM.Items

                If Not lm.Save(lsMessage) Then
                    MsgBox(lsMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End Try
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstMM.SelectedIndexChanged
        ' Raised so the default, force and per-type handlers do not write the values being loaded
        ' back into lmm.
        mbLoading = True
        If lstMM.SelectedItem IsNot Nothing Then
            Dim lmm As MailingMatrixDefault = DirectCast(lstMM.SelectedItem, MailingMatrixDefault)
            chkAllowEmailMaster.Enabled = True
            chkDefaultEmailMaster.Enabled = True

            ' Each Allow box is set before its dependent boxes. Unchecking an Allow box runs a
            ' handler that clears and disables those boxes, and the following lines then restore
            ' their values from lmm. The Allow handlers ignore mbLoading, so they also write
            ' MailEnabled or EmailEnabled back with the value just read.
            chkAllowEmailMaster.Checked = lmm.EmailEnabled
            chkAllowMailMaster.Checked = lmm.MailEnabled
            chkDefaultMailMaster.Checked = lmm.MailDefault
            chkDefaultMailMaster.Enabled = lmm.MailEnabled
            chkDefaultEmailMaster.Checked = lmm.EmailDefault
            chkDefaultEmailMaster.Enabled = lmm.EmailEnabled
            chkForceMailMaster.Checked = lmm.ForceMail
            chkForceMailMaster.Enabled = lmm.MailEnabled
            ' Coupons never allow email, so every email box is cleared and disabled. Because
            ' chkAllowEmailMaster's handler ignores mbLoading, unchecking it here also sets the
            ' selected item's EmailEnabled to False.
            If lmm.Correspondence = "Coupons" Then
                chkAllowEmailMaster.Checked = False
                chkDefaultEmailMaster.Checked = False
                chkAllowEmailMaster.Enabled = False
                chkDefaultEmailMaster.Enabled = False
                chkPrimaryDefaultEmail.Checked = False
                chkPrimaryDefaultEmail.Enabled = False
                chkOwnerDefaultEmail.Checked = False
                chkOwnerDefaultEmail.Enabled = False
                chkNonOwnerDefaultEmail.Checked = False
                chkNonOwnerDefaultEmail.Enabled = False
            End If
            Dim lcmdt As MailMatrixDefaultByType
            'becoming primary owner
            lcmdt = lmm.ContactDefaultTypes.Find(Function(x) x.MailingMatrixContactType = MMContactDefaultTypes.PrimaryOwner)
            ' The Owner and NonOwner lookups run only when a PrimaryOwner child exists; items
            ' built by LoadDefaults always have all three children, so each Find returns one.
            If lcmdt IsNot Nothing Then
                chkPrimaryDefaultMail.Checked = lcmdt.MailDefault
                chkPrimaryDefaultMail.Enabled = lmm.MailEnabled
                chkPrimaryDefaultEmail.Checked = lcmdt.EmailDefault
                chkPrimaryDefaultEmail.Enabled = lmm.EmailEnabled
                'becoming owner
                lcmdt = lmm.ContactDefaultTypes.Find(Function(x) x.MailingMatrixContactType = MMContactDefaultTypes.Owner)
                chkOwnerDefaultEmail.Checked = lcmdt.EmailDefault
                chkOwnerDefaultEmail.Enabled = lmm.EmailEnabled
                chkOwnerDefaultMail.Checked = lcmdt.MailDefault
                chkOwnerDefaultMail.Enabled = lmm.MailEnabled
                'becoming non owner
                lcmdt = lmm.ContactDefaultTypes.Find(Function(x) x.MailingMatrixContactType = MMContactDefaultTypes.NonOwner)
                chkNonOwnerDefaultEmail.Checked = lcmdt.EmailDefault
                chkNonOwnerDefaultEmail.Enabled = lmm.EmailEnabled
                chkNonOwnerDefaultMail.Checked = lcmdt.MailDefault
                chkNonOwnerDefaultMail.Enabled = lmm.MailEnabled
            End If

        End If
        mbLoading = False
    End Sub

    Private Sub chkAllowMailMaster_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowMailMaster.CheckedChanged
        ' The UI is updated before the item. When the box is unchecked outside loading, the
        ' cascade first clears MailDefault, ForceMail and the per-type mail defaults through their
        ' own handlers, and only then is MailEnabled written.
        UpdateAllowMailUI()
        If lstMM.SelectedItem IsNot Nothing Then
            DirectCast(lstMM.SelectedItem, MailingMatrixDefault).MailEnabled = chkAllowMailMaster.Checked
        End If
    End Sub

    ''' <summary>
    ''' Checking re-enables the dependent mail boxes but leaves them unchecked; unchecking clears
    ''' and disables them. Clearing chkDefaultMailMaster also cascades to the three per-type mail
    ''' boxes through its handler.
    ''' </summary>
    Private Sub UpdateAllowMailUI()
        If chkAllowMailMaster.Checked Then
            chkDefaultMailMaster.Enabled = True
            chkForceMailMaster.Enabled = True
            chkPrimaryDefaultMail.Enabled = True
            chkOwnerDefaultMail.Enabled = True
            chkNonOwnerDefaultMail.Enabled = True

        Else
            'other items need to be unchecked but disabled
            chkDefaultMailMaster.Enabled = False
            chkForceMailMaster.Enabled = False
            chkDefaultMailMaster.Checked = False
            chkForceMailMaster.Checked = False
            chkPrimaryDefaultMail.Enabled = False
            chkPrimaryDefaultMail.Checked = False
            chkOwnerDefaultMail.Enabled = False
            chkOwnerDefaultMail.Checked = False
            chkNonOwnerDefaultMail.Enabled = False
            chkNonOwnerDefaultMail.Checked = False
        End If
    End Sub

    Private Sub chkDefaultMailMaster_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefaultMailMaster.CheckedChanged
        If Not mbLoading Then
            If lstMM.SelectedItem IsNot Nothing Then
                ' A user change to the master mail default is copied to the three per-type mail
                ' boxes, whose handlers then store it on the matching children. For example,
                ' checking it sets MailDefault to True on the item and on its PrimaryOwner, Owner
                ' and NonOwner children. Only boxes whose value actually changes raise
                ' CheckedChanged.
                DirectCast(lstMM.SelectedItem, MailingMatrixDefault).MailDefault = chkDefaultMailMaster.Checked
                chkPrimaryDefaultMail.Checked = chkDefaultMailMaster.Checked
                chkOwnerDefaultMail.Checked = chkDefaultMailMaster.Checked
                chkNonOwnerDefaultMail.Checked = chkDefaultMailMaster.Checked
            End If
        End If
    End Sub

    Private Sub chkForceMailMaster_CheckedChanged(sender As Object, e As EventArgs) Handles chkForceMailMaster.CheckedChanged
        If Not mbLoading Then
            If lstMM.SelectedItem IsNot Nothing Then
                ' Only ForceMail is stored; no other box depends on it.
                DirectCast(lstMM.SelectedItem, MailingMatrixDefault).ForceMail = chkForceMailMaster.Checked
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the mail Allow box, with the UI logic inline and no force box on
    ''' the email side.
    ''' </summary>
    Private Sub chkAllowEmailMaster_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowEmailMaster.CheckedChanged
        If chkAllowEmailMaster.Checked Then
            chkDefaultEmailMaster.Enabled = True

            chkPrimaryDefaultEmail.Enabled = True
            chkOwnerDefaultEmail.Enabled = True
            chkNonOwnerDefaultEmail.Enabled = True
        Else
            'other items need to be unchecked but disabled
            chkDefaultEmailMaster.Enabled = False
            chkDefaultEmailMaster.Checked = False

            chkPrimaryDefaultEmail.Enabled = False
            chkOwnerDefaultEmail.Enabled = False
            chkNonOwnerDefaultEmail.Enabled = False
            chkPrimaryDefaultEmail.Checked = False
            chkOwnerDefaultEmail.Checked = False
            chkNonOwnerDefaultEmail.Checked = False
        End If
        If lstMM.SelectedItem IsNot Nothing Then
            DirectCast(lstMM.SelectedItem, MailingMatrixDefault).EmailEnabled = chkAllowEmailMaster.Checked
        End If

    End Sub

    Private Sub chkDefaultEmailMaster_CheckedChanged(sender As Object, e As EventArgs) Handles chkDefaultEmailMaster.CheckedChanged
        If Not mbLoading Then
            If lstMM.SelectedItem IsNot Nothing Then
                ' Mirrors the mail default cascade for email, pushing the master value to the
                ' three per-type email boxes and so to their children.
                DirectCast(lstMM.SelectedItem, MailingMatrixDefault).EmailDefault = chkDefaultEmailMaster.Checked
                chkPrimaryDefaultEmail.Checked = chkDefaultEmailMaster.Checked
                chkOwnerDefaultEmail.Checked = chkDefaultEmailMaster.Checked
                chkNonOwnerDefaultEmail.Checked = chkDefaultEmailMaster.Checked
            End If
        End If
    End Sub

    Private Sub chkPrimaryDefaultMail_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrimaryDefaultMail.CheckedChanged
        If Not mbLoading Then
            If lstMM.SelectedItem IsNot Nothing Then
                ' Find relies on LoadDefaults having added a PrimaryOwner child; without one this
                ' line would throw a NullReferenceException.
                DirectCast(lstMM.SelectedItem, MailingMatrixDefault).ContactDefaultTypes.Find(Function(x) x.MailingMatrixContactType = MMContactDefaultTypes.PrimaryOwner).MailDefault = chkPrimaryDefaultMail.Checked

            End If
        End If
    End Sub

    Private Sub chkPrimaryDefaultEMail_CheckedChanged(sender As Object, e As EventArgs) Handles chkPrimaryDefaultEmail.CheckedChanged
        If Not mbLoading Then
            If lstMM.SelectedItem IsNot Nothing Then
                DirectCast(lstMM.SelectedItem, MailingMatrixDefault).ContactDefaultTypes.Find(Function(x) x.MailingMatrixContactType = MMContactDefaultTypes.PrimaryOwner).EmailDefault = chkPrimaryDefaultEmail.Checked
            End If
        End If
    End Sub

    Private Sub chkOwnerDefaultMail_CheckedChanged(sender As Object, e As EventArgs) Handles chkOwnerDefaultMail.CheckedChanged
        If Not mbLoading Then
            If lstMM.SelectedItem IsNot Nothing Then
                ' Same as the PrimaryOwner handler, but updates the Owner child's MailDefault.
                DirectCast(lstMM.SelectedItem, MailingMatrixDefault).ContactDefaultTypes.Find(Function(x) x.MailingMatrixContactType = MMContactDefaultTypes.Owner).MailDefault = chkOwnerDefaultMail.Checked

            End If
        End If
    End Sub

    Private Sub chkOwnerDefaultEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkOwnerDefaultEmail.CheckedChanged
        If Not mbLoading Then
            If lstMM.SelectedItem IsNot Nothing Then
                ' Same as the PrimaryOwner handler, but updates the Owner child's EmailDefault.
                DirectCast(lstMM.SelectedItem, MailingMatrixDefault).ContactDefaultTypes.Find(Function(x) x.MailingMatrixContactType = MMContactDefaultTypes.Owner).EmailDefault = chkOwnerDefaultEmail.Checked
            End If
        End If
    End Sub

    Private Sub chkNonOwnerDefaultMail_CheckedChanged(sender As Object, e As EventArgs) Handles chkNonOwnerDefaultMail.CheckedChanged
        If Not mbLoading Then
            If lstMM.SelectedItem IsNot Nothing Then
                ' Same as the PrimaryOwner handler, but updates the NonOwner child's MailDefault.
                DirectCast(lstMM.SelectedItem, MailingMatrixDefault).ContactDefaultTypes.Find(Function(x) x.MailingMatrixContactType = MMContactDefaultTypes.NonOwner).MailDefault = chkNonOwnerDefaultMail.Checked
            End If
        End If
    End Sub

    Private Sub chkNonOwnerDefaultEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkNonOwnerDefaultEmail.CheckedChanged
        If Not mbLoading Then
            If lstMM.SelectedItem IsNot Nothing Then
                ' Same as the PrimaryOwner handler, but updates the NonOwner child's EmailDefault.
                DirectCast(lstMM.SelectedItem, MailingMatrixDefault).ContactDefaultTypes.Find(Function(x) x.MailingMatrixContactType = MMContactDefaultTypes.NonOwner).EmailDefault = chkNonOwnerDefaultEmail.Checked
            End If
        End If
    End Sub
End Class
