' Computes geometric predicates and arc sampling for clsTopPnt points. orientation turns three
' points into two edge vectors and hands them to detSign, which finds the sign of their 2x2
' determinant without multiplying the coordinates, by a Euclid-style reduction. addArcPoints
' approximates a circular arc by appending points spaced 0.02 radians apart to a caller-owned
' list, choosing sweep direction and traversal order from the centre point's pType and
' bEdgeDirection. The three routines share no state.
Option Strict Off
Option Explicit On
Public Module Algorithms
    ' Return an indicator as to the orientation of three points
    ' indicator > 0   ==> counterclockwise
    ' indicator < 0   ==> clockwise
    ' indicator = 0   ==> collinear
    ' cast of double's to avoid overflow; unreliable otherwise
    Public Function orientation(ByRef p1 As clsTopPnt, ByRef p2 As clsTopPnt, _
                               ByRef q As clsTopPnt) As Integer
        ' z starts at 0, and any exception inside the Try is swallowed, so a failure comes back as
        ' the collinear indicator.
        Dim z As Integer
        Try
            Dim a, b, c, d As Double
            ' The two vectors are p1->p2 and p2->q, and the result is the sign of a*d - b*c; e.g.
            ' p1=(0,0), p2=(1,0), q=(1,1) gives detSign(1,0,0,1) = 1, counterclockwise.
            a = p2.x - p1.x
            b = p2.y - p1.y
            c = q.x - p2.x
            d = q.y - p2.y
            z = detSign(a, b, c, d)
        Catch ex As Exception
        End Try

        Return z
    End Function

    ' Euclidean GCD algorithm modified for sign discovery
    ' cf. I can't bear to write this in a comment
    ' and formally referenced the source would be
    ' Op. cit. p.334 Theory of Numbers, John H. Conway,
    ' American Mathematical Monthly,
    ' v108, December 2001 (Preprint v5 p.23)
    Function detSign(ByVal x1 As Double, ByVal y1 As Double, _
                    ByVal x2 As Double, ByVal y2 As Double) As Integer
        Dim q As Double
        Dim sign As Integer = 1
        Dim zwap As Double

        ' detSign returns the sign of x1*y2 - y1*x2; when an entry is zero the determinant
        ' collapses to a single product, so its sign is read straight from the signs of the two
        ' factors.
        If x1 = 0 OrElse y2 = 0 Then
            If y1 = 0 OrElse x2 = 0 Then
                detSign = 0
            ElseIf y1 > 0 Then
                If x2 > 0 Then
                    detSign = -sign
                Else
                    detSign = sign
                End If
            ElseIf x2 > 0 Then
                detSign = sign
            Else
                detSign = -sign
            End If
            GoTo finish
        ElseIf y1 = 0 OrElse x2 = 0 Then
            If y2 > 0 Then
                If x1 > 0 Then
                    detSign = sign
                Else
                    detSign = -sign
                End If
            ElseIf x1 > 0 Then
                detSign = -sign
            Else
                detSign = sign
            End If
            GoTo finish
        ElseIf y1 > 0 Then
            If y2 > 0 Then ' both y1, y2 > 0
                If y1 > y2 Then
                    sign = -sign
                    zwap = x1
                    x1 = x2
                    x2 = zwap
                    zwap = y1
                    y1 = y2
                    y2 = zwap
                End If
            ElseIf y1 <= -y2 Then ' y2 <= 0, y1 <= -y2; y1 + y2 <= 0
                sign = -sign
                x2 = -x2
                y2 = -y2
            Else ' y1 > -y2, y1 + y2 > 0
                zwap = x1
                x1 = -x2
                x2 = zwap
                zwap = y1
                y1 = -y2
                y2 = zwap
            End If
        Else ' y1 < 0
            If y2 > 0 Then
                If -y1 <= y2 Then ' -y1 <= y2; y1 + y2 >= 0
                    sign = -sign
                    x1 = -x1
                    y1 = -y1
                Else ' -y1 > y2, y1 + y2 < 0
                    zwap = -x1
                    x1 = x2
                    x2 = zwap
                    zwap = -y1
                    y1 = y2
                    y2 = zwap
                End If
            Else 'both y1, y2 < 0
                If y1 >= y2 Then
                    x1 = -x1
                    y1 = -y1
                    x2 = -x2
                    y2 = -y2
                Else
                    sign = -sign
                    zwap = -x1
                    x1 = -x2
                    x2 = zwap
                    zwap = -y1
                    y1 = -y2
                    y2 = zwap
                End If
            End If
        End If

        ' assertion: both x1, x2 > 0; this holds below until return
        If x1 > 0 Then
            If x2 > 0 Then
                ' With 0 < y1 <= y2, a positive x1 larger than x2, or x1 > 0 >= x2, makes x1*y2
                ' exceed x2*y1, so the answer is already known.
                If x1 > x2 Then
                    detSign = sign
                    GoTo finish
                End If
            Else
                detSign = sign
                GoTo finish
            End If
        ElseIf x2 > 0 Then
            detSign = -sign
            GoTo finish
        ElseIf x1 >= x2 Then
            sign = -sign
            x1 = -x1
            x2 = -x2
        Else
            detSign = -sign
            GoTo finish
        End If

        ' The loop is entered with 0 < x1 <= x2 and 0 < y1 <= y2; subtracting q times row 1 from
        ' row 2 keeps the determinant. Example detSign(1,2,3,4): q=3, x2=0, y2=-2 < 0, so -1,
        ' matching 1*4 - 2*3 = -2.
        Do
            q = Math.Floor(x2 / x1)
            x2 -= q * x1
            y2 -= q * y1
            If y2 < 0 Then
                detSign = -sign
                GoTo finish
            End If
            If y2 > y1 Then
                detSign = sign
                GoTo finish
            End If

            ' After reduction 0 <= x2 < x1; comparing each entry of row 2 against half of row 1
            ' either settles the sign or, by replacing row 2 with row 1 minus row 2, keeps the
            ' rows shrinking quickly.
            If x1 > x2 + x2 Then
                If y1 < y2 + y2 Then
                    detSign = sign
                    GoTo finish
                End If
            Else
                If y1 > y2 + y2 Then
                    detSign = -sign
                    GoTo finish
                End If
                ' Replacing row 2 by row 1 minus row 2 negates the determinant, hence the sign
                ' toggle.
                x2 = x1 - x2
                y2 = y1 - y2
                sign = -sign
            End If
            ' A zero y2 leaves -x2*y1, which is 0 only when x2 is also 0; a zero x2 leaves x1*y2,
            ' which is positive.
            If y2 = 0 Then
                If x2 = 0 Then
                    detSign = 0
                Else
                    detSign = -sign
                End If
                GoTo finish
            End If
            If x2 = 0 Then
                detSign = sign
                GoTo finish
            End If

            ' Mirror of the step above with the rows' roles exchanged, so every outcome uses the
            ' opposite sign.
            q = Math.Floor(x1 / x2)
            x1 -= q * x2
            y1 -= q * y2
            If y1 < 0 Then
                detSign = sign
                GoTo finish
            End If
            If y1 > y2 Then
                detSign = -sign
                GoTo finish
            End If

            If x2 > x1 + x1 Then
                If y2 < y1 + y1 Then
                    detSign = -sign
                    GoTo finish
                End If
            Else
                If y2 > y1 + y1 Then
                    detSign = sign
                    GoTo finish
                End If
                x1 = x2 - x1
                y1 = y2 - y1
                sign = -sign
            End If
            If y1 = 0 Then
                If x1 = 0 Then
                    detSign = 0
                Else
                    detSign = sign
                End If
                GoTo finish
            End If
            If x1 = 0 Then
                detSign = -sign
                GoTo finish
            End If
        Loop While True
