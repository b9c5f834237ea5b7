Namespace a
    ''' <summary>
    ''' The dialog that Alternative opens; its panel ixv is the window the tool control hands to a
    ''' toolbar.
    ''' </summary>
    Friend Class bp
        Inherits Form
        Friend ixv As New Panel

        Sub New()
            Text = bb.aeu(495)
            ixv.Dock = DockStyle.Fill
            Controls.Add(ixv)
        End Sub
    End Class
End Namespace
