Imports Xunit

' The commands share the registry and a.bt: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Helpers
    ''' <summary>
    ''' Removes what the product stored, so that no licence is stored.
    ''' </summary>
    Sub Reset()
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(FennoRel.a.m.KeyName, False)
        FennoRel.a.bt.aus = Nothing
    End Sub

    ''' <summary>
    ''' Runs click while a timer closes each window it opens; returns those windows.
    ''' </summary>
    Function Click(ByVal clicked As Action) As List(Of Form)
        Dim opened As New List(Of Form)
        Using closer As New Timer With {.Interval = 200}
            AddHandler closer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            opened.Add(f)
                                            f.Close()
                                        Next
                                    End Sub
            closer.Start()
            clicked()
        End Using
        Return opened
    End Function

    ''' <summary>
    ''' The text of a message box, as Mono's Windows Forms holds it.
    ''' </summary>
    Function Message(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
    End Function
End Module
