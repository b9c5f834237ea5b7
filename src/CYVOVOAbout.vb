Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.Framework

''' <summary>
''' COM registration ties this class to ArcMap through the GUID constants and ProgId below. Changing
''' any of them makes ArcMap treat it as a different command, and toolbars that already hold it lose
''' it.
''' </summary>
<ComClass(CYVOVOAbout.ClassId, CYVOVOAbout.InterfaceId, CYVOVOAbout.EventsId), _
 ProgId("VelriVan.CYVOVOAbout")> _
Public NotInheritable Class CYVOVOAbout
    Inherits ESRI.ArcGIS.ADF.BaseClasses.BaseCommand

#Region "COM GUIDs"
    Public Const ClassId As String = "ac658b72-0dbd-43cc-9e19-0a49915cfa83"
    Public Const InterfaceId As String = "20b43b78-9aa5-46b1-81d8-331651e945d5"
    Public Const EventsId As String = "12043a94-3017-4c63-a5f7-4c33491d12fa"
#End Region

#Region "COM Registration Function(s)"
    ''' <summary>
    ''' Called by regasm when the assembly is registered. It adds the class to the ArcMap commands
    ''' category so that ArcMap can list it.
    ''' </summary>
    <ComRegisterFunction(), ComVisibleAttribute(False)> _
    Public Shared Sub RegisterFunction(ByVal registerType As Type)
        ArcGISCategoryRegistration(registerType)
    End Sub

    ''' <summary>
    ''' Must build exactly the same key as registration, otherwise the category entry stays behind
    ''' after unregistering.
    ''' </summary>
    <ComUnregisterFunction(), ComVisibleAttribute(False)> _
    Public Shared Sub UnregisterFunction(ByVal registerType As Type)
        ArcGISCategoryUnregistration(registerType)
    End Sub

    Private Shared Sub ArcGISCategoryRegistration(ByVal registerType As Type)
        ' The string from a.bb.aeu(1) is used as the format template, with the type's GUID as its
        ' only argument. The unregistration path below uses the same template.
        Dim regKey As String = String.Format(a.bb.aeu(1), registerType.GUID)
        ESRI.ArcGIS.ADF.CATIDs.MxCommands.Register(regKey)
    End Sub

    Private Shared Sub ArcGISCategoryUnregistration(ByVal registerType As Type)
        Dim regKey As String = String.Format(a.bb.aeu(1), registerType.GUID)
        ESRI.ArcGIS.ADF.CATIDs.MxCommands.Unregister(regKey)
    End Sub

#End Region

    ''' <summary>
    ''' Assigned in OnCreate only after the a.au check passes and the hook is not Nothing; it stays
    ''' Nothing otherwise.
    ''' </summary>
    Private m_application As IApplication


    ''' <summary>
    ''' Caption, message and tooltip all use the text at index 307. The category at index 148 is
    ''' shared with the other two commands, so all three appear together in ArcMap's command list.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'base properties
        MyBase.m_category = a.bb.aeu(148) 'Category
        MyBase.m_caption = a.bb.aeu(307) 'Caption
        MyBase.m_message = a.bb.aeu(307)
        MyBase.m_toolTip = a.bb.aeu(307)
        MyBase.m_name = a.bb.aeu(346) 'unique id, non-localizable
    End Sub


    Public Overrides Sub OnCreate(ByVal hook As Object)
        a.au.wb()
        ' a.au.wb() runs first, then the weighted sum must equal 28 or the command is disabled and
        ' the hook is ignored. For example, values 5, 2, 9 and 4 for vr(5), vr(2), vr(9) and vr(8)
        ' give 10+2+9+8 = 29, which disables it.
        If a.au.vr(5) * 2 + a.au.vr(2) + a.au.vr(9) + a.au.vr(8) * 2 <> 28 Then
            m_enabled = False
            Exit Sub
        End If
        ' With a Nothing hook, m_enabled keeps the base default and m_application stays Nothing.
        If hook Is Nothing Then Exit Sub
        ' CType throws if the hook is not an IApplication, which happens before the IMxApplication
        ' test below is reached.
        m_application = CType(hook, IApplication)

        If TypeOf hook Is ESRI.ArcGIS.ArcMapUI.IMxApplication Then
            m_enabled = True
        Else
            m_enabled = False
        End If

    End Sub


    ''' <summary>
    ''' A new a.bf form is built on each click, its labels are filled according to a.bc.aez, and it
    ''' is positioned and then shown modally.
    ''' </summary>
    Public Overrides Sub OnClick()
        Dim x As Integer = 0
        Dim y As Integer = 0
        Dim intWidth As Integer
        Dim intHeight As Integer
        Dim bIsOK As Boolean
        Dim af As New a.bf

        Dim comp As String = String.Empty
        Dim os As String = String.Empty
        Dim processor As String = String.Empty
        Dim memory As String = String.Empty
        Dim bIsPrivate As Boolean = a.bc.aez
        If bIsPrivate Then
            processor = a.m.hq(a.bb.aeu(64))
            memory = a.m.hq(a.bb.aeu(81))
            af.hzv.Text = af.hzv.Text & a.bb.aeu(110)
            af.hzx.Visible = False
            af.hzw.Visible = False
            af.hzz.Visible = False
            ' A non-numeric processor value is replaced with the text at index 137 before it is
            ' handed to a.i.ex.
            If Not IsNumeric(processor) Then
                processor = a.bb.aeu(137)
            End If
            ' The result of a.i.ex is tested by a.i.eu, and that choice picks one of two texts for
            ' hzy.
            If a.i.eu(a.i.ex(a.bb.aeu(148), a.bb.aeu(175), memory, processor)) Then
                af.hzy.Text = a.bb.aeu(184)
            Else
                af.hzy.Text = a.bb.aeu(257)
            End If
        Else
            ' comp and os start empty; whatever they hold after a.i.dx returns is copied into the
            ' labels.
            a.i.dx(comp, os)
            af.hzx.Text = comp
            af.hzw.Text = os
            af.hzy.Text = a.bb.aeu(282)
            af.hzx.Visible = True
            af.hzw.Visible = True
            af.hzz.Visible = True
        End If
        ' The form's size is read first so that a.k.gk gets width and height along with x and y.
        ' The position is applied only when a.k.gk returns True; otherwise the form keeps its own
        ' default position.
        intWidth = af.Width
        intHeight = af.Height
        bIsOK = a.k.gk(x, y, intWidth, intHeight)
        If bIsOK Then
            af.Left = x
            af.Top = y
        End If
        af.ShowDialog()

    End Sub


End Class
