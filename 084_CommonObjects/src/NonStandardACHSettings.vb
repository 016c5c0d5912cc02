''' <summary>
''' Wraps a list of NonStandardACHSetting. The getter creates an empty list on first read, or after
''' the list was set to Nothing, so callers always get a list. SettingType numbers six override
''' kinds from 0 to 5; the second group of names are aliases sharing those numbers, so both groups
''' store identical IDs.
''' </summary>
Public Class NonStandardACHSettings
    Private mARSettings As List(Of NonStandardACHSetting)
    Public Property NSSettings() As List(Of NonStandardACHSetting)
        Get
            If (mARSettings Is Nothing) Then
                mARSettings = New List(Of NonStandardACHSetting)
            End If
            Return mARSettings
        End Get
        Set(ByVal value As List(Of NonStandardACHSetting))
            mARSettings = value
        End Set
    End Property

    Public Enum SettingType
        R1ImmedDest = 0
        R1ImmedOrig = 1
        R1FileModifier = 2
        R1ImmedDestName = 3
        R1ImmedOrigName = 4
        R1RefCode = 5
        ' Names the 005 (Caliber) files use.
        R1ImmediateDestinationOverride = R1ImmedDest
        R1ImmediateOriginOverride = R1ImmedOrig
        R1ModifierOverride = R1FileModifier
        R1ImmediateDestinationNameOverride = R1ImmedDestName
        R1ImmediateOriginNameOverride = R1ImmedOrigName
        R5CompanyNameAsReference = R1RefCode ' the bank's pre-note takes the reference code the ACH settings form saves
    End Enum


End Class
