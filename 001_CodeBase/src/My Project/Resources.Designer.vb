''' <summary>The strongly typed resources of My Project/Resources.resx (blank placeholder images).</summary>
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("CodeBase.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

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

        Friend ReadOnly Property UnitPrefs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UnitPrefs", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SteamCalcIcon_PNG() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SteamCalcIcon_PNG", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property


    End Module
End Namespace
