Imports Microsoft.Win32

Namespace a
    ''' <summary>
    ''' Values stored under the product's registry key.
    ''' </summary>
    Friend Module m
        Friend Const KeyName As String = "Software\VelriVan\CYVOVO"

        ''' <summary>
        ''' The string value of that name, "" when absent.
        ''' </summary>
        Friend Function hq(ByVal name As String) As String
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(KeyName)
                If key Is Nothing Then Return String.Empty
                Return CStr(key.GetValue(name, String.Empty))
            End Using
        End Function

        ''' <summary>
        ''' The working folder, "" when none is stored.
        ''' </summary>
        Friend Function hp() As String
            Return hq("Path")
        End Function

        ''' <summary>
        ''' Makes the default working folder, CYVOVO under the user's documents, and stores it as
        ''' Path; False on an I/O error.
        ''' </summary>
        Friend Function hr() As Boolean
            Try
                Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "CYVOVO")
                IO.Directory.CreateDirectory(folder)
                Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(KeyName)
                    key.SetValue("Path", folder)
                End Using
                Return True
            Catch ex As IO.IOException
                Return False
            End Try
        End Function
    End Module
End Namespace
