Option Strict On
Option Explicit On

Namespace My.Resources

    'The default Config.xml, Settings.xml and ConnectionLineProperty.xml that CUtility writes
    'into the local settings folder when it lacks them.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("HyDrawLibraryManager_Utility.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Config() As String
            Get
                Return ResourceManager.GetString("Config", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Settings() As String
            Get
                Return ResourceManager.GetString("Settings", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConnectionLineProperty() As String
            Get
                Return ResourceManager.GetString("ConnectionLineProperty", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
