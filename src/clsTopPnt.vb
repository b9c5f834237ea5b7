''' <summary>
''' A point of a ring: pType 0 is a plain vertex, 1 the centre of a clockwise concave arc and 2 the
''' centre of a clockwise convex one.
''' </summary>
Public Class clsTopPnt
    Protected _x As Double
    Protected _y As Double
    Protected _pType As Integer


    Sub New(ByVal x As Double, ByVal y As Double, ByVal pType As Integer)
        _x = x
        _y = y
        _pType = pType
    End Sub

    Public ReadOnly Property x() As Double
        Get
            Return _x
        End Get
    End Property
    Public ReadOnly Property y() As Double
        Get
            Return _y
        End Get
    End Property
    Public ReadOnly Property pType() As Integer
        Get
            Return _pType
        End Get
    End Property
End Class
