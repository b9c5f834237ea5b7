Namespace a
    ''' <summary>
    ''' The About form: product and version, computer name, OS and licence status.
    ''' </summary>
    Friend Class bf
        Inherits Form
        Friend hzv As New Label
        Friend hzw As New Label
        Friend hzx As New Label
        Friend hzy As New Label
        Friend hzz As New Label

        Sub New()
            Text = bb.aeu(307)
            StartPosition = FormStartPosition.Manual ' the About command centres it
            hzv.Text = bb.aeu(148) & " " & bb.aeu(175)
            hzz.Text = "Quote the two values above when ordering a licence."
            Dim y As Integer = 10
            For Each l As Label In New Label() {hzv, hzx, hzw, hzz, hzy}
                l.SetBounds(10, y, 380, 20)
                Controls.Add(l)
                y += 25
            Next
            ClientSize = New Size(400, y + 5)
        End Sub
    End Class
End Namespace
