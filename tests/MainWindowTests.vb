' The main window as a new user starts it: no LocoNet port in the registry.
Public Class MainWindowTests

    <Fact>
    Public Sub StartsNotConnectedAndSavesGeometryOnExit()
        Dim main As New LoconetChecker()
        main.Show()
        Application.DoEvents()
        Assert.Equal("Not Connected!", main.StatusBar.Text)
        Assert.False(main.MenuItemLoconet.Enabled)
        main.Width = 640
        main.Close()
        Application.DoEvents()
        Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker")
        Assert.Equal(640, CInt(key.GetValue("frmMainWidth")))
    End Sub

End Class
