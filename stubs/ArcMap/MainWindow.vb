' Stand-in for ArcMap, the host program: it registers FennoRel's commands as registration does,
' creates them as ArcMap creates the commands of its category and puts them on a toolbar.
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports ESRI.ArcGIS.ADF.BaseClasses
Imports ESRI.ArcGIS.Editor
Imports ESRI.ArcGIS.esriSystem
Imports ESRI.ArcGIS.SystemUI

Public Class MainWindow
    Inherits Form
    Implements ESRI.ArcGIS.Framework.IApplication, ESRI.ArcGIS.ArcMapUI.IMxApplication

    Public ReadOnly Commands As New List(Of BaseCommand)
    Public ReadOnly Toolbar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True}
    Public ReadOnly StartEditing As New CheckBox With {.Text = "Start editing", .Dock = DockStyle.Bottom}

    <STAThread()> _
    Shared Sub Main()
        Application.Run(New MainWindow)
    End Sub

    Sub New()
        Text = "ArcMap"
        Controls.Add(Toolbar)
        Controls.Add(StartEditing)
        ' Every exported type with a COM register function becomes a command, listed in MxCommands
        ' or not; ArcMap creates only what its category lists.
        For Each t As Type In Assembly.Load("FennoRel").GetExportedTypes()
            Dim register As MethodInfo = t.GetMethods().FirstOrDefault(Function(mi) mi.IsDefined(GetType(ComRegisterFunctionAttribute), False))
            If register Is Nothing Then Continue For
            register.Invoke(Nothing, New Object() {t})
            Dim command As BaseCommand = CType(Activator.CreateInstance(t), BaseCommand)
            command.OnCreate(Me)
            Commands.Add(command)
            ' Enabled is read once here, while ArcMap keeps polling it to refresh the button.
            Dim button As New Button With {.Text = command.Caption, .Image = command.Bitmap, .Enabled = command.Enabled, _
                                           .AutoSize = True, .TextImageRelation = TextImageRelation.ImageBeforeText}
            AddHandler button.Click, Sub() command.OnClick()
            Toolbar.Controls.Add(button)
            Dim tool As IToolControl = TryCast(command, IToolControl)
            If tool IsNot Nothing AndAlso tool.OnDrop(esriCmdBarType.esriCmdBarTypeToolbar) Then
                Dim handle As Integer = tool.hWnd
                If handle <> 0 Then Toolbar.Controls.Add(Control.FromHandle(New IntPtr(handle)))
            End If
        Next
    End Sub

    Public Function FindExtensionByName(ByVal extensionName As String) As IExtension Implements ESRI.ArcGIS.Framework.IApplication.FindExtensionByName
        ' Gives a new editor on each call, where ArcMap returns its one editor extension.
        If extensionName = "ESRI Object Editor" Then Return New ObjectEditor(StartEditing)
        Return Nothing
    End Function

    ''' <summary>
    ''' The editor: editing while the Start editing box is checked.
    ''' </summary>
    Private Class ObjectEditor
        Implements IEditor, IExtension
        Private ReadOnly check As CheckBox

        Sub New(ByVal check As CheckBox)
            Me.check = check
        End Sub

        Public ReadOnly Property EditState() As esriEditState Implements IEditor.EditState
            Get
                If check.Checked Then Return esriEditState.esriStateEditing
                Return esriEditState.esriStateNotEditing
            End Get
        End Property
    End Class
End Class
