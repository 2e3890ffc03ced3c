' Partial form class that declares its designer-built controls, its construction and disposal, and
' the fields its other members share. The constructor builds the base form first and then runs
' InitializeComponent, which creates the controls declared in the designer region. Dispose
' releases the components container only on an explicit dispose, then always hands off to the base
' form. The variables region holds fixed-size arrays of LoconetChecker board records, a
' translation table, grid cell styles, display flags, counters and column values. The grid
' coordinates, the three timers and Sleep are Shared, so every open instance of this form uses the
' same ones.
Option Strict Off
Option Explicit On 

Imports AxRRAUTOLib
Imports System.Runtime.InteropServices

Partial Public Class frmBDL
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' The base Form must be constructed before InitializeComponent adds controls to it, which is
    ''' why MyBase.New comes first.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True only on an explicit Dispose call, not during finalization, so other
        ' managed objects are touched only in that case.
        If Disposing Then
            ' components is Nothing when nothing was created into it, and this check prevents a
            ' NullReferenceException in that case.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' This call runs whatever the value of Disposing, so the base form always releases its own
        ' resources.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents allows Handles clauses to bind to these controls. Public fields are visible
    ''' outside the assembly, while Friend fields are visible only inside it.
    ''' </summary>
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Public WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxMsg_sec As System.Windows.Forms.TextBox
    Friend WithEvents LabelSaturation As System.Windows.Forms.Label
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents ThrowSwitch As System.Windows.Forms.Button
	Friend WithEvents CloseSwitch As System.Windows.Forms.Button
	Friend WithEvents SwitchNum As System.Windows.Forms.TextBox
	Friend WithEvents PowerOff As System.Windows.Forms.Button
	Friend WithEvents PowerOn As System.Windows.Forms.Button
	Public WithEvents Button_Reset_All As System.Windows.Forms.Button
	Public WithEvents Button_send_Interrogate As System.Windows.Forms.Button
	Public WithEvents Button_Reset_Counter As System.Windows.Forms.Button
	Public WithEvents Button_Refresh_Grid As System.Windows.Forms.Button
	Public WithEvents Label_Green As System.Windows.Forms.Label
	Public WithEvents Label_Red As System.Windows.Forms.Label
	Public WithEvents Label_Blue As System.Windows.Forms.Label
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents RadioButtonStopMsg As System.Windows.Forms.RadioButton
	Friend WithEvents RadioButtonStartMsg As System.Windows.Forms.RadioButton
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Public WithEvents TextBoxBDL_Messages As System.Windows.Forms.TextBox
	Public WithEvents Label_BDL_Messages As System.Windows.Forms.Label
	Public WithEvents LabelUnknown_Status As System.Windows.Forms.Label
	Public WithEvents TextBoxUnknown_Status As System.Windows.Forms.TextBox
	Friend WithEvents ContextMenuListBox As System.Windows.Forms.ContextMenu
	Friend WithEvents MenuItemSaveLog As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItemClear As System.Windows.Forms.MenuItem
	Friend WithEvents SaveFileDialog As System.Windows.Forms.SaveFileDialog
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Public WithEvents TextBoxCollisons As System.Windows.Forms.TextBox
	Public WithEvents TextBoxBad_Frames As System.Windows.Forms.TextBox
#End Region

#Region "Variables"

    ''' <summary>
    ''' An upper bound of 60 gives 61 slots, indexed 0 through 60. bdl_boards_tmp has the same shape
    ''' as bdl_boards.
    ''' </summary>
    Dim bdl_boards_tmp(60) As LoconetChecker.bdl_board
    Dim bdl_boards(60) As LoconetChecker.bdl_board
    Dim ds64_boards(60) As LoconetChecker.ds64_board
    ''' <summary>
    ''' These two arrays have 41 slots each, indexed 0 through 40.
    ''' </summary>
    Dim cml_boards(40) As LoconetChecker.cml_board
    Dim se_boards(40) As LoconetChecker.se_board
    ''' <summary>
    ''' Shared, so one value is held for the class, not one for each form.
    ''' </summary>
    Public Shared grid_y As Integer
    Public Shared grid_x As Integer
    ''' <summary>
    ''' A new Guid is generated for each instance when the form is constructed.
    ''' </summary>
    Private m_sctReqID As System.Guid = System.Guid.NewGuid
    ''' <summary>
    ''' Sleep blocks the calling thread. Called from the UI thread, it freezes the window and
    ''' its timer ticks for the whole wait.
    ''' </summary>
    Private Shared Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
    ''' <summary>
    ''' Windows Forms timers raise Tick on the UI thread, so a Sleep there also delays every tick.
    ''' Because these timers are Shared, all instances share a single set of them.
    ''' </summary>
    Private Shared myTimer_Refresh As New System.Windows.Forms.Timer()
    Private Shared myTimer_sendLoconet As New System.Windows.Forms.Timer()
    Private Shared myTimer_Interrogate As New System.Windows.Forms.Timer()
    ''' <summary>
    ''' An upper bound of 5000 gives 5001 entries, indexed 0 through 5000.
    ''' </summary>
    Dim cml_translation(5000) As cml_trans
    Dim hold_messages As Boolean = False
    Dim act_speed As Integer
    Dim LoconetOverFloot As Boolean
    Dim interrogate_counter As Integer
    Dim bug_counter As Integer
    Dim Description_flag As Boolean = True
    Dim SwitchStateON As Boolean = False
    Dim SlowMode As Boolean = False
    Dim ListMsgCounter As Integer = 0
    Dim CorruptedMsgCounter As Integer = 0
    Dim SlowCounter As Integer = 0

    ''' <summary>
    ''' These styles are only declared, so each one is Nothing until it is assigned.
    ''' </summary>
    Dim cs_white As C1.Win.C1FlexGrid.CellStyle
    Dim cs_white_ds54 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_red As C1.Win.C1FlexGrid.CellStyle
    Dim cs_red_ds54 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_green As C1.Win.C1FlexGrid.CellStyle
    Dim cs_amber As C1.Win.C1FlexGrid.CellStyle
    Dim cs_doubleamber As C1.Win.C1FlexGrid.CellStyle
    Dim cs_lightamber As C1.Win.C1FlexGrid.CellStyle
    Dim cs_reverse As C1.Win.C1FlexGrid.CellStyle
    Dim cs_lightdoubleamber As C1.Win.C1FlexGrid.CellStyle
    Dim cs_green_ds54 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_yellow As C1.Win.C1FlexGrid.CellStyle
    Dim cs_neutral As C1.Win.C1FlexGrid.CellStyle
    Dim cs_lightgreen As C1.Win.C1FlexGrid.CellStyle
    Dim cs_lightgreen_ds54 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_lightred As C1.Win.C1FlexGrid.CellStyle
    Dim cs_lightred_ds54 As C1.Win.C1FlexGrid.CellStyle
    Dim cr As C1.Win.C1FlexGrid.CellRange

    Dim time As DateTime
    Dim int_counter As Integer
    Dim first As Boolean
    Dim Display_BDL As Boolean = True
    Dim Display_DS54 As Boolean = True
    Dim Display_DS64 As Boolean = True
    Dim Display_SIGM10 As Boolean = True
    Dim refresh_allowed As Boolean = False
    Dim bdl_double_address As Boolean = False
    Dim overflow_transponding As Boolean = False
    ''' <summary>
    ''' These are Short fields with their default values set here, for example DispCol3 starts at
    ''' 280.
    ''' </summary>
    Dim DispCol0 As Short = 80
    Dim DispCol1 As Short = 80
    Dim DispCol2 As Short = 100
    Dim DispCol3 As Short = 280
    Dim DispCol4 As Short = 50
    Dim DispCol5 As Short = 30
    Dim DispCol6 As Short = 80
    Dim DispCol7 As Short = 50
    Dim DispCol8 As Short = 90
    Dim BDLSplitPos As Short = 100
    Dim listVisible As Boolean
#End Region

End Class
