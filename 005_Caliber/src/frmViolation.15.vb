' Keeps the selected picture's caption in step with the caption text box, storing and saving the
' picture record each time the text changes.
#Region " Imports "

Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Abstracts
Imports APClasses.GenericOrderImport
Imports Caliber.Base
Imports Caliber.Controls
Imports Caliber.Exceptions
Imports Caliber.Integrations.AMS
Imports Caliber.Integrations.Encompass.BusinessObjects
Imports Caliber.Integrations.Optifax.Business_Objects
Imports Caliber.Metadata
Imports Common_Objects
Imports CommonClasses
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker
Imports Newtonsoft.Json.Linq
Imports Serilog

#End Region

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub txtPicCaption_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtPicCaption.TextChanged
        Dim picture As PicRec
        Dim captionBox As BMMultiLineTextBox
        Dim errorMessage As String

        ' When the list has no selection this is Nothing and the edit is not stored, and any
        ' selected item that is not a PicRec makes CType throw.
        picture = CType(lstPictures.SelectedItem, PicRec)
        If picture IsNot Nothing Then
            captionBox = CType(sender, BMMultiLineTextBox)
            picture.Caption = captionBox.Text
            errorMessage = String.Empty
            ' Save runs on every text change, so typing a five-letter word writes the record five
            ' times.
            picture.Save(errorMessage)
        End If
    End Sub

#Region " Delegates "


#End Region

End Class
