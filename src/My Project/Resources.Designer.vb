Namespace My.Resources

    ''' <summary>
    ''' The project's resources: the grids' Save. images, SAVER on each listed row and NULL1 on the
    ''' totals row (blank placeholders).
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Calculator_Backend_SYS.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property SAVER() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SAVER"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NULL1() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NULL1"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
