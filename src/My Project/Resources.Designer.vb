Namespace My.Resources

    'The blank placeholder images of the explorer bar, from Resources.resx.
    <Global.Microsoft.VisualBasic.HideModuleName()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("DraviRix.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Delivery() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delivery", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Delivery_Selected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Delivery_Selected", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Picking() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Picking", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Picking_Selected() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Picking_Selected", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Stocktake() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Stocktake", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Stocktake_Select() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Stocktake_Select", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
