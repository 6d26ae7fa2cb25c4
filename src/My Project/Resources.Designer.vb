Option Strict On
Option Explicit On

Namespace My.Resources

    'Strongly typed access to My Project\Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("PermFlashNTFS.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        'The welcome page picture (a blank placeholder).
        Friend ReadOnly Property j0439607() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("j0439607"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
