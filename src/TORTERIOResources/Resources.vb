Namespace Global.TORTERIOResources

    Public Module ResourcesExtensions
    End Module

    Namespace My.Resources

        ''' <summary>The shared icons; each is a blank 32x32 placeholder image.</summary>
        Public Module Resources

            Private Function Blank() As Bitmap
                Return New Bitmap(32, 32, Imaging.PixelFormat.Format32bppArgb)
            End Function

            Public ReadOnly Property DWFLayer_32 As Bitmap
                Get
                    Return Blank()
                End Get
            End Property

            Public ReadOnly Property Ebenen_32 As Bitmap
                Get
                    Return Blank()
                End Get
            End Property

            Public ReadOnly Property Einstellungen_32 As Bitmap
                Get
                    Return Blank()
                End Get
            End Property

            Public ReadOnly Property Graphik_32 As Bitmap
                Get
                    Return Blank()
                End Get
            End Property

            Public ReadOnly Property Plandarstellung_32 As Bitmap
                Get
                    Return Blank()
                End Get
            End Property

            Public ReadOnly Property Profil_32 As Bitmap
                Get
                    Return Blank()
                End Get
            End Property

            Public ReadOnly Property Themenverwaltung_32 As Bitmap
                Get
                    Return Blank()
                End Get
            End Property

            Public ReadOnly Property _plugin_Erweiterung_Standard As Bitmap
                Get
                    Return Blank()
                End Get
            End Property

        End Module

    End Namespace

End Namespace
