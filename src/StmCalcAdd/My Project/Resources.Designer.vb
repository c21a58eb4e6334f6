''' <summary>This part's own strongly typed resources of My Project/Resources.resx; MyResources.vb holds the shared ones.</summary>
Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property Initialize() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Initialize", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Database() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Database", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RENVEVIA() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("RENVEVIA", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Support() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Support", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property About() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("About", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ChempakIcon_PNG() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ChempakIcon_PNG", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
