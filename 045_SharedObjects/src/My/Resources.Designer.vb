Namespace My.Resources

    '''<summary>
    '''  Strongly typed access to the project's resources (My/Resources.resx).
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("SharedObjects.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property CaliberIcon() As Global.System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("CaliberIcon"), Global.System.Drawing.Icon)
            End Get
        End Property
    End Module
End Namespace
