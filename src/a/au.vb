Namespace a
    ''' <summary>
    ''' The licence check reads the digits of the stored serial number.
    ''' </summary>
    Friend Module au
        Private serial As String = String.Empty

        ''' <summary>
        ''' Reads the stored serial number.
        ''' </summary>
        Friend Sub wb()
            serial = m.hq(bb.aeu(64))
        End Sub

        ''' <summary>
        ''' The n-th digit (1-based) of the serial that wb read, 0 where there is none.
        ''' </summary>
        Friend Function vr(ByVal n As Integer) As Integer
            Return CInt(Val(Mid(serial, n, 1)))
        End Function

        ''' <summary>
        ''' The n-th digit of the stored serial itself, 0 where there is none.
        ''' </summary>
        Friend Function vs(ByVal n As Integer) As Integer
            Return CInt(Val(Mid(m.hq(bb.aeu(64)), n, 1)))
        End Function
    End Module
End Namespace
