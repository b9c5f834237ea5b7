Namespace a
    ''' <summary>
    ''' The plug-in's own strings, hidden behind offsets.
    ''' </summary>
    Friend Module bb
        ''' <summary>
        ''' A placeholder that names the offset, never the text.
        ''' </summary>
        Friend Function aeu(ByVal offset As Integer) As String
            Return "aeu(" & offset & ")"
        End Function
    End Module
End Namespace
