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

        Friend ReadOnly Property UnitPrefs() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("UnitPrefs", resourceCulture), System.Drawing.Bitmap)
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

        Friend ReadOnly Property SteamCalcIcon_PNG() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SteamCalcIcon_PNG", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ChempakIcon_PNG() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ChempakIcon_PNG", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Help() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Help", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module
End Namespace
