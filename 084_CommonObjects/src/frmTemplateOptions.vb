''' <summary>
''' A dialog that collects a template name and one or more usage types for it. The constructor
''' stores three flags, and those flags decide which usage types the checked list offers. Save sets
''' the result to OK only when the name is filled in and at least one type is checked, while Close
''' sets Cancel. After the dialog closes, the caller reads TemplateName and UsageTypes.
''' </summary>
Public Class frmTemplateOptions

#Region "Properties"

    Private _TemplateName As String = ""

    Public ReadOnly Property TemplateName() As String
        Get
            ' A Nothing value becomes an empty string, so callers never receive Nothing.
            If Me.txtTemplateName.EditValue IsNot Nothing Then
                Return CStr(Me.txtTemplateName.EditValue)
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' The list is rebuilt from the currently checked items on each read. Each item's value is
    ''' unwrapped from its ListItem, and the Contains check keeps every enum value only once.
    ''' </summary>
    Public ReadOnly Property UsageTypes() As List(Of AlmeVo.Enums.TemplateUsageTypes)
        Get
            Dim lstTypes As New List(Of AlmeVo.Enums.TemplateUsageTypes)
            For Each li As DevExpress.XtraEditors.Controls.CheckedListBoxItem In Me.clbUsageTypes.CheckedItems
                Dim li_Container As ListItem = DirectCast(li.Value, ListItem)
                If Not lstTypes.Contains(li_Container.Value) Then
                    lstTypes.Add(li_Container.Value)
                End If
            Next
            Return lstTypes
        End Get
    End Property

#End Region

#Region "Member Variables"

    Private _MaintenanceCompany As Boolean = False
    Private _UseResaleDocs As Boolean = False
    Private _CaliberExpress As Boolean = False

#End Region

#Region "Form Events"

    Public Sub New(ByVal bMaintenanceCompany As Boolean, ByVal bUseResaleDocs As Boolean, bCaliberExpress As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' The flags must be stored before LoadUsageTypes runs, because that method reads them.
        Me._MaintenanceCompany = bMaintenanceCompany
        Me._UseResaleDocs = bUseResaleDocs
        Me._CaliberExpress = bCaliberExpress

        Me.LoadUsageTypes()

    End Sub

#End Region

#Region "Form Functions"

    Private Sub LoadUsageTypes()

        ' Clearing first means the list holds only the entries allowed by the current flags. For
        ' example, with Caliber Express on and the other two flags off, five entries remain.
        Me.clbUsageTypes.Items.Clear()
        Me.clbUsageTypes.Items.Add(New ListItem("Violation Letter", AlmeVo.Enums.TemplateUsageTypes.Violation))
        Me.clbUsageTypes.Items.Add(New ListItem("Work Order", AlmeVo.Enums.TemplateUsageTypes.WorkOrder))

        If Not Me._CaliberExpress Then
            Me.clbUsageTypes.Items.Add(New ListItem("Delinquency Letter", AlmeVo.Enums.TemplateUsageTypes.Delinquency))
        End If

        Me.clbUsageTypes.Items.Add(New ListItem("Miscellaneous Letter", AlmeVo.Enums.TemplateUsageTypes.Miscellaneous))
        Me.clbUsageTypes.Items.Add(New ListItem("Architectural Letter", AlmeVo.Enums.TemplateUsageTypes.Architectural))

        If Me._MaintenanceCompany Then
            Me.clbUsageTypes.Items.Add(New ListItem("Maintenance Company Invoice", AlmeVo.Enums.TemplateUsageTypes.MaintenanceCompany))
        End If

        If Me._UseResaleDocs Then
            Me.clbUsageTypes.Items.Add(New ListItem("Escrow Document", AlmeVo.Enums.TemplateUsageTypes.EscrowDocuments))
        End If

        Me.clbUsageTypes.Items.Add(New ListItem("Report Cover Sheet", AlmeVo.Enums.TemplateUsageTypes.ReportCoverSheet))

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If Me.txtTemplateName.EditValue IsNot Nothing Then
            ' A name that is an empty string is rejected here. A Nothing value is rejected in the
            ' Else branch.
            If Me.txtTemplateName.EditValue = "" Then
                MsgBox("You must first give the template a name.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                ' Exit Sub leaves the dialog open so the user can correct the input.
                Exit Sub
            End If
        Else
            MsgBox("You must first give the template a name.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        If Me.clbUsageTypes.CheckedItemsCount = 0 Then
            MsgBox("You must first select at least one template usage type.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Setting DialogResult closes a modal dialog.
        Me.DialogResult = DialogResult.OK

    End Sub

#End Region

End Class
