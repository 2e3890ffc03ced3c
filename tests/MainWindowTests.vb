' The main window as a new user starts it: no LocoNet port in the registry.
Public Class MainWindowTests

    <Fact>
    Public Sub StartsNotConnectedAndSavesGeometryOnExit()
        Dim main As New LoconetChecker()
        main.Show()
        ' DoEvents lets the Load and Show handling finish before the status bar is read.
        Application.DoEvents()
        Assert.Equal("Not Connected!", main.StatusBar.Text)
        Assert.False(main.MenuItemLoconet.Enabled)
        main.Width = 640
        main.Close()
        ' Closing saves the window size to the registry, and DoEvents lets that finish before the
        ' key is read.
        Application.DoEvents()
        Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker")
        Assert.Equal(640, CInt(key.GetValue("frmMainWidth")))
    End Sub

    <Fact>
    Public Sub OptionsStoreThePortThatTheNextStartUses()
        Dim main As New LoconetChecker()
        main.Show()
        main.MenuItemSettings.PerformClick()
        ' The options form is held in a shared field of LoconetChecker, so the test reaches it
        ' through the class.
        LoconetChecker.frmOptionMask.ComboBoxComPort.Text = "COM1"
        LoconetChecker.frmOptionMask.ComboBoxBaudRate.Text = "LocoBuffer_19200"
        LoconetChecker.frmOptionMask.ButtonOK.PerformClick()
        main.Close()
        ' The bus is made before the second window so that ./COM1 exists in the current folder
        ' when that window opens the stored port.
        Using bus As New LoconetBus()
            main = New LoconetChecker()
            main.Show()
            bus.Identify()
            Assert.Equal("Connected: COM1   Baudrate: LocoBuffer_19200", main.StatusBar.Panels(3).Text)
            main.Close()
        End Using
        Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        ' The port is stored under the first command-line argument, and deleting it lets later
        ' tests start unconnected.
        key.DeleteValue("LocoNetComPort_" & Environment.GetCommandLineArgs()(1))
    End Sub

    <Fact>
    Public Sub DS54EnteringKeepsSwitchNumbersAndDropsText()
        Dim main As New LoconetChecker()
        main.Show()
        main.MenuItemDS54.PerformClick()
        LoconetChecker.frmDS54Mask.DS54_1.Text = "17"
        LoconetChecker.frmDS54Mask.DS54_2.Text = "abc"
        LoconetChecker.frmDS54Mask.Close()
        main.MenuItemDS54.PerformClick()
        Assert.Equal("17", LoconetChecker.frmDS54Mask.DS54_1.Text)
        Assert.Equal("", LoconetChecker.frmDS54Mask.DS54_2.Text)
        main.Close()
    End Sub

End Class
