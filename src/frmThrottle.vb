' Fills the address combo box from shared database entries of the locomotive-address type and,
' when the form closes, clears the active flag and saves the window geometry of frmThrottleMask to
' the current user's registry.
Imports RRAutoLib
Imports Microsoft.Win32
Partial Public Class frmThrottle
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmThrottle_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If almdb_loaded = True Then
            Dim i As Integer
            Dim TextString As String
            ' almData is read from index 1, so a count of zero adds nothing.
            For i = 1 To number_of_almdata
                With almData(i)
                    If .type = ALMType.LocoAdr Then
                        TextString = .description
                        ' With SlotLocoId set, the id is put before the description, so id 3 with
                        ' "Shunter" shows as "3/Shunter".
                        If SlotLocoId = True Then
                            TextString = .id & "/" & TextString
                        End If
                        ComboBoxAddress.Items.Add(TextString)
                    End If
                End With
            Next
        End If
    End Sub

    Private Sub frmThrottle_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        frmThrottleActive = False

        'Save the form position and width in the registry
        Dim regkeySoftware As RegistryKey
        Dim regkeyApp As RegistryKey
        ' The key is opened writable; if it is absent, it is created under Software.
        regkeyApp = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If regkeyApp Is Nothing Then
            regkeySoftware = Registry.CurrentUser.OpenSubKey("Software", True)
            regkeyApp = regkeySoftware.CreateSubKey("Loconet-Checker")
            regkeySoftware.Close()
        End If
        ' Position and size are stored only in the Normal state, so minimized or maximized bounds
        ' never replace them, while the window state is always stored.
        If frmThrottleMask.WindowState = FormWindowState.Normal Then
            regkeyApp.SetValue("frmThrottleLocationX", CInt(frmThrottleMask.Location.X))
            regkeyApp.SetValue("frmThrottleLocationY", CInt(frmThrottleMask.Location.Y))
            regkeyApp.SetValue("frmThrottleWidth", CInt(frmThrottleMask.Width))
            regkeyApp.SetValue("frmThrottleHeight", CInt(frmThrottleMask.Height))
        End If
        regkeyApp.SetValue("frmThrottleWindowState", frmThrottleMask.WindowState)

    End Sub

End Class
