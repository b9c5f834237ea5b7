' Stand-in for ESRI ArcObjects (ESRI.ArcGIS.ADF): the command base class, with only what FennoRel and
' the ArcMap stand-in use.
Namespace ESRI.ArcGIS.ADF.BaseClasses
    Public MustInherit Class BaseCommand
        Protected m_category As String
        Protected m_caption As String
        Protected m_message As String
        Protected m_toolTip As String
        Protected m_name As String
        Protected m_bitmap As Bitmap
        Protected m_enabled As Boolean

        Public Overridable ReadOnly Property Enabled() As Boolean
            Get
                Return m_enabled
            End Get
        End Property
        Public ReadOnly Property Caption() As String
            Get
                Return m_caption
            End Get
        End Property
        Public ReadOnly Property Bitmap() As Bitmap
            Get
                Return m_bitmap
            End Get
        End Property

        Public MustOverride Sub OnCreate(ByVal hook As Object)
        Public MustOverride Sub OnClick()
    End Class
End Namespace

Namespace ESRI.ArcGIS.ADF.CATIDs
    ''' <summary>
    ''' The ArcMap commands category: a registry key whose values are the keys of the commands
    ''' registered in it.
    ''' </summary>
    Public NotInheritable Class MxCommands
        Public Const KeyName As String = "Software\ESRI\Categories\MxCommands"

        Public Shared Sub Register(ByVal regKey As String)
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyName)
                key.SetValue(regKey, String.Empty)
            End Using
        End Sub
        Public Shared Sub Unregister(ByVal regKey As String)
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyName)
                key.DeleteValue(regKey, False)
            End Using
        End Sub
    End Class
End Namespace
