Imports Xunit
Imports FennoRel

Public Class CommandTests
    Sub New()
        ' xUnit builds a new instance for each test, so each test starts with no product key in
        ' the registry and no application in bt.aus.
        Reset()
    End Sub

    <Fact>
    Public Sub RegistrationPutsAndRemovesTheKeyInTheMxCommandsCategory()
        ' This is the value name that registration writes into the category: format aeu(1) filled
        ' with the class GUID.
        Dim regKey As String = String.Format(a.bb.aeu(1), GetType(CYVOVOAbout).GUID)
        CYVOVOAbout.RegisterFunction(GetType(CYVOVOAbout))
        Dim category As String = "HKEY_CURRENT_USER\" & ESRI.ArcGIS.ADF.CATIDs.MxCommands.KeyName
        ' GetValue gives Nothing when the value is absent, so the two asserts show that Register
        ' adds the value and Unregister removes it.
        Assert.NotNull(Microsoft.Win32.Registry.GetValue(category, regKey, Nothing))
        CYVOVOAbout.UnregisterFunction(GetType(CYVOVOAbout))
        Assert.Null(Microsoft.Win32.Registry.GetValue(category, regKey, Nothing))
    End Sub

    <Fact>
    Public Sub WithoutALicenceArcMapShowsAboutAndAlternativeDisabledAndNoToolWindow()
        ' Building the host registers, creates and hooks up every command, just as the window does
        ' at startup.
        Dim host As New ArcMap.MainWindow
        Assert.False(host.Commands.OfType(Of CYVOVOAbout).Single().Enabled)
        Assert.False(host.Commands.OfType(Of CYVOVOAlternative).Single().Enabled)
        Assert.Equal(0, CType(host.Commands.OfType(Of CYVOVOCommand).Single(), ESRI.ArcGIS.SystemUI.IToolControl).hWnd)
        ' There is one button per command, and no tool window is added because hWnd is 0.
        Assert.Equal(3, host.Toolbar.Controls.Count)
        ' The tool control's start stores the default working folder.
        Assert.True(IO.Directory.Exists(a.m.hp))
    End Sub

    <Fact>
    Public Sub AboutShowsTheMachineForAnUnregisteredCopy()
        ' The timer in Click closes the About form that OnClick shows; exactly one such form must
        ' have been opened.
        Dim about As a.bf = Click(AddressOf New CYVOVOAbout().OnClick).OfType(Of a.bf).Single()
        Assert.Equal(Environment.MachineName, about.hzx.Text)
        Assert.Equal(Environment.OSVersion.VersionString, about.hzw.Text)
        ' With nothing stored in the registry, the licence status is the unregistered text
        ' aeu(282).
        Assert.Equal(a.bb.aeu(282), about.hzy.Text)
    End Sub

    <Fact>
    Public Sub AboutShowsAnInvalidKeyForAStoredSerialAndName()
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(a.m.KeyName)
            ' A stored serial is enough for bc.aez to treat the copy as registered, but no Key
            ' value is written, so no licence key can match.
            key.SetValue(a.bb.aeu(64), "1")
            key.SetValue(a.bb.aeu(81), "Name")
        End Using
        Dim about As a.bf = Click(AddressOf New CYVOVOAbout().OnClick).OfType(Of a.bf).Single()
        Assert.Equal(a.bb.aeu(257), about.hzy.Text)
        Assert.EndsWith(a.bb.aeu(110), about.hzv.Text)
        ' For a registered copy the machine-name label is hidden.
        Assert.False(about.hzx.Visible)
        Reset()
    End Sub

    <Fact>
    Public Sub AlternativeOpensTheDialogAndRefusesWhileEditing()
        Dim host As New ArcMap.MainWindow
        ' k.fa reaches the editor through bt.aus, so the host must be set there before Alternative
        ' runs.
        a.bt.aus = host
        Dim alternative As New CYVOVOAlternative
        ' While editing has not started, the click opens the bp dialog.
        Assert.Equal(a.bb.aeu(495), Click(AddressOf alternative.OnClick).OfType(Of a.bp).Single().Text)
        host.StartEditing.Checked = True
        ' With the box checked, EditState reports editing, so only a message box with aeu(365)
        ' appears.
        Assert.Equal(a.bb.aeu(365), Message(Click(AddressOf alternative.OnClick).Single()))
        ' Without ArcMap's application the error's description is shown.
        a.bt.aus = Nothing
        ' k.fa then calls FindExtensionByName on Nothing, which throws NullReferenceException; the
        ' one window shown is a message box whose text ends with aeu(444).
        Assert.EndsWith(a.bb.aeu(444), Message(Click(AddressOf alternative.OnClick).Single()))
    End Sub

    <Fact>
    Public Sub ToolControlDropsOnToolbarsOnlyAndMakesItsWindowOnce()
        Dim tool As New CYVOVOCommand
        Assert.True(tool.OnDrop(ESRI.ArcGIS.SystemUI.esriCmdBarType.esriCmdBarTypeToolbar))
        ' Only a toolbar takes the tool; a menu refuses it.
        Assert.False(tool.OnDrop(ESRI.ArcGIS.SystemUI.esriCmdBarType.esriCmdBarTypeMenu))
        ' Without a licence hWnd stays 0, even though bt.aut already exists at this point.
        Assert.Equal(0, tool.hWnd)
        Dim window As a.bp = a.bt.aut
        ' Reading Handle forces the panel's native window to be created, so it is nonzero.
        Assert.NotEqual(IntPtr.Zero, window.ixv.Handle)
        a.k.gm()
        ' k.gm leaves an existing bt.aut in place, so the same form remains.
        Assert.Same(window, a.bt.aut)
    End Sub
End Class
