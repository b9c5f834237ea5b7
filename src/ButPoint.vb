''' <summary>
''' Bundles a name, an ArcGIS IPoint and a Double position into one mutable record, exposed through
''' read-write properties over protected fields that subclasses can also reach.
''' </summary>
Public Class ButPoint
    Protected _name As String
    Protected _point As ESRI.ArcGIS.Geometry.IPoint
    Protected _pos As Double


    ''' <summary>
    ''' Leaves name and point as Nothing and pos as 0 until the properties are set.
    ''' </summary>
    Sub New()
    End Sub
    Sub New(ByVal name As String, ByVal point As ESRI.ArcGIS.Geometry.IPoint, ByVal pos As Double)
        _name = name
        _point = point
        _pos = pos
    End Sub

    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property
    Public Property point() As ESRI.ArcGIS.Geometry.IPoint
        Get
            Return _point
        End Get
        Set(ByVal value As ESRI.ArcGIS.Geometry.IPoint)
            _point = value
        End Set
    End Property
    Public Property pos() As Double
        Get
            Return _pos
        End Get
        Set(ByVal value As Double)
            _pos = value
        End Set
    End Property
End Class
