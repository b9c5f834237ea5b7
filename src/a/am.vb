Namespace a
    ''' <summary>
    ''' Loads the Alternative command's 16×16 icon from the embedded resource cyvovo_small.png,
    ''' building a new Bitmap on every read.
    ''' </summary>
    Friend Module am
        ''' <summary>
        ''' The Alternative command's 16x16 bitmap.
        ''' </summary>
        Friend ReadOnly Property cyvovo_small() As Bitmap
            Get
                Return New Bitmap(Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("cyvovo_small.png"))
            End Get
        End Property
    End Module
End Namespace
