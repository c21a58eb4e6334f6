''' <summary>
''' The strongly typed resources of My Project/Resources.resx that both parts hold (blank placeholder
''' images); each part's My Project/Resources.Designer.vb adds its own.
''' </summary>
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Partial Friend Module Resources

        ''' <summary>
        ''' Both fields start as Nothing. resourceMan is created on first use, and while
        ''' resourceCulture stays Nothing, lookups use the current UI culture.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    ' The base name must match the embedded resource's name in this assembly, or
                    ' lookups through this manager fail.
                    resourceMan = New Global.System.Resources.ResourceManager("CodeBase.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property UnitPrefs() As System.Drawing.Bitmap
            Get
                ' A missing key makes GetObject return Nothing, so this property then returns
                ' Nothing rather than an image.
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
