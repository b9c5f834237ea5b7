Namespace a
    ''' <summary>
    ''' The licence key and the machine the copy runs on.
    ''' </summary>
    Friend Module i
        ''' <summary>
        ''' The key that belongs to these four values: a SHA-1 hash of them joined, in hex.
        ''' </summary>
        Friend Function ex(ByVal product As String, ByVal version As String, ByVal name As String, ByVal serial As String) As String
            Using sha As New System.Security.Cryptography.SHA1Managed
                Dim hash As Byte() = sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(String.Join("|", product, version, name, serial)))
                Return BitConverter.ToString(hash).Replace("-", String.Empty)
            End Using
        End Function

        ''' <summary>
        ''' True only when the key stored as Key equals key.
        ''' </summary>
        Friend Function eu(ByVal key As String) As Boolean
            Return m.hq("Key") = key
        End Function

        ''' <summary>
        ''' Fills in the machine's name and the OS version.
        ''' </summary>
        Friend Sub dx(ByRef computer As String, ByRef os As String)
            computer = Environment.MachineName
            os = Environment.OSVersion.VersionString
        End Sub
    End Module
End Namespace
