'------------------------------------------------------------------------------
' Strongly typed access to My Project/Resources.resx: the loading animation and the logo.
'------------------------------------------------------------------------------

Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("QuariRa.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property _25() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("_25"), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Black_Pelritor__Small_() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Black_Pelritor__Small_"), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
