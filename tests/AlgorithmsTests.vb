Imports Xunit
Imports FennoRel

Public Class AlgorithmsTests
    <Fact>
    Public Sub OrientationIsTheSignOfTheTurn()
        Dim o As New clsTopPnt(0, 0, 0)
        Dim e As New clsTopPnt(1, 0, 0)
        ' From o, e lies along the x axis, so (1,1) is a counterclockwise turn and gives 1, its
        ' mirror (1,−1) gives −1, and (2,0) on the line gives 0.
        Assert.Equal(1, Algorithms.orientation(o, e, New clsTopPnt(1, 1, 0)))
        Assert.Equal(-1, Algorithms.orientation(o, e, New clsTopPnt(1, -1, 0)))
        Assert.Equal(0, Algorithms.orientation(o, e, New clsTopPnt(2, 0, 0)))
    End Sub

    <Fact>
    Public Sub DetSignIsTheSignOfTheDeterminant()
        ' The sign is that of a·d − b·c: 1·4 − 2·6/2… that is 4 − 6 = −2 here, then 30 − 30 = 0,
        ' 21 − 20 = 1 and −7921 + 7920 = −1 in the next three cases.
        Assert.Equal(-1, Algorithms.detSign(1, 2, 3, 4))
        ' These pass through the reduction loop.
        Assert.Equal(0, Algorithms.detSign(3, 5, 6, 10))
        Assert.Equal(1, Algorithms.detSign(-7, -5, -4, -3))
        Assert.Equal(-1, Algorithms.detSign(89, 55, -144, -89))
        ' 2^53 + 1 can't be held as a double, so the products alone would read as equal.
        Assert.Equal(1, Algorithms.detSign(94906267, 94906266, 94906265, 94906265))
    End Sub

    <Fact>
    Public Sub AddArcPointsSegmentsAQuarterArcBothWays()
        Dim centre As New clsTopPnt(0, 0, 1)
        Dim start As New clsTopPnt(2, 0, 0)
        Dim finish As New clsTopPnt(0, 2, 0)
        Dim points As New List(Of clsTopPnt)
        ' The centre has pType 1, the start is (2,0) and the finish (0,2): 76 points on the
        ' radius-2 circle, and with True the first lies 0.02 rad past the start.
        Assert.Equal(76, Algorithms.addArcPoints(points, centre, start, finish, True))
        Assert.Equal(2 * Math.Cos(0.02), points(0).x, 9)
        Assert.Equal(2.0, Math.Sqrt(points(75).x ^ 2 + points(75).y ^ 2), 9)
        points.Clear()
        ' False walks from the finish instead, so the first point sits 0.02 rad short of (0,2) and
        ' its x is 2·sin 0.02.
        Assert.Equal(76, Algorithms.addArcPoints(points, centre, start, finish, False))
        Assert.Equal(2 * Math.Sin(0.02), points(0).x, 9)
        ' Convex: the long way round, three quarters of a turn.
        Assert.Equal(233, Algorithms.addArcPoints(points, New clsTopPnt(0, 0, 2), start, finish, True))
        ' A centre with pType 0 is a plain vertex, not an arc centre, and adds no points.
        Assert.Equal(0, Algorithms.addArcPoints(points, New clsTopPnt(0, 0, 0), start, finish, True))
    End Sub
End Class
