Imports ESRI.ArcGIS.Editor
Imports ESRI.ArcGIS.Framework

Namespace a
    Friend Module k
        ''' <summary>
        ''' Sets x and y to centre a form of this size on the screen's working area; False when it
        ''' does not fit.
        ''' </summary>
        Friend Function gk(ByRef x As Integer, ByRef y As Integer, ByVal width As Integer, ByVal height As Integer) As Boolean
            Dim area As Rectangle = Screen.PrimaryScreen.WorkingArea
            If width > area.Width OrElse height > area.Height Then Return False
            x = area.Left + (area.Width - width) \ 2
            y = area.Top + (area.Height - height) \ 2
            Return True
        End Function

        ''' <summary>
        ''' ArcMap's editor.
        ''' </summary>
        Friend Function fa() As IEditor
            Return CType(CType(bt.aus, IApplication).FindExtensionByName("ESRI Object Editor"), IEditor)
        End Function

        ''' <summary>
        ''' Creates the tool control's window once.
        ''' </summary>
        Friend Sub gm()
            If bt.aut Is Nothing Then bt.aut = New bp
        End Sub
    End Module
End Namespace
