Option Strict On
Option Explicit On


Namespace My.Resources

    'Strongly typed access to the resources in My Project\Resources.resx.
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Registrytool.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        'The picture beside the settings, a blank placeholder.
        Friend ReadOnly Property Temp() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Temp"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
