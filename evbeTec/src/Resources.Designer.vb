Namespace My.Resources
    ''' <summary>
    ''' The images of Resources.resx (written by hand: the build does not generate this file).
    ''' </summary>
    Friend Module Resources

        Private mResourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager As Global.System.Resources.ResourceManager
            Get
                If mResourceManager Is Nothing Then
                    mResourceManager = New Global.System.Resources.ResourceManager(GetType(Resources).Assembly.GetName().Name & ".Resources", GetType(Resources).Assembly)
                End If
                Return mResourceManager
            End Get
        End Property

        Friend ReadOnly Property tableEditor As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("tableEditor"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imageres_228 As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("imageres_228"), Global.System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
