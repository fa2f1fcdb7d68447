Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The program's own images (My.Resources), read from Resources.resx.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("ShockAnalyzer.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Machine() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Machine"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property multi_user() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("multi_user"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