' Every decided case jumps here with detSign already assigned.
finish:
    End Function
    Function addArcPoints(ByRef ringPointList As List(Of clsTopPnt), ByRef cenPnt As clsTopPnt, _
                          ByRef startPnt As clsTopPnt, ByRef endPnt As clsTopPnt, _
                          ByVal bEdgeDirection As Boolean) As Integer
        Dim k As Integer
        ' 4*atan(1) equals pi.
        Dim pi As Double = 4.0# * Math.Atan(1)
        k = 0

        ' Add segmentized points of arc to list
        Try
            Dim dx1, dy1, r As Double
            dx1 = cenPnt.x - startPnt.x
            dy1 = cenPnt.y - startPnt.y
            ' The radius comes from the start point only, so every generated point lies on the
            ' circle through startPnt.
            r = Math.Sqrt(dx1 * dx1 + dy1 * dy1)
            If bEdgeDirection = True Then
                If cenPnt.pType = 1 Then   ' clockwise concave
                    Dim sa, ea, aincl As Double
                    Dim sgncnt As Integer
                    sa = Math.Atan2(startPnt.y - cenPnt.y, startPnt.x - cenPnt.x)
                    ea = Math.Atan2(endPnt.y - cenPnt.y, endPnt.x - cenPnt.x)
                    ' For pType 1 the end angle is lifted so the sweep from sa to ea has
                    ' increasing angle and lies in (0, 2*pi]; equal start and end angles give a
                    ' full circle.
                    If ea <= sa Then
                        ea = ea + 2 * pi
                    End If
                    aincl = ea - sa
                    ' Intermediate points run from i = 1 to sgncnt - 2, so the endpoints
                    ' themselves are never added. Example: a quarter arc of 1.5708 rad gives
                    ' sgncnt 78 and adds 76 points; arcs shorter than 0.06 rad add none.
                    sgncnt = CInt(Math.Floor(aincl / 0.02))
                    For i As Integer = 1 To sgncnt - 2
                        Dim a As Double
                        Dim sgx, sgy As Double
                        a = sa + i * 0.02
                        sgx = cenPnt.x + r * Math.Cos(a)
                        sgy = cenPnt.y + r * Math.Sin(a)
                        ringPointList.Add(New clsTopPnt(sgx, sgy, 0))
                        k = k + 1
                    Next i
                ElseIf cenPnt.pType = 2 Then   ' clockwise convex
                    Dim sa, ea, aincl As Double
                    Dim sgncnt As Integer
                    sa = Math.Atan2(startPnt.y - cenPnt.y, startPnt.x - cenPnt.x)
                    ea = Math.Atan2(endPnt.y - cenPnt.y, endPnt.x - cenPnt.x)
                    ' For pType 2 the start angle is lifted so the sweep runs with decreasing
                    ' angle from sa down to ea.
                    If sa <= ea Then
                        sa = sa + 2 * pi
                    End If
                    aincl = sa - ea
                    sgncnt = CInt(Math.Floor(aincl / 0.02))
                    For i As Integer = 1 To sgncnt - 2
                        Dim a As Double
                        Dim sgx, sgy As Double
                        a = sa - i * 0.02
                        sgx = cenPnt.x + r * Math.Cos(a)
                        sgy = cenPnt.y + r * Math.Sin(a)
                        ringPointList.Add(New clsTopPnt(sgx, sgy, 0))
                        k = k + 1
                    Next i
                End If
            Else
                ' With bEdgeDirection False the same arcs are sampled from the end angle back
                ' toward the start, so points are appended in reverse order. Any pType other than
                ' 1 or 2 adds nothing.
                If cenPnt.pType = 1 Then   ' clockwise concave
                    Dim sa, ea, aincl As Double
                    Dim sgncnt As Integer
                    sa = Math.Atan2(startPnt.y - cenPnt.y, startPnt.x - cenPnt.x)
                    ea = Math.Atan2(endPnt.y - cenPnt.y, endPnt.x - cenPnt.x)
                    If ea <= sa Then
                        ea = ea + 2 * pi
                    End If
                    aincl = ea - sa
                    sgncnt = CInt(Math.Floor(aincl / 0.02))
                    For i As Integer = 1 To sgncnt - 2
                        Dim a As Double
                        Dim sgx, sgy As Double
                        a = ea - i * 0.02
                        sgx = cenPnt.x + r * Math.Cos(a)
                        sgy = cenPnt.y + r * Math.Sin(a)
                        ringPointList.Add(New clsTopPnt(sgx, sgy, 0))
                        k = k + 1
                    Next i
                ElseIf cenPnt.pType = 2 Then   ' clockwise convex
                    Dim sa, ea, aincl As Double
                    Dim sgncnt As Integer
                    sa = Math.Atan2(startPnt.y - cenPnt.y, startPnt.x - cenPnt.x)
                    ea = Math.Atan2(endPnt.y - cenPnt.y, endPnt.x - cenPnt.x)
                    If sa <= ea Then
                        sa = sa + 2 * pi
                    End If
                    aincl = sa - ea
                    sgncnt = CInt(Math.Floor(aincl / 0.02))
                    For i As Integer = 1 To sgncnt - 2
                        Dim a As Double
                        Dim sgx, sgy As Double
                        a = ea + i * 0.02
                        sgx = cenPnt.x + r * Math.Cos(a)
                        sgy = cenPnt.y + r * Math.Sin(a)
                        ringPointList.Add(New clsTopPnt(sgx, sgy, 0))
                        k = k + 1
                    Next i
                End If
            End If
            ' Returns the number of points appended. Only pType 1 and 2 take a sampling branch,
            ' and each adds at most sgncnt - 2 points.
            addArcPoints = k
        Catch ex As Exception
            ' On an exception the count is reported as 0, but points appended before the failure
            ' stay in ringPointList.
            addArcPoints = 0
        End Try

    End Function
End Module
