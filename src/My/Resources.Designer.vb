Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the images in My/Resources.resx.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ElectMonitoring.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property LoginViaApp() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LoginViaApp"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property maximize() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("maximize"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
