Namespace My.Resources

    ''' <summary>
    ''' Strongly typed access to the project resources (Dose_for_Excel.Resources).
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCode(), Global.System.Runtime.CompilerServices.CompilerGenerated()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Dose_for_Excel.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property barcode1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("barcode1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh_arrow() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh_arrow"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
