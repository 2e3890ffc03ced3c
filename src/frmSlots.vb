Imports RRAutoLib.Loconet
Imports RRAutoLib.[Shared]
Imports C1.Win.C1FlexGrid

Partial Public Class frmSlots
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Assigning a new object to a WithEvents field moves its Handles wiring to that object, so
    ''' replacing a control at run time keeps its event handlers attached.
    ''' </summary>
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label_Red As System.Windows.Forms.Label
    Public WithEvents Label_Blue As System.Windows.Forms.Label
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents SlotGrid As C1.Win.C1FlexGrid.C1FlexGrid
    Public WithEvents ButtonRefreshSlots As System.Windows.Forms.Button
    Friend WithEvents ComboBoxSlotType As System.Windows.Forms.ComboBox
    Public WithEvents Label_BDL_Messages As System.Windows.Forms.Label
    Public WithEvents TextBoxSlot_Messages As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxSort As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonStart As System.Windows.Forms.Button
    Friend WithEvents ButtonStop As System.Windows.Forms.Button
    Friend WithEvents TextBoxNrSlots As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAutoRefresh As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents TextBoxSlotPurge As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxSlot As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents TextBoxConfiguredSlots As System.Windows.Forms.TextBox
    Public WithEvents TextBoxFreeSlots As System.Windows.Forms.TextBox
    Public WithEvents Label_active_slots As System.Windows.Forms.Label
    Friend WithEvents CheckBoxF9F12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxF0F8 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonStopLoks As System.Windows.Forms.Button
    Friend WithEvents CheckBoxZone As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxSpdStp As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonRelease As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuClearSlot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemReleaseSlot As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemReleaseAllSlots As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemRequireSlotStatus As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemResetErrorColour As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemConsist As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItemThrottle As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ButtonSynchALM As System.Windows.Forms.Button
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonAllocate As System.Windows.Forms.Button

