Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>Strongly typed access to the resources of My Project/Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Dienstplan.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _100x60_sanduhr_comic() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("100x60_sanduhr_comic"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
