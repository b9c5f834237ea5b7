Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.SystemUI
Imports ESRI.ArcGIS.Framework
Imports ESRI.ArcGIS.ArcMapUI
Imports ESRI.ArcGIS.ADF
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.Geodatabase
Imports ESRI.ArcGIS.Geometry
Imports ESRI.ArcGIS.Carto
Imports ESRI.ArcGIS.Display
Imports ESRI.ArcGIS.Editor

''' <summary>
''' The ProgId uses a different prefix from the other two commands, while the category registration
''' is the same.
''' </summary>
<ComClass(CYVOVOAlternative.ClassId, CYVOVOAlternative.InterfaceId, CYVOVOAlternative.EventsId), _
ProgId("VelriVan101.CYVOVOAlternative")> _
Public NotInheritable Class CYVOVOAlternative
    Inherits ESRI.ArcGIS.ADF.BaseClasses.BaseCommand

#Region "COM GUIDs"
    Public Const ClassId As String = "9f5c3fb7-9516-46eb-b470-1c8f5f2efc31"
    Public Const InterfaceId As String = "b08562a2-6ba8-4075-9a83-7604af2ca88a"
    Public Const EventsId As String = "9f4ad5ef-cbcb-43fc-b666-43ad45a89948"
#End Region

#Region "COM Registration Function(s)"
    <Runtime.InteropServices.ComRegisterFunction(), Runtime.InteropServices.ComVisible(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    <Runtime.InteropServices.ComUnregisterFunction(), Runtime.InteropServices.ComVisible(False)> _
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

        ' Pending window messages are processed before the base properties are set.
        System.Windows.Forms.Application.DoEvents()
        'base properties
        MyBase.m_category = a.bb.aeu(148) 'Category
        MyBase.m_caption = a.bb.aeu(495) 'Caption
        MyBase.m_message = a.bb.aeu(536)
        MyBase.m_toolTip = a.bb.aeu(536)
        MyBase.m_name = a.bb.aeu(597) 'unique id, non-localizable
        ' This is the only command of the three that sets a bitmap; it comes from
        ' a.am.cyvovo_small.
        MyBase.m_bitmap = a.am.cyvovo_small


    End Sub


    Public Overrides Sub OnCreate(ByVal hook As Object)
        a.au.wb()
        ' Same a.au.wb() and weighted-sum-of-28 gate as the about command. On failure, a.bt.aus is
        ' left untouched.
        If a.au.vr(5) * 2 + a.au.vr(2) + a.au.vr(9) + a.au.vr(8) * 2 <> 28 Then
            m_enabled = False
            Exit Sub
        End If
        If hook Is Nothing Then Exit Sub

        m_application = CType(hook, IApplication)

        ' The shared a.bt.aus is set by this cast before the TypeOf test, so a hook that is not
        ' IMxApplication throws here instead of reaching the Else branch.
        a.bt.aus = CType(hook, ESRI.ArcGIS.ArcMapUI.IMxApplication)
        If TypeOf hook Is ESRI.ArcGIS.ArcMapUI.IMxApplication Then

            ' When a.m.hp is empty, a.m.hr decides enablement; any non-empty a.m.hp enables the
            ' command outright.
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


    Public Overrides Sub OnClick()

        Try
            Dim pEEd As IEditor = a.k.fa
            ' The dialog is refused while an edit session is active, and the message at index 365
            ' is shown instead.
            If pEEd.EditState = esriEditState.esriStateEditing Then
                MsgBox(a.bb.aeu(365))
                Exit Sub
            Else
                Dim frmd As New a.bp
                ' The form is shown modally and disposed after it closes, so each click gets a
                ' fresh a.bp instance.
                If Not frmd Is Nothing And Not frmd.Disposing Then
                    frmd.ShowDialog()
                    frmd.Dispose()
                End If
            End If
        Catch
            MsgBox(Err.Description & a.bb.aeu(444))
        End Try


    End Sub

End Class
