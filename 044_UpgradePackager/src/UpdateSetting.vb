Option Strict On
''' <summary>
''' Saved inside UpdateSettings. Its field types must stay in SettingsBinder's accepted list for
''' Load to read it back.
''' </summary>
<Serializable()> _
Public Class UpdateSetting

    ''' <summary>
    ''' This is used to group the update settings by the individual applications to 
    ''' which they belong
    ''' </summary>
    Public Property AppType() As UpdateSettings.AppType
        Get
            Return mAppType
        End Get
        Set(ByVal value As UpdateSettings.AppType)
            mAppType = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults mean a new setting belongs to CaliberPortal and holds empty strings rather than
    ''' Nothing.
    ''' </summary>
    Private mAppType As UpdateSettings.AppType = UpdateSettings.AppType.CaliberPortal
    ''' <summary>
    ''' Name of the config file setting to be updated
    ''' </summary>
    Public Property SettingName() As String
        Get
            Return mSettingName
        End Get
        Set(ByVal value As String)
            mSettingName = value
        End Set
    End Property
    Private mSettingName As String = ""
    ''' <summary>
    ''' Value to which the named config file setting will be set.
    ''' </summary>
    Public Property SettingValue() As String
        Get
            Return mSettingValue
        End Get
        Set(ByVal value As String)
            mSettingValue = value
        End Set
    End Property
    Private mSettingValue As String = ""
End Class
