''' <summary>This part's own strongly typed resources of My Project/Resources.resx; MyResources.vb holds the shared ones.</summary>
Namespace My.Resources

    Partial Friend Module Resources

        Friend ReadOnly Property Calculator() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Calculator", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property calculator32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("calculator32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property chart_line_32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("chart_line_32", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Contents() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Contents", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Copy() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property CreateGraph() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("CreateGraph", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Cut() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Cut", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delete", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property NewFile() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("NewFile", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Open() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Open", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Paste() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Paste", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Print() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Print", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PrintContent() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("PrintContent", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Save() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Save", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SaveAs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SaveAs", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SteamCalcSplash() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SteamCalcSplash", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
