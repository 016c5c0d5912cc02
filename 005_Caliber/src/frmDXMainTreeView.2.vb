' Declares, in this part of the user control, an event-raising ucAdmin field.
Partial Public Class frmDXMainTreeView
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Selected Events "
    ''' <summary>
    ''' WithEvents lets Handles clauses in this class subscribe to its events.
    ''' </summary>
    Public WithEvents uAdmin As ucAdmin

#End Region

#Region "Controls"




#End Region


End Class
