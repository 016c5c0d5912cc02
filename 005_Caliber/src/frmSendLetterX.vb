' Declares frmSendLetterX with an empty body, adding no members or behaviour.
Imports APApplicationLayer
Imports Caliber.Global
Imports CDAcha.CDTransaction
Imports CommonLibrary
Imports ControlsLib
Imports ControlsLib.CommonFunctions
Imports Reports


Public Class frmSendLetterX

End Class
