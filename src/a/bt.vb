Namespace a
    ''' <summary>
    ''' Holds ArcMap's application, which k.fa reads, and the one tool window that k.gm creates.
    ''' </summary>
    Friend Module bt
        Friend aus As ESRI.ArcGIS.ArcMapUI.IMxApplication
        Friend aut As bp
    End Module
End Namespace
