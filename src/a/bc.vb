Namespace a
    Friend Module bc
        ''' <summary>
        ''' True when a serial number is stored: a registered copy.
        ''' </summary>
        Friend Function aez() As Boolean
            Return m.hq(bb.aeu(64)) <> String.Empty
        End Function
    End Module
End Namespace
