Imports Microsoft.Win32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSettingDS54
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Load and Closed also reach each box by name through Me.Controls. Every box must therefore
    ''' keep the name "DS54_" plus its number and sit directly on the form.
    ''' </summary>
    Public WithEvents DS54_74 As System.Windows.Forms.TextBox
    Public WithEvents DS54_75 As System.Windows.Forms.TextBox
    Public WithEvents DS54_76 As System.Windows.Forms.TextBox
    Public WithEvents DS54_77 As System.Windows.Forms.TextBox
    Public WithEvents DS54_78 As System.Windows.Forms.TextBox
    Public WithEvents DS54_79 As System.Windows.Forms.TextBox
    Public WithEvents DS54_80 As System.Windows.Forms.TextBox
    Public WithEvents DS54_81 As System.Windows.Forms.TextBox
    Public WithEvents DS54_82 As System.Windows.Forms.TextBox
    Public WithEvents DS54_83 As System.Windows.Forms.TextBox
    Public WithEvents DS54_84 As System.Windows.Forms.TextBox
    Public WithEvents DS54_85 As System.Windows.Forms.TextBox
    Public WithEvents DS54_86 As System.Windows.Forms.TextBox
    Public WithEvents DS54_87 As System.Windows.Forms.TextBox
    Public WithEvents DS54_88 As System.Windows.Forms.TextBox
    Public WithEvents DS54_89 As System.Windows.Forms.TextBox
    Public WithEvents DS54_90 As System.Windows.Forms.TextBox
    Public WithEvents DS54_91 As System.Windows.Forms.TextBox
    Public WithEvents DS54_92 As System.Windows.Forms.TextBox
    Public WithEvents DS54_93 As System.Windows.Forms.TextBox
    Public WithEvents DS54_94 As System.Windows.Forms.TextBox
    Public WithEvents DS54_95 As System.Windows.Forms.TextBox
    Public WithEvents DS54_96 As System.Windows.Forms.TextBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' components holds the designer's non-control components; disposing it together with the form
    ''' releases them.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' The boxes DS54_1 ... DS54_96 hold the first switch number of each DS54 half, stored under
    ''' the DS54 subkey with the same names (read in pairs by frmBDL's load_registry).
    ''' </summary>
    Private Function DS54Key() As RegistryKey
        ' Assigning to the function name sets its return value. The key is opened writable because
        ' Closed writes through the same call.
        DS54Key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker\DS54", True)
        If DS54Key Is Nothing Then
            Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            DS54Key = parentKey.CreateSubKey("Loconet-Checker\DS54")
            parentKey.Close()
        End If
    End Function

    Private Sub frmSettingDS54_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sk1 As RegistryKey = DS54Key()
        For i As Integer = 1 To 96
            ' CStr(Nothing) is "", so a value never stored shows an empty box. Setting Text raises
            ' TextChanged, so a loaded entry that is not a switch number turns red at once.
            Me.Controls("DS54_" & i).Text = CStr(sk1.GetValue("DS54_" & i))
        Next
        sk1.Close()
    End Sub

    ''' <summary>
    ''' The active flag is cleared first. Then all 96 entries are stored, and the window geometry
    ''' goes under the parent key.
    ''' </summary>
    Private Sub frmSettingDS54_Unload(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        LoconetChecker.frmSettingDS54Active = False
        Dim sk1 As RegistryKey = DS54Key()
        For i As Integer = 1 To 96
            ' A box that is not a switch number is stored empty (= not used): frmBDL converts the values with CInt.
            If IsNumeric(Me.Controls("DS54_" & i).Text) AndAlso Val(Me.Controls("DS54_" & i).Text) > 0 Then
                ' Stored trimmed, so " 12 " is saved as "12"; "0", "-3" and "abc" are saved as "".
                sk1.SetValue("DS54_" & i, Trim(Me.Controls("DS54_" & i).Text))
            Else
                sk1.SetValue("DS54_" & i, "")
            End If
        Next
        sk1.Close()
        ' The DS54 subkey has just been opened or created through DS54Key, so its parent exists
        ' and this open finds it.
        sk1 = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        ' Geometry is saved only in the Normal state, so a maximized window keeps its last normal
        ' bounds.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            sk1.SetValue("frmDS54LocationX", Me.Location.X)
            sk1.SetValue("frmDS54LocationY", Me.Location.Y)
            sk1.SetValue("frmDS54Width", Me.Width)
            sk1.SetValue("frmDS54Height", Me.Height)
        End If
        sk1.SetValue("frmDS54WindowState", Me.WindowState)
    End Sub

    ''' <summary>
    ''' An entry is empty (not used) or a switch number; anything else is marked red and is not stored.
    ''' </summary>
    Private Sub DS54_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DS54_1.TextChanged, DS54_2.TextChanged, DS54_3.TextChanged, DS54_4.TextChanged, DS54_5.TextChanged, DS54_6.TextChanged, DS54_7.TextChanged, DS54_8.TextChanged, _
     DS54_9.TextChanged, DS54_10.TextChanged, DS54_11.TextChanged, DS54_12.TextChanged, DS54_13.TextChanged, DS54_14.TextChanged, DS54_15.TextChanged, DS54_16.TextChanged, _
     DS54_17.TextChanged, DS54_18.TextChanged, DS54_19.TextChanged, DS54_20.TextChanged, DS54_21.TextChanged, DS54_22.TextChanged, DS54_23.TextChanged, DS54_24.TextChanged, _
     DS54_25.TextChanged, DS54_26.TextChanged, DS54_27.TextChanged, DS54_28.TextChanged, DS54_29.TextChanged, DS54_30.TextChanged, DS54_31.TextChanged, DS54_32.TextChanged, _
     DS54_33.TextChanged, DS54_34.TextChanged, DS54_35.TextChanged, DS54_36.TextChanged, DS54_37.TextChanged, DS54_38.TextChanged, DS54_39.TextChanged, DS54_40.TextChanged, _
     DS54_41.TextChanged, DS54_42.TextChanged, DS54_43.TextChanged, DS54_44.TextChanged, DS54_45.TextChanged, DS54_46.TextChanged, DS54_47.TextChanged, DS54_48.TextChanged, _
     DS54_49.TextChanged, DS54_50.TextChanged, DS54_51.TextChanged, DS54_52.TextChanged, DS54_53.TextChanged, DS54_54.TextChanged, DS54_55.TextChanged, DS54_56.TextChanged, _
     DS54_57.TextChanged, DS54_58.TextChanged, DS54_59.TextChanged, DS54_60.TextChanged, DS54_61.TextChanged, DS54_62.TextChanged, DS54_63.TextChanged, DS54_64.TextChanged, _
     DS54_65.TextChanged, DS54_66.TextChanged, DS54_67.TextChanged, DS54_68.TextChanged, DS54_69.TextChanged, DS54_70.TextChanged, DS54_71.TextChanged, DS54_72.TextChanged, _
     DS54_73.TextChanged, DS54_74.TextChanged, DS54_75.TextChanged, DS54_76.TextChanged, DS54_77.TextChanged, DS54_78.TextChanged, DS54_79.TextChanged, DS54_80.TextChanged, _
     DS54_81.TextChanged, DS54_82.TextChanged, DS54_83.TextChanged, DS54_84.TextChanged, DS54_85.TextChanged, DS54_86.TextChanged, DS54_87.TextChanged, DS54_88.TextChanged, _
     DS54_89.TextChanged, DS54_90.TextChanged, DS54_91.TextChanged, DS54_92.TextChanged, DS54_93.TextChanged, DS54_94.TextChanged, DS54_95.TextChanged, DS54_96.TextChanged
        ' This follows the same test Closed uses to decide what is stored. A blank "  " stays
        ' white and is stored empty, while "0" turns red and is also stored empty.
        If Trim(sender.Text) = "" OrElse (IsNumeric(sender.Text) AndAlso Val(sender.Text) > 0) Then
            sender.BackColor = System.Drawing.SystemColors.Window
        Else
            sender.BackColor = System.Drawing.Color.Red
        End If
    End Sub

End Class
