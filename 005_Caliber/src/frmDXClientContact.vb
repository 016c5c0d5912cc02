' Extends a DevExpress XtraForm with a Dispose override that releases the designer's component
' container, and declares private per-instance fields that start at their defaults.
Imports Common_Objects
Imports Drawing.Imaging
Imports System.ComponentModel
Imports CommonClasses
Imports Caliber.Base

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDXClientContact
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The container is disposed only on an explicit dispose, not during finalization, and is
        ' skipped when no components were created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, so the form's own resources are released even without
        ' components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region " Class Variables "

    Private curClientContact As ClientContact
    ''' <summary>
    ''' Boolean fields start as False and object fields as Nothing until code assigns them.
    ''' </summary>
    Private bLoadedAPIChangeLog As Boolean
    Private bLoadedDocuments As Boolean
    Private bLoadedNotes As Boolean
    Private prevName As Object
    Private State As AlmeVo.Enums.ObjectStates
    Private bSigChanged As Boolean
    Private bPhotoChanged As Boolean

#End Region

End Class