#Region "INIT SLOTS_FORM"
    ''' <summary>
    ''' Shared timers are created once per type, so all instances of this form share these three
    ''' timers and their handlers.
    ''' </summary>
    Shared myTimer_Refresh As Timer = New Timer()
    Shared myTimer_SlotMsg As Timer = New Timer()
    Shared myTimerDCS As Timer = New Timer()

    ''' <summary>
    ''' Shared, so with more than one instance open this holds the last position recorded by any of
    ''' them.
    ''' </summary>
    Public Shared grid_y As Integer ' aktuelle Position der Maus Y-Achse
    Public Shared grid_x As Integer ' aktuelle Position der Maus X-Achse

    ''' <summary>
    ''' Both bounds are upper indices, so this holds 131 × 1001 entries (slots 0 to 130, messages 0
    ''' to 1000). It is Shared, so every frmSlots instance reads and writes the same table.
    ''' </summary>
    Public Shared slots_msg(const_MaxSlot, const_MaxSlotMsg) As slot_msg
    ' array for storing update information
    ' Row 0 = slot number
    ' Row 1 = actual update time 0 = no changes
    ' Row 2 = adr
    ' Row 3 = name
    ' Row 4 = speed
    ' Row 5 = not utilised
    ' Row 6 = F0 ... F12
    ' .....
    ' Row 20 = Throttle ID

    Public Const const_MaxSlot As Integer = 130 '130 slots
    ''' <summary>
    ''' This value is also the starting value of start_adr and act_adr, which are Short, so it must
    ''' stay at or below 32767 or those declarations stop compiling.
    ''' </summary>
    Public Const const_MaxSlotMsg As Integer = 1000
    ' store a msg for each slot
    Public Const const_Row As Integer = 22
    Public Const const_display_time As Integer = 6
    Private m_sctReqID As Guid = Guid.NewGuid
    Private Const ConstNumberOPSWDCS As Integer = 72

    ''' <summary>
    ''' Upper bounds again: 131 slots by 23 rows, indices 0 to const_Row.
    ''' </summary>
    Private slot_update(const_MaxSlot, const_Row) As Integer
    Private slot_col(const_MaxSlot) As Integer
    ''' <summary>
    ''' Declared with upper bound 72, giving 73 elements, so indices 1 to 72 are all valid.
    ''' </summary>
    Private DCS_OPSW(ConstNumberOPSWDCS) As opsw
    Private number_of_slots As Integer ' gesamtanzahl # of slots
    Private act_slot_number As Integer
    ' speicher for actual slot number internally
    Private slot_speed As Integer
    Private slot_adr As Integer
    Private slot_status As SlotActivity
    Private slot_direction As LocoDirection
    Private slot_consist As ConsistType
    Private slot_throttle_id As String
    Private slot_f0 As OnOffState
    Private slot_f1 As OnOffState
    Private slot_f2 As OnOffState
    Private slot_f3 As OnOffState
    Private slot_f4 As OnOffState
    Private slot_f5 As OnOffState
    Private slot_f6 As OnOffState
    Private slot_f7 As OnOffState
    Private slot_f8 As OnOffState
    Private slot_f9 As OnOffState
    Private slot_f10 As OnOffState
    Private slot_f11 As OnOffState
    Private slot_f12 As OnOffState
    Private slot_SpeedSteps As SpeedSteps

    Private dest_slot_number As Integer ' wohin slot # geht
    Private source_slot_number As Integer ' woher slot # kommt
    Private master_slot_number As Integer ' ist der führende slot beim consisting
    Private slave_slot_number As Integer ' ist der unterstellte SLAVE slot beim consisting


    Private slot_refresh As Boolean = False ' initialize to 0 will be used as flag
    ' for displaying updated data 

    Private slot_refresh_first_time As Boolean = True
    ' for redraw all 
    ' wait for the first time to display all informations
    Private interactive_update As Boolean = True ' initial value
    Private msg_counter As Integer = 0 ' to get the message and display statistics in Textbox 
    Private update_all_data As Boolean = False ' used to flag update all infromation and not just

    Private error_flag As Boolean
    Private slot_error As Boolean = False
    ' it is used to mark that there is an error on this line 
    ' and the backgound has to be flag till the error is reset 
    '  by double clicking on the slot in column 1 
    '(==slot_status<>released_on_error) error flag is set to flase

    ' placeholder for slot filter   
    Private display_System As Boolean = False ' flags used to display only the selected information
    Private display_Free As Boolean = False
    ' this prevents auto resfreshing with  
    Private display_Idle As Boolean = True
    Private display_Common As Boolean = True
    ' false or to turning it on and of as they are the same flag
    Private display_InUse As Boolean = True

    Private slotSort As String
    Private slotDisplay As String
    Private slotF0F8 As String
    Private slotF9F12 As String

    ''' <summary>
    ''' These styles start as Nothing and must be assigned before any cell is given one of them.
    ''' </summary>
    Dim cs_white_bool As CellStyle
    Dim cs_changed_bool As CellStyle
    Dim cs_white As CellStyle
    Dim cs_grey As CellStyle
    Dim cs_changed As CellStyle
    Dim cs_double As CellStyle
    Dim cs_speed As CellStyle
    Dim cs_no_update As CellStyle
    Dim cs_no_update2 As CellStyle
    Dim cs_no_update3 As CellStyle
    Dim cs_released As CellStyle
    Dim cs_mid As CellStyle
    Dim cs_sub As CellStyle
    Dim cs_top As CellStyle
    Dim cr As C1.Win.C1FlexGrid.CellRange
    Dim time As DateTime

    Private first_run_slot As Boolean = True
    Private first_run_sort As Boolean = True
    Private reading_system_slots As Boolean
    Private slot_limit As Integer
    Private slot_used As Integer
    Private max_slot_used As Integer
    Private slot_stress_test As Boolean = False
    Private update_check As Short = 0
    Private update_check_speed As Short = 0
    Private refresh_all_slots As Boolean

    ' flag for aquire slot
    Private aquire_slot_MOVE_SLOT As Boolean = False
    Private aquire_adr_MOVE_SLOT As Boolean = False
    Private aquire_adr_SL_RD_DATA As Boolean = False
    Private aquire_slot_SL_RD_DATA As Boolean = False
    Private aquire_slot_SPD As Boolean = False
    Private aquire_slot_WR_SL_DATA As Boolean = False
    Private aquire_adr_WR_SL_DATA As Boolean = False
    Private release_slot_WR_SL_DATA As Boolean = False
    Private release_slot_SPD As Boolean = False
    Private release_slot_STAT1 As Boolean = False

    ''' <summary>
    ''' Both start at const_MaxSlotMsg (1000); raising that constant changes these starting values
    ''' too.
    ''' </summary>
    Private start_adr As Short = const_MaxSlotMsg
    Private act_adr As Short = const_MaxSlotMsg
    Private adr_slot(const_MaxSlot) As Short
    Private purge_time As Integer
    Private purging_enabled As Boolean
    Private sort_consist As Boolean = False
    Private w As Integer

    Private NrOfThrottle As Integer
    ''' <summary>
    ''' Upper bound 20 gives 21 throttle entries, indices 0 to 20.
    ''' </summary>
    Private almThrottle(20) As throttle
    Private SlotAutorefresh As Boolean
    Private slotZone As Boolean
    Private slotBoxSpdStp As Boolean
    ''' <summary>
    ''' These column indices must match the grid's column layout; ZoneCol = 25 needs at least 26
    ''' columns, or indexing that column fails.
    ''' </summary>
    Private Const AdrCol As Integer = 2
    Private Const ZoneCol As Integer = 25
    Private Const StatusCol As Integer = 1
    Private Const LokNameCol As Integer = 3
    Private Const SlotCol As Integer = 0
    Private Const ThrottleCol As Integer = 20
    Private Const SpeedCol As Integer = 4
    Private akt_lok As Integer
    Private slot_retry_counter As Integer
    Private slot_start_time As DateTime
    Private slot_time As DateTime
    Private stress_start As Boolean = False


#End Region
#Region "Sleep Function for delay and Development"
    ' auskommentieren falls die funkktion in dieser Version nicht gebraucht wird
    ' nur dann kompiliert er die declaration des slpep funcktion
    Private Shared Sub Sleep(ByVal dwMilliseconds As Integer)
        System.Threading.Thread.Sleep(dwMilliseconds)
    End Sub
#End Region

    ''' <summary>
    ''' InitializeComponent creates the controls; until it runs every WithEvents field is Nothing
    ''' and no Handles clause is wired.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is Nothing when the designer added no container-owned components. Managed
        ' parts are released only when disposing is True, not from the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call must run in every case so the form's own window and controls are released.
        MyBase.Dispose(disposing)
    End Sub
End Class
