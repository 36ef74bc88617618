Namespace My.Resources

    'Classe de recursos fortemente tipada: cada propriedade lê uma imagem de Resources.resx.
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("welriza.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Chave() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Chave"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property excel_big() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("excel_big"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property logo2() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("logo2"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property _Erase() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Erase"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
