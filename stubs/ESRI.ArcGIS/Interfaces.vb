' Stand-in for ESRI ArcObjects: the interfaces and enumerations that FennoRel uses, with only the
' members it calls.
Namespace ESRI.ArcGIS.esriSystem
    ''' <summary>
    ''' Empty here, while ArcObjects' IExtension has Name, Startup and Shutdown.
    ''' </summary>
    Public Interface IExtension
    End Interface
End Namespace

Namespace ESRI.ArcGIS.Framework
    Public Interface IApplication
        Function FindExtensionByName(ByVal extensionName As String) As ESRI.ArcGIS.esriSystem.IExtension
    End Interface
End Namespace

Namespace ESRI.ArcGIS.ArcMapUI
    Public Interface IMxApplication
    End Interface
End Namespace

Namespace ESRI.ArcGIS.Editor
    Public Enum esriEditState
        esriStateNotEditing = 0
        esriStateEditing = 1
    End Enum
    Public Interface IEditor
        ReadOnly Property EditState() As esriEditState
    End Interface
End Namespace

Namespace ESRI.ArcGIS.SystemUI
    Public Enum esriCmdBarType
        esriCmdBarTypeToolbar = 0
        esriCmdBarTypeMenu = 1
    End Enum
    Public Interface ICompletionNotify
    End Interface
    Public Interface IToolControl
        ReadOnly Property hWnd() As Integer
        Function OnDrop(ByVal barType As esriCmdBarType) As Boolean
        Sub OnFocus(ByVal complete As ICompletionNotify)
    End Interface
End Namespace

Namespace ESRI.ArcGIS.Geometry
    Public Interface IPoint
    End Interface
End Namespace
