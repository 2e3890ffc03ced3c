Option Strict Off
Option Explicit On
Imports Microsoft.Win32

Public Class frmALMdb

    ''' <summary>
    ''' Shows alm.dat in the grid (row 0 is the header). Column 1 offers the six types ALMDb_Load
    ''' knows, and column 3 takes numbers only, because ALMDb_Load reads the address with CInt.
    ''' </summary>
    Private Sub frmALMdb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If System.IO.File.Exists(config_file) Then
            ALMGrid.LoadGrid(config_file)
        End If
        ALMGrid.Cols(1).ComboList = "Locomotive|TranspondingZone|Switch-Solenoid|Switch-SlowMotion|DetectionSection|Throttle"
        ALMGrid.Cols(3).DataType = GetType(Integer)
    End Sub

    ''' <summary>
    ''' Appends an empty entry and moves the cursor to its type cell. almData holds at most
    ''' ConstNumberALM entries.
    ''' </summary>
    Private Sub ButtonAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAdd.Click
        If ALMGrid.Rows.Count <= ConstNumberALM Then
            ALMGrid.Rows.Count = ALMGrid.Rows.Count + 1
            ALMGrid.Select(ALMGrid.Rows.Count - 1, 1, True)
        End If
    End Sub

    ''' <summary>
    ''' Removes the entry of the cursor row: the rows below move up one and the last row is dropped.
    ''' </summary>
    Private Sub ButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDelete.Click
        Dim row As Integer
        Dim col As Integer
        If ALMGrid.Row > 0 Then
            For row = ALMGrid.Row To ALMGrid.Rows.Count - 2
                For col = 0 To 6
                    ALMGrid(row, col) = ALMGrid(row + 1, col)
                Next col
            Next row
            ALMGrid.Rows.Count = ALMGrid.Rows.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Writes the grid to alm.dat and has the main window load it again into almData, so the
    ''' lookups use the new entries at once.
    ''' </summary>
    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        ALMGrid.SaveGrid(config_file)
        CType(Me.MdiParent, LoconetChecker).ALMDb_Load()
    End Sub

    Private Sub frmALMdb_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        frmALMActive = False

        'Save the form position and width in the registry
        Dim regkeySoftware As RegistryKey
        Dim regkeyApp As RegistryKey
        regkeyApp = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        If regkeyApp Is Nothing Then
            regkeySoftware = Registry.CurrentUser.OpenSubKey("Software", True)
            regkeyApp = regkeySoftware.CreateSubKey("Loconet-Checker")
            regkeySoftware.Close()
        End If
        If frmALMMask.WindowState = FormWindowState.Normal Then
            regkeyApp.SetValue("frmALMLocationX", CInt(frmALMMask.Location.X))
            regkeyApp.SetValue("frmALMLocationY", CInt(frmALMMask.Location.Y))
            regkeyApp.SetValue("frmALMWidth", CInt(frmALMMask.Width))
            regkeyApp.SetValue("frmALMHeight", CInt(frmALMMask.Height))
        End If
        regkeyApp.SetValue("frmALMWindowState", frmALMMask.WindowState)
    End Sub
End Class
