Option Strict On
Option Explicit On

Namespace My.Resources

    'The images of the trees, the symbol list and Compare (blank placeholders, Resources\Blank.png).
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("GarleFen.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property edit() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("edit", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property collapse_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("collapse_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Expand() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Expand", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Open_standing_folder() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Open_standing_folder", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Closed_standing_folder_64_32_24_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Closed_standing_folder_64_32_24_16", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tick() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tick", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tick_medium() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tick_medium", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property tick_small() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tick_small", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
