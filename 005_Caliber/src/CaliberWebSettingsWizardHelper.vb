' Loads and converts the Caliber Web settings data the wizard edits, through Globals.DT: the
' clients flagged for Caliber Web, each client's contact groups with their per-group settings, the
' payment provider list, and the 'other' email list in both its semicolon-joined and list forms.
' Each function reports through a Boolean result plus a ByRef error message instead of throwing,
' and a caught exception becomes a fixed message. LoadClientContactGroups calls
' LoadSettingsForContactGroup once per group, so its two output lists line up by index.
Imports DevExpress.XtraEditors
Imports System.Data.OleDb
Imports System.Collections.Generic
Imports System.Security.Cryptography
Imports System.Linq
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports AlmeVo

Public Class CaliberWebSettingsWizardHelper

    Enum ViewType
        Master
        Client
    End Enum

    Public CalpayFont As Font = New Font("Arial", 9, FontStyle.Bold)

    ''' <summary>
    ''' IDs are appended to the caller's list rather than replacing it, so a reused list keeps
    ''' earlier entries; a null ClientID is added as 0. Only clients with UseCaliberWeb set, not
    ''' deleted and not inactive are returned, and a null InActive counts as active.
    ''' </summary>
    Function LoadClients(ByRef lClients As List(Of Integer), ByRef erMsg As String) As Boolean
        Try

            ' create new dataset and datatable
            Dim ds As DataSet = New DataSet()
            Dim vSql As String = "SELECT ClientID FROM Clients WHERE UseCaliberWeb = 1 AND IsDeleted = 0 AND ISNULL(InActive, 0) = 0"

            ' load it
            Globals.DT.SelectFill(vSql, "WEB", ds, erMsg)

            ' handle where there are results
            For Each row As DataRow In ds.Tables("WEB").Rows
                lClients.Add(iNull(row("ClientID"), 0))
            Next

        Catch ex As Exception
            erMsg = "Error loading client list"
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' On success both lists are rebuilt. lClientContactGroups holds GroupName as text and GroupID
    ''' as value, and lGroupSettings holds the matching settings at the same index, with Nothing
    ''' where a group has no settings row. If any group's settings fail to load, the function
    ''' returns False at once with that error, leaving the settings list partly filled.
    ''' </summary>
    Function LoadClientContactGroups(iClientID As Integer, iDivisionID As Integer, ByRef lClientContactGroups As List(Of ListItem), ByRef lGroupSettings As List(Of CaliberWebCCSettings), ByRef sErMsg As String) As Boolean

        Try
            ' Build params
            Dim params As OleDbParameter() = {BuildParam(OleDbType.Integer, iClientID, "@ClientID"), BuildParam(OleDbType.Integer, iDivisionID, "@DivisionID")}
            Dim ds As DataSet = New DataSet()

            ' Query DB
            If Not Globals.DT.ExecuteSPFill("LoadClientContactGroups", params, "CCG", ds, sErMsg) Then Return False

            lClientContactGroups = New List(Of ListItem)

            For Each dr As DataRow In ds.Tables("CCG").Rows
                lClientContactGroups.Add(New ListItem(sNull(dr("GroupName")), iNull(dr("GroupID"))))
            Next

            ' get the setting for each loaded contact group
            lGroupSettings = New List(Of CaliberWebCCSettings)
            Dim oSetting As CaliberWebCCSettings

            For Each group As ListItem In lClientContactGroups
                ' group.Value holds the GroupID stored above; a successful call always reassigns
                ' oSetting, so one group's settings never carry over to the next.
                If Not LoadSettingsForContactGroup(iNull(group.Value), oSetting, sErMsg) Then Return False

                lGroupSettings.Add(oSetting)
            Next

        Catch ex As Exception
            sErMsg = "Failed to load Client Contact Groups."
            Return False
        End Try

        Return True

    End Function

    Function LoadSettingsForContactGroup(iContactGroupID As Integer, ByRef GroupSettings As CaliberWebCCSettings, ByRef sErMsg As String) As Boolean

        Try
            ' Build params
            Dim params As OleDbParameter() = {BuildParam(OleDbType.Integer, iContactGroupID, "@ContactGroupID")}
            Dim ds As DataSet = New DataSet

            If Not Globals.DT.ExecuteSPFill("[LoadCaliberWebSettingsForContactGroup]", params, "settings", ds, sErMsg) Then Return False

            ' With several rows, each replaces the previous one, so the final row decides the
            ' result; no rows yields Nothing, which still counts as success.
            If ds.Tables("settings").Rows.Count > 0 Then
                For Each dr As DataRow In ds.Tables("settings").Rows
                    GroupSettings = New CaliberWebCCSettings(dr)
                Next
            Else
                GroupSettings = Nothing
            End If

        Catch ex As Exception
            sErMsg = "Failed to load contact group settings"
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Splits on ';' and keeps empty entries, so "A;B" gives two items and "A;" gives "A" plus an
    ''' empty string. An empty input gives an empty list, while Nothing is treated as settings not
    ''' loaded and returns False.
    ''' </summary>
    Function OtherEmailsAsList(sEmailString As String, ByRef lEmails As List(Of String), ByRef sErmsg As String) As Boolean

        Try
            If sEmailString Is Nothing Then
                sErmsg = "Settings failed to load."
                Return False
            End If

            lEmails = New List(Of String)

            ' turn string into list
            If sEmailString <> "" Then
                lEmails = sEmailString.Split(";"c).ToList()
            End If

        Catch ex As Exception
            sErmsg = "Failed to load 'other' email list for service request."
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Joins with ';' and no trailing separator, so items A and B give "A;B". Items are appended to
    ''' whatever sEmailString already holds, so callers pass it in empty to get just the joined
    ''' list; an empty list sets it to an empty string, and Nothing returns False.
    ''' </summary>
    Function OtherEmailsAsString(lEmails As List(Of String), ByRef sEmailString As String, ByRef sErmsg As String) As Boolean

        Try
            If lEmails Is Nothing Then
                sErmsg = "Settings failed to load."
                Return False
            End If

            If lEmails.Count = 0 Then
                sEmailString = ""
            Else
                For i As Integer = 0 To lEmails.Count - 1
                    sEmailString = sEmailString & lEmails(i)
                    If i <> lEmails.Count - 1 Then
                        sEmailString = sEmailString & ";"
                    End If
                Next
            End If
        Catch ex As Exception
            sErmsg = "Failed to load 'other' email list for service request."
            Return False
        End Try

        Return True

    End Function

    Function LoadAllPaymentProviders(sPaymentProviders As String, ByRef lPP As List(Of ListItem), ByRef erMsg As String) As Boolean
        Try
            Dim ds As New DataSet
            Dim vParams As OleDbParameter()

            'add params
            vParams = {BuildParam(OleDbType.VarChar, sPaymentProviders, "@ListOfIDs")}
            'execute
            If Not Globals.DT.ExecuteSPFill("[LoadCaliberPortalSettingsPaymentProviders]", vParams, "pp", ds, erMsg) Then
                XtraMessageBox.Show(erMsg, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If

            lPP = New List(Of ListItem)

            Dim paymentProviderID As Integer
            Dim paymentProviderName As String
            Dim li As ListItem

            For Each row As DataRow In ds.Tables("pp").Rows
                paymentProviderID = iNull(row("ProviderID"))
                paymentProviderName = sNull(row("ProviderName"))
                'create ListItem and set text to the provider name
                li = New ListItem(paymentProviderName, paymentProviderID)
                lPP.Add(li)
            Next

        Catch ex As Exception
            erMsg = "Failed to load all payment providers."
            Return False
        End Try

        Return True
    End Function

    Function SyncClientToGlobalNodes(iClientID As Integer, ByRef sErMsg As String) As Boolean

        Try
            Dim ds As DataSet = New DataSet
            ' The client ID is sent under the parameter name @TimeID; ExecuteSP returns no rows,
            ' so only its success is checked.
            Dim params As OleDbParameter() = {BuildParam(OleDbType.Integer, iClientID, "@TimeID")}

            ' Query DB
            If Not Globals.DT.ExecuteSP("[SyncCaliberWebGlobalNodesWithClient]", params, sErMsg) Then Return False
        Catch ex As Exception
            sErMsg = "Error syncing client document nodes with global nodes."
            Return False
        End Try

        Return True
    End Function

End Class
