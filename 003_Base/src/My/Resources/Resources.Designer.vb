Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  Strongly typed access to Base's resources (embedded as "Base.Resources"). Images are
    '''  stored as PNG bytes and returned as Bitmaps.
    '''</summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Base.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = Value
            End Set
        End Property

        Private Function GetBitmap(name As String) As System.Drawing.Bitmap
            ' The stream stays open for the Bitmap's lifetime, as GDI+ requires.
            Return New System.Drawing.Bitmap(New Global.System.IO.MemoryStream(CType(ResourceManager.GetObject(name, resourceCulture), Byte())))
        End Function

        Friend ReadOnly Property Lock() As System.Drawing.Bitmap
            Get
                Return GetBitmap("Lock")
            End Get
        End Property

        Friend ReadOnly Property UnderConstruction() As System.Drawing.Bitmap
            Get
                Return GetBitmap("UnderConstruction")
            End Get
        End Property
    End Module
End Namespace
