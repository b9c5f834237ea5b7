Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.SystemUI
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Editor
Imports ESRI.ArcGIS.ADF
Imports ESRI.ArcGIS.DataSourcesFile

''' <summary>
''' Implementing IToolControl lets ArcMap host a window, whose handle comes from the hWnd property,
''' on a toolbar rather than a plain button.
''' </summary>
<ComClass(CYVOVOCommand.ClassId, CYVOVOCommand.InterfaceId, CYVOVOCommand.EventsId), _
ProgId("VelriVan.CYVOVOCommand")> _
Public NotInheritable Class CYVOVOCommand
    Inherits ESRI.ArcGIS.ADF.BaseClasses.BaseCommand
    Implements IToolControl

#Region "COM GUIDs"
    Public Const ClassId As String = "2258066f-27c7-4cc4-8ffc-d321a661dc6a"
    Public Const InterfaceId As String = "b3e4613e-87e5-4606-9824-8af44a15f8be"
    Public Const EventsId As String = "eb7e279d-f3ea-4d3e-830c-25858c3731c2"
#End Region

#Region "COM Registration Function(s)"
    <ComRegisterFunction(), ComVisibleAttribute(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    <ComUnregisterFunction(), ComVisibleAttribute(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        Dim regKey As String = String.Format(a.bb.aeu(1), registerType.GUID)
        ESRI.ArcGIS.ADF.CATIDs.MxCommands.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format(a.bb.aeu(1), registerType.GUID)
        ESRI.ArcGIS.ADF.CATIDs.MxCommands.Unregister(regKey)
    End Sub

#End Region

    Private m_application As IApplication


    Public Sub New()
        MyBase.New()

        ' Pending window messages are processed before the base properties are set, as in the
        ' other command constructors.
        System.Windows.Forms.Application.DoEvents()

        MyBase.m_category = a.bb.aeu(148) 'Category
        ' The caption reuses the category text, so the control appears under the same label as its
        ' category.
        MyBase.m_caption = a.bb.aeu(148) 'caption
        MyBase.m_toolTip = a.bb.aeu(536)
        MyBase.m_message = a.bb.aeu(536)
        MyBase.m_name = a.bb.aeu(628) 'unique id, non-localizable (e.g. "MyCategory_MyCommand")

    End Sub


    ''' <summary>
    ''' Unlike the other two commands, there is no a.au gate here; only the hook type and the a.m.hp
    ''' / a.m.hr logic decide m_enabled.
    ''' </summary>
    Public Overrides Sub OnCreate(ByVal hook As Object)
        If hook Is Nothing Then
            Exit Sub
        End If
        m_application = CType(hook, IApplication)

        ' The cast to IMxApplication runs before the TypeOf test, so a hook of any other type
        ' throws here.
        a.bt.aus = CType(hook, ESRI.ArcGIS.ArcMapUI.IMxApplication)
        If TypeOf hook Is ESRI.ArcGIS.ArcMapUI.IMxApplication Then
            If a.m.hp = String.Empty Then
                If a.m.hr Then
                    m_enabled = True
                Else
                    m_enabled = False
                End If
            Else
                m_enabled = True
            End If
        Else
            m_enabled = False
        End If

    End Sub
    Public Overloads ReadOnly Property hWnd() As Integer Implements ESRI.ArcGIS.SystemUI.IToolControl.hWnd
        Get
            a.k.gm()
            ' a.k.gm() runs first. If the weighted sum is not 10, the property returns the Integer
            ' default 0 and ArcMap gets no window. Otherwise it returns the handle of the child
            ' control a.bt.aut.ixv.
            If a.au.vs(5) * 2 + a.au.vs(2) + a.au.vs(9) <> 10 Then
                Exit Property
            End If
            Dim iHwnd As Integer = a.bt.aut.Handle.ToInt32
            hWnd = a.bt.aut.ixv.Handle.ToInt32
        End Get
    End Property

    Friend Function OnDrop(ByVal barType As ESRI.ArcGIS.SystemUI.esriCmdBarType) As Boolean Implements ESRI.ArcGIS.SystemUI.IToolControl.OnDrop
        ' Only toolbars accept the control. Every other bar type falls through and returns the
        ' Boolean default False, which rejects the drop.
        If barType = ESRI.ArcGIS.SystemUI.esriCmdBarType.esriCmdBarTypeToolbar Then
            OnDrop = True
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Nothing is done on focus, so the ICompletionNotify passed in is never called.
    ''' </summary>
    Public Sub OnFocus(ByVal complete As ESRI.ArcGIS.SystemUI.ICompletionNotify) Implements ESRI.ArcGIS.SystemUI.IToolControl.OnFocus
    End Sub


    ''' <summary>
    ''' Always returns True, ignoring the m_enabled value computed in OnCreate.
    ''' </summary>
    Public Overrides ReadOnly Property Enabled() As Boolean
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Clicking does nothing; any interaction takes place inside the hosted window.
    ''' </summary>
    Public Overrides Sub OnClick()
    End Sub

End Class
