Option Strict Off
Option Explicit On
Imports Microsoft.Win32

''' <summary>
''' File > Options. Every value is stored as text under Software\Loconet-Checker, because the
''' readers compare the stored value with "" or "True" before converting it. A missing value is
''' shown with the default its reader uses.
''' </summary>
Public Class frmOptions
    Inherits System.Windows.Forms.Form

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim rk As RegistryKey = OpenKey()
        Dim baud As String

        ' With a command-line argument LoconetChecker_Load reads the port and rate named with "_"
        ' plus that argument, so those are the ones shown and saved here.
        If Specific_Com <> "" Then GroupBoxLoconet.Text = "Loconet interface (start argument " + Specific_Com + ")"
        ' PortSuffix returns "" or "_" plus the start argument, so with the argument "B" this
        ' reads "LocoNetComPort_B" and the unsuffixed entry is left alone.
        SelectItem(ComboBoxComPort, ReadText(rk, "LocoNetComPort" + PortSuffix(), "NotConnected"))
        ' The migration stores the bare rate ("57600"), Options the name the start-up Select knows.
        baud = ReadText(rk, "LocoNetBaudRate" + PortSuffix(), "57600")
        ' Maps a bare stored rate to the list item equal to it or ending in "_" plus it. For
        ' example, "57600" picks an item "Rate_57600". If several items match, the last one wins.
        ' If none matches, baud keeps the stored text and SelectItem adds it to the list.
        For Each item As String In ComboBoxBaudRate.Items
            If item = baud Or item.EndsWith("_" + baud) Then baud = item
        Next
        SelectItem(ComboBoxBaudRate, baud)

        ' Every control filled here is written back under the same name in ButtonOK_Click, so a
        ' new setting needs both a read here and a SetValue there.
        CheckBoxLogLoconet.Checked = ReadBool(rk, "LogLoconet", False)
        TextBoxLogFilename.Text = ReadText(rk, "LogLoconet_Filename", "")
        CheckBoxLogAddDate.Checked = ReadBool(rk, "LogLoconet_AddDate", False)
        ' These two are only taken as set when the text is exactly "True".
        CheckBoxLogExtended.Checked = (CStr(rk.GetValue("LogLoconet_Extended")) = "True")
        CheckBoxHiddenFeatures.Checked = (CStr(rk.GetValue("hidden_features")) = "True")
        CheckBoxSlotLocoId.Checked = ReadBool(rk, "SlotLocoId", True)

        CheckBoxAutoLoconetViewer.Checked = ReadBool(rk, "AutoLoconetViewer", False)
        CheckBoxAutoBDL.Checked = ReadBool(rk, "AutoBDL", False)
        CheckBoxAutoSlot.Checked = ReadBool(rk, "AutoSlot", False)
        CheckBoxAutoTurnoutChecker.Checked = ReadBool(rk, "AutoTurnoutChecker", False)
        CheckBoxAutoHWSettings.Checked = ReadBool(rk, "AutoHWSettings", False)
        CheckBoxDCCViewerStartup.Checked = ReadBool(rk, "DCCViewerStartup", False)
        CheckBoxDCCStatisticStartup.Checked = ReadBool(rk, "DCCStatisticStartup", False)
        ' The module configuration window is the reader that acts on these, with these defaults.
        CheckBoxAutoHWDetection.Checked = ReadBool(rk, "AutoHWDetection", True)
        ' SetNumber clamps the stored number into the box's range. A stored "0" in a box whose
        ' Minimum is 1 shows 1, and OK then saves "1".
        SetNumber(NumericUpDownDetectionTime, ReadText(rk, "DetectionTime", "5"))
        CheckBoxDS64RoutesRead.Checked = ReadBool(rk, "DS64RoutesRead", True)

        SelectItem(ComboBoxDCCComPort, ReadText(rk, "DCCComPort", "NotConnected"))
        SelectItem(ComboBoxDCCBaudRate, ReadText(rk, "DCCBaudRate", "115200"))
        SetNumber(NumericUpDownDCCRefreshStatistic, ReadText(rk, "DCCRefreshStatistic", "10"))
        SetNumber(NumericUpDownDCCRefreshVoltage, ReadText(rk, "DCCRefreshVoltage", "10"))
        CheckBoxDCCRefreshVoltageActive.Checked = ReadBool(rk, "DCCRefreshVoltageActive", True)
        CheckBoxDCCIdleMsg.Checked = ReadBool(rk, "DCCIdleMsg", False)
        ' StatBox finds CheckBoxDCCStat1 to CheckBoxDCCStat8 by name, and they pair with the
        ' values DCCStat1 to DCCStat8.
        For i As Integer = 1 To 8
            StatBox(i).Checked = ReadBool(rk, "DCCStat" & i, False)
        Next

        CheckBoxAutoUpdateScreen.Checked = ReadBool(rk, "AutoUpdateScreen", True)
        CheckBoxUpdateMessage.Checked = ReadBool(rk, "UpdateMessage", True)
        CheckBoxAutoUpdateLocoBufferCounter.Checked = ReadBool(rk, "AutoUpdateLocoBufferCounter", False)
        SetNumber(NumericUpDownAutoUpdateScreenInterval, ReadText(rk, "AutoUpdateScreenInterval", "3"))
        ' Only the normal flag is stored; priority is its opposite.
        If ReadBool(rk, "Transmitt_Normal", True) Then
            RadioButtonTransmittNormal.Checked = True
        Else
            RadioButtonTransmittPriority.Checked = True
        End If
        ' With none of the three set the generator sends speed messages.
        RadioButtonSwitchMsg.Checked = ReadBool(rk, "SwitchMsg", False)
        RadioButtonSpeedMsg.Checked = ReadBool(rk, "SpeedMsg", False)
        RadioButtonIntMsg.Checked = ReadBool(rk, "IntMsg", False)
        SetNumber(NumericUpDownSwitchNr, ReadText(rk, "SwitchNr", "1"))
        SetNumber(NumericUpDownSlotNr, ReadText(rk, "SlotNr", "44"))
        SetNumber(NumericUpDownIntNr, ReadText(rk, "IntNr", "1"))
    End Sub

    ''' <summary>
    ''' Writes each setting as text: CStr of a Boolean gives "True" or "False", and CStr of a
    ''' whole-number Decimal gives "5". Nothing is written until OK, so Cancel leaves the registry
    ''' settings unchanged.
    ''' </summary>
    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Dim rk As RegistryKey = OpenKey()

        ' Uses the same suffixed names that the load read. A start argument therefore changes only
        ' that argument's port and rate.
        rk.SetValue("LocoNetComPort" + PortSuffix(), ComboBoxComPort.Text)
        ' Stores the combo box text, which is the list item name and not the bare rate. A migrated
        ' "57600" that the load mapped to an item is saved as that item's name.
        rk.SetValue("LocoNetBaudRate" + PortSuffix(), ComboBoxBaudRate.Text)

        rk.SetValue("LogLoconet", CStr(CheckBoxLogLoconet.Checked))
        rk.SetValue("LogLoconet_Filename", TextBoxLogFilename.Text)
        rk.SetValue("LogLoconet_AddDate", CStr(CheckBoxLogAddDate.Checked))
        rk.SetValue("LogLoconet_Extended", CStr(CheckBoxLogExtended.Checked))
        rk.SetValue("hidden_features", CStr(CheckBoxHiddenFeatures.Checked))
        rk.SetValue("SlotLocoId", CStr(CheckBoxSlotLocoId.Checked))

        rk.SetValue("AutoLoconetViewer", CStr(CheckBoxAutoLoconetViewer.Checked))
        rk.SetValue("AutoBDL", CStr(CheckBoxAutoBDL.Checked))
        rk.SetValue("AutoSlot", CStr(CheckBoxAutoSlot.Checked))
        rk.SetValue("AutoTurnoutChecker", CStr(CheckBoxAutoTurnoutChecker.Checked))
        rk.SetValue("AutoHWSettings", CStr(CheckBoxAutoHWSettings.Checked))
        rk.SetValue("DCCViewerStartup", CStr(CheckBoxDCCViewerStartup.Checked))
        rk.SetValue("DCCStatisticStartup", CStr(CheckBoxDCCStatisticStartup.Checked))
        rk.SetValue("AutoHWDetection", CStr(CheckBoxAutoHWDetection.Checked))
        rk.SetValue("DetectionTime", CStr(NumericUpDownDetectionTime.Value))
        rk.SetValue("DS64RoutesRead", CStr(CheckBoxDS64RoutesRead.Checked))

        rk.SetValue("DCCComPort", ComboBoxDCCComPort.Text)
        rk.SetValue("DCCBaudRate", ComboBoxDCCBaudRate.Text)
        rk.SetValue("DCCRefreshStatistic", CStr(NumericUpDownDCCRefreshStatistic.Value))
        rk.SetValue("DCCRefreshVoltage", CStr(NumericUpDownDCCRefreshVoltage.Value))
        rk.SetValue("DCCRefreshVoltageActive", CStr(CheckBoxDCCRefreshVoltageActive.Checked))
        rk.SetValue("DCCIdleMsg", CStr(CheckBoxDCCIdleMsg.Checked))
        For i As Integer = 1 To 8
            rk.SetValue("DCCStat" & i, CStr(StatBox(i).Checked))
        Next

        rk.SetValue("AutoUpdateScreen", CStr(CheckBoxAutoUpdateScreen.Checked))
        rk.SetValue("UpdateMessage", CStr(CheckBoxUpdateMessage.Checked))
        rk.SetValue("AutoUpdateLocoBufferCounter", CStr(CheckBoxAutoUpdateLocoBufferCounter.Checked))
        rk.SetValue("AutoUpdateScreenInterval", CStr(NumericUpDownAutoUpdateScreenInterval.Value))
        ' Priority is not written; the load takes it as set whenever this flag is "False".
        rk.SetValue("Transmitt_Normal", CStr(RadioButtonTransmittNormal.Checked))
        rk.SetValue("SwitchMsg", CStr(RadioButtonSwitchMsg.Checked))
        rk.SetValue("SpeedMsg", CStr(RadioButtonSpeedMsg.Checked))
        rk.SetValue("IntMsg", CStr(RadioButtonIntMsg.Checked))
        rk.SetValue("SwitchNr", CStr(NumericUpDownSwitchNr.Value))
        rk.SetValue("SlotNr", CStr(NumericUpDownSlotNr.Value))
        rk.SetValue("IntNr", CStr(NumericUpDownIntNr.Value))

        ' Close raises Closed, which saves the window position. Cancel and the close box reach the
        ' same handler.
        Me.Close()
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every way the form closes. It clears frmOptionsActive and stores the geometry as
    ''' numbers, not text like the settings.
    ''' </summary>
    Private Sub frmOptions_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Dim rk As RegistryKey = OpenKey()
        LoconetChecker.frmOptionsActive = False
        'save the current config of windows form
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            rk.SetValue("frmOptionLocationX", Me.Location.X)
            rk.SetValue("frmOptionLocationY", Me.Location.Y)
            rk.SetValue("frmOptionWidth", Me.Width)
            rk.SetValue("frmOptionHeight", Me.Height)
        End If
        rk.SetValue("frmOptionWindowState", Me.WindowState)
    End Sub

    ''' <summary>
    ''' Opens the key writable and creates it under HKEY_CURRENT_USER\Software on first use. The
    ''' Load, OK and Closed handlers each call it.
    ''' </summary>
    Private Function OpenKey() As RegistryKey
        Dim rk As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        'if there is no key then create one
        If rk Is Nothing Then
            Dim parentKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software", True)
            rk = parentKey.CreateSubKey("Loconet-Checker")
            parentKey.Close()
        End If
        Return rk
    End Function

    Private Function PortSuffix() As String
        If Specific_Com <> "" Then Return "_" + Specific_Com
        Return ""
    End Function

    ''' <summary>
    ''' CStr(Nothing) is "" in Visual Basic, so a missing value and an empty one both give def. An
    ''' empty text can therefore never be read back as anything but the default.
    ''' </summary>
    Private Function ReadText(ByVal rk As RegistryKey, ByVal name As String, ByVal def As String) As String
        If CStr(rk.GetValue(name)) = "" Then Return def
        Return CStr(rk.GetValue(name))
    End Function

    ''' <summary>
    ''' CBool converts the "True" or "False" text written by OK, and a numeric text as well. Text
    ''' that is neither raises an exception here.
    ''' </summary>
    Private Function ReadBool(ByVal rk As RegistryKey, ByVal name As String, ByVal def As Boolean) As Boolean
        If CStr(rk.GetValue(name)) = "" Then Return def
        Return CBool(rk.GetValue(name))
    End Function

    ''' <summary>
    ''' A stored value that is not in the list is added, so OK writes it back unchanged.
    ''' </summary>
    Private Sub SelectItem(ByVal box As System.Windows.Forms.ComboBox, ByVal value As String)
        ' Contains compares the exact text. For example, a stored "COM9" that is not listed is
        ' appended and selected, so OK saves it back unchanged.
        If Not box.Items.Contains(value) Then box.Items.Add(value)
        box.SelectedItem = value
    End Sub

    Private Sub SetNumber(ByVal box As System.Windows.Forms.NumericUpDown, ByVal value As String)
        ' ReadText never returns "", so CDec always gets text. Text that is not a number raises an
        ' exception, while a number outside Minimum..Maximum is pulled to the nearer limit.
        box.Value = Math.Min(box.Maximum, Math.Max(box.Minimum, CDec(value)))
    End Sub

    ''' <summary>
    ''' The lookup is by Name among the direct children of GroupBoxDCCStat only. Moving a box out of
    ''' that group, or renaming it, makes this return Nothing.
    ''' </summary>
    Private Function StatBox(ByVal i As Integer) As System.Windows.Forms.CheckBox
        Return CType(GroupBoxDCCStat.Controls("CheckBoxDCCStat" & i), System.Windows.Forms.CheckBox)
    End Function
End Class
