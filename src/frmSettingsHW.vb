' Holds the state of a Windows Forms hardware-settings dialog, plus its constructor and disposal.
' For each board kind (bdl, ds64, cml, LocoIO, pm, se) it keeps three parallel LoconetChecker
' arrays (working, tmp and tmp_sort) with matching counts. Option-switch tables pair each board's
' opsw values with a _default copy, and ds64, pm, se and dcs also get logic tables. Reading
' progress lives in gelesen, all_OPSW_loaded, pending, retry and last_OPSW fields, driven by seven
' shared WinForms timers. Outside the constructor and Dispose, every field simply starts at its
' declared value.
Imports RRAutoLib
Imports System.Math
Imports System.Threading
Imports CtlLocoIO
Imports CtlNextion

Partial Public Class frmSettingsHW

    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    ''' <summary>
    ''' Builds the form by running the base Form constructor and then the designer's
    ''' InitializeComponent.
    ''' </summary>
    Public Sub New()
        ' The base Form has to be constructed before InitializeComponent runs, so this call stays
        ' first.
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    'Das Formular überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. When the call comes from a
        ' finalizer (disposing False), they are skipped, because they may already have been
        ' collected.
        If disposing Then
            ' components can be Nothing when the designer created no container, so the guard
            ' avoids a NullReferenceException.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the Form always releases its own window handle and
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, handlers declared with Handles clauses attach to whatever object this field
    ''' holds, and they move to the new object if the field is reassigned.
    ''' </summary>
    Friend WithEvents TabBDL16x As System.Windows.Forms.TabPage
    Friend WithEvents TabControlSettingsHW As System.Windows.Forms.TabControl
    Friend WithEvents ButtonBDLCompareWithDefault As System.Windows.Forms.Button
#End Region

    ''' <summary>
    ''' These counts fix the upper bounds of the opsw tables below. VB array bounds are inclusive,
    ''' so a bound of 45 gives 46 slots, indices 0 to 45.
    ''' </summary>
    Const ConstNumberOPSWBDL As Integer = 45
    Const ConstNumberOPSWDS64 As Integer = 21
    Const ConstNumberOPSWPM As Integer = 30
    Const ConstNumberOPSWSE As Integer = 30
    Const ConstNumberPMLogic As Integer = 14
    Const ConstNumberDS64Logic As Integer = 34
    Const ConstNumberSELogic As Integer = 16
    Const ConstNumberDCSLogic As Integer = 32
    Const ConstNumberRoutesDS64 As Integer = 8
    Const ConstNumberDS64Index As Integer = 47
    ''' <summary>
    ''' Declared here with the value 1, next to the other limits.
    ''' </summary>
    Const ConstFix As Integer = 1

    ''' <summary>
    ''' Each array declared with (60) has 61 elements, indices 0 to 60, and each (40) array has 41.
    ''' The tmp, tmp_sort and working arrays of one board kind share a size, so their indices can
    ''' line up one to one.
    ''' </summary>
    Dim bdl_boards_tmp(60) As LoconetChecker.bdl_board
    Dim bdl_boards_tmp_sort(60) As LoconetChecker.bdl_board
    Dim bdl_boards(60) As LoconetChecker.bdl_board
    Dim ds64_boards_tmp(60) As LoconetChecker.ds64_board
    Dim ds64_boards_tmp_sort(60) As LoconetChecker.ds64_board
    Dim ds64_boards(60) As LoconetChecker.ds64_board
    Dim cml_boards_tmp(40) As LoconetChecker.cml_board
    Dim cml_boards_tmp_sort(40) As LoconetChecker.cml_board
    Dim cml_boards(40) As LoconetChecker.cml_board
    Dim LocoIO_boards_tmp(60) As LoconetChecker.LocoIO_board
    Dim LocoIO_boards_tmp_sort(60) As LoconetChecker.LocoIO_board
    Dim LocoIO_boards(60) As LoconetChecker.LocoIO_board
    Dim pm_boards_tmp(40) As LoconetChecker.pm_board
    Dim pm_boards_tmp_sort(40) As LoconetChecker.pm_board
    Dim pm_boards(40) As LoconetChecker.pm_board
    Dim se_boards_tmp(40) As LoconetChecker.se_board
    Dim se_boards_tmp_sort(40) As LoconetChecker.se_board
    Dim se_boards(40) As LoconetChecker.se_board

    ''' <summary>
    ''' In a Dim list with a single As clause, every listed name takes that type, so both counts are
    ''' Short. Number_of_DS54 is declared separately as Integer.
    ''' </summary>
    Dim Number_of_BDL, Number_of_BDLtmp As Short
    Dim Number_of_DS64, Number_of_DS64tmp As Short
    Dim Number_of_LocoIO, Number_of_LocoIOtmp As Short
    Dim Number_of_CML, Number_of_CMLtmp As Short
    Dim Number_of_PM, Number_of_PMtmp As Short
    Dim Number_of_SE, Number_of_SEtmp As Short
    Dim Number_of_DS54 As Integer

    ''' <summary>
    ''' Only declared here; this field is Nothing until some code opens a registry key into it.
    ''' </summary>
    Dim key As Microsoft.Win32.RegistryKey

    ''' <summary>
    ''' DedectionTime is kept as a String rather than a number or TimeSpan.
    ''' </summary>
    Dim DedectionTime As String
    Dim AutoDedection As Boolean

    Dim DS64RoutesRead As Boolean

    ''' <summary>
    ''' Each of these is a separate Short field, zero until assigned.
    ''' </summary>
    Dim LocoPSPurge As Short
    Dim LocoPSNew As Short
    Dim LocoPSCommand As Short
    Dim LocoPSMaster As Short
    Dim LocoPSPower As Short

    ''' <summary>
    ''' All names on each of these Dim lines are Short, because the trailing As clause applies to
    ''' the whole list.
    ''' </summary>
    Dim DCS50jump, DCS50power, DCS50Advanced, DCS50Analog As Short
    Dim DCS50Clear, DCS50Bushby, DCS50Command, DCS50Reverse As Short
    Dim DCS50Extended, DCS50Interrogate, DCS50Latching, DCS50New As Short
    Dim DCS50Purge, DCS50Replay, DCS50Reset, DCS50Track, DCS50Throttle As Short

    Dim DCS100power, DCS100Advanced, DCS100Analog, DCS100Alias, DCS100Beep, DCS100Diagnostic As Short
    Dim DCS100Clear, DCS100ClearLoco, DCS100Master, DCS100Trinary As Short
    Dim DCS100Routes, DCS100Motorola, DCS100Reverse, DCS100ClearRoutes As Short
    Dim DCS100Meter, DCS100TrinaryExt, DCS100TrinarySw, DCS100Brack As Short
    Dim DCS100Bushby, DCS100Command, DCS100Extended, DCS100Interrogate As Short
    Dim DCS100Latching, DCS100New, DCS100Purge, DCS100Replay As Short
    Dim DCS100Reset, DCS100Track, DCS100Throttle, DCS100Slot As Short

    ' cml
    Private cmlAction As cmlAction_type

    ''' <summary>
    ''' Shared fields belong to the class, not to one form. Every open instance and any other code
    ''' reading frmSettingsHW.RouteNr see the same values.
    ''' </summary>
    Public Shared RouteNr As Integer
    Public Shared RouteModule As Integer
    Public Shared RouteData As String
    Public Shared RouteDataNew As String
    Public Shared RouteEdit As Boolean

    ''' <summary>
    ''' Each array here gets its own inclusive bound. Adr_PM, Adr_Se and Adr_DS hold 513 entries
    ''' each, PM_Adr and Se_Adr 41, and DS_Adr 141, which is more than the 61 ds64 board slots.
    ''' </summary>
    Dim Adr_PM(512), Adr_Se(512), PM_Adr(40), Se_Adr(40), Adr_DS(512), DS_Adr(140) As Integer

    ''' <summary>
    ''' These are two-dimensional tables of board index by option-switch index. BDL_OPSW is 61 × 46
    ''' = 2806 opsw entries, and BDL_OPSW_default has the same shape so any entry can be compared
    ''' with its default.
    ''' </summary>
    Dim BDL_OPSW(60, ConstNumberOPSWBDL) As opsw
    Dim BDL_OPSW_default(60, ConstNumberOPSWBDL) As opsw
    Dim DS64_OPSW(60, ConstNumberOPSWDS64) As opsw
    Dim DS64_OPSW_default(60, ConstNumberOPSWDS64) As opsw
    ''' <summary>
    ''' The ds64, pm and se logic tables are one-dimensional, shared across boards. Their _default
    ''' counterparts are two-dimensional String tables, with one row per board.
    ''' </summary>
    Dim DS64_OPSW_logic(ConstNumberDS64Logic) As opsw_logic
    Dim DS64_OPSW_logic_default(60, ConstNumberDS64Logic) As String
    Dim PM_OPSW(40, ConstNumberOPSWPM) As opsw
    Dim PM_OPSW_default(40, ConstNumberOPSWPM) As opsw
    Dim PM_OPSW_logic(ConstNumberPMLogic) As opsw_logic
    Dim PM_OPSW_logic_default(40, ConstNumberPMLogic) As String
    Dim SE_OPSW(40, ConstNumberOPSWSE) As opsw
    Dim SE_OPSW_default(40, ConstNumberOPSWSE) As opsw
    Dim SE_OPSW_logic(ConstNumberSELogic) As opsw_logic
    Dim SE_OPSW_logic_default(40, ConstNumberSELogic) As String
    ''' <summary>
    ''' The dcs tables have no board dimension, so they describe a single device.
    ''' </summary>
    Dim DCS_OPSW(ConstNumberOPSWDCS) As opsw
    Dim DCS_OPSW_default(ConstNumberOPSWDCS) As opsw
    Dim DCS_OPSW_logic(ConstNumberOPSWDCS) As opsw_logic
    Dim DCS_OPSW_logic_default(ConstNumberOPSWDCS) As String

    ''' <summary>
    ''' There is one pending record per board kind that has option switches; cml and LocoIO have
    ''' none.
    ''' </summary>
    Dim Pending_OPSW_BDL As pending_opws_bdl
    Dim Pending_OPSW_DS64 As pending_opws_ds64
    Dim Pending_OPSW_PM As pending_opws_pm
    Dim Pending_OPSW_SE As pending_opws_se

    ''' <summary>
    ''' These "gelesen" flags start False for every board kind, so no option-switch table counts as
    ''' read when the form opens.
    ''' </summary>
    Dim BDL_OPSW_gelesen As Boolean = False
    Dim DS64_OPSW_gelesen As Boolean = False
    Dim PM_OPSW_gelesen As Boolean = False
    Dim SE_OPSW_gelesen As Boolean = False

    ' Doppelte Adressen vorhanden
    Dim pm_double_address As Boolean
    ''' <summary>
    ''' These duplicate-address flags have no initializer, so they start False like any Boolean
    ''' field.
    ''' </summary>
    Dim bdl_double_address As Boolean
    Dim se_double_address As Boolean
    Dim ds64_double_address As Boolean

    ' Alle Module lesen
    Dim read_all_module As Boolean = False

    ''' <summary>
    ''' The all_OPSW_loaded flags form a separate set from the gelesen flags above.
    ''' </summary>
    Dim PM_all_OPSW_loaded As Boolean = False
    Dim SE_all_OPSW_loaded As Boolean = False
    Dim BDL_all_OPSW_loaded As Boolean = False
    Dim DS64_all_OPSW_loaded As Boolean = False

    ''' <summary>
    ''' The read-only flags all start False, one per board kind plus dcs.
    ''' </summary>
    Dim opsw_BDL_read_only As Boolean = False
    Dim opsw_DS64_read_only As Boolean = False
    Dim opsw_PM_read_only As Boolean = False
    Dim opsw_SE_read_only As Boolean = False
    Dim opsw_DCS_read_only As Boolean = False

    ' verhindern das sich Funktionen rekursive aufrufen!
    Dim opsw_dcs_read_nach_write As Boolean = False

    ''' <summary>
    ''' NumberDCSLogic is a runtime count, separate from the constant ConstNumberDCSLogic.
    ''' </summary>
    Dim NumberDCSLogic As Integer

    Dim cmd_type As String

    ''' <summary>
    ''' cml_counter is a Short, so it cannot go beyond 32767.
    ''' </summary>
    Dim cml_counter As Short

    ''' <summary>
    ''' DS64Index and DS64Sequence start at -1, which lies outside every valid array index. This
    ''' lets code tell "not yet set" apart from index 0.
    ''' </summary>
    Dim DS64Mode As Boolean = False
    Dim DS64ModeDone As Boolean = False
    Dim DS64Initialized As Boolean = False
    Dim DS64Index As Integer = -1
    Dim DS64Sequence As Integer = -1
    Dim DS64Setting As Boolean
    Dim DS64OPSW As Integer
    ''' <summary>
    ''' DS64Res has 65 entries, indices 0 to 64.
    ''' </summary>
    Dim DS64Res(64) As Integer
    Dim DS64SaveOPSWNumber As Integer
    Dim DS64SaveBoardNumber As Integer
    Dim DS64Route As Integer
    Dim DS64RouteSwitch As Integer
    Dim DS64Limit As Integer
    Dim DS64FirstTime As Boolean

    ''' <summary>
    ''' C1FlexGrid cell styles are declared here without being created, so each stays Nothing until
    ''' assigned. Most come in triples (base, changed, default) for one cell kind.
    ''' </summary>
    Dim cs_white As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMbool As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMboolDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMboolchanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMheader As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMcombo As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMcombo2 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMcombochanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMcombochanged2 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMcombodefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMcombodefault2 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_PMwhite As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64bool As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64boolDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64boolchanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64Number As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64NumberDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64NumberChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64Route As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64RouteDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64RouteChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64header As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboTime As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboComp As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboPriority As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboStartup As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64combotype As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboMsg As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboLast As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboTimeChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboCompChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboStartupChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboTypeChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboLastChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboPriorityChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboMsgChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboTimeDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboMessageDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboTypeDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboStartupDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboPriorityDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboCompDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboMsgDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64comboLastDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DS64white As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEbool As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEboolchanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEbooldefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEheader As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboAspect As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboAspectchanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboAspectdefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboMode As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboModechanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboModeDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboAspHead As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboAspHeadchanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboAspHeadDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboHead As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboHeadchanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEcomboHeadDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_SEwhite As C1.Win.C1FlexGrid.CellStyle
    ''' <summary>
    ''' These CellRange fields are declared alongside the styles for use on grid areas; none is set
    ''' here.
    ''' </summary>
    Dim cr_white As C1.Win.C1FlexGrid.CellRange
    Dim cs_default As C1.Win.C1FlexGrid.CellStyle
    Dim cr_default As C1.Win.C1FlexGrid.CellRange
    Dim cs_changed As C1.Win.C1FlexGrid.CellStyle
    Dim cr_changed As C1.Win.C1FlexGrid.CellRange
    Dim rg As C1.Win.C1FlexGrid.CellRange
    Dim rg_type1 As C1.Win.C1FlexGrid.CellRange
    Dim rg_type2 As C1.Win.C1FlexGrid.CellRange
    Dim rg_type3 As C1.Win.C1FlexGrid.CellRange
    Dim rg_type4 As C1.Win.C1FlexGrid.CellRange
    Dim cs_nr As C1.Win.C1FlexGrid.CellStyle
    Dim cs_type1 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_type2 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_type3 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_type4 As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSheader As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSslots As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSslotsChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSslotsDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSBooster As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSBoosterChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSBoosterDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSPurge As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSPurgeChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSPurgeDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSJump As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSJumpChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSJumpDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSShort As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSShortChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSShortDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSsteps As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSstepsChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSstepsDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSbool As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSboolChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSboolDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSPower As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSPowerChanged As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSPowerDefault As C1.Win.C1FlexGrid.CellStyle
    Dim cs_DCSwhite As C1.Win.C1FlexGrid.CellStyle

    ''' <summary>
    ''' The last_OPSW and retry_counter fields each have one slot per board kind with option
    ''' switches. Only retry_counter_CML gets an explicit initializer, though the others still start
    ''' at 0 as Integer fields.
    ''' </summary>
    Dim last_OPSW_BDL As Integer
    Dim last_OPSW_DS64 As Integer
    Dim last_OPSW_PM As Integer
    Dim last_OPSW_SE As Integer

    Dim retry_counter_BDL As Integer
    Dim retry_counter_DS64 As Integer
    Dim retry_counter_PM As Integer
    Dim retry_counter_SE As Integer
    Dim retry_counter_CML As Integer = 0

    ''' <summary>
    ''' The ops_all and ops_refresh flags start False, while every ops_logic flag starts True.
    ''' autodedect_once also starts True.
    ''' </summary>
    Dim dcs_ops_all As Boolean = False
    Dim bdl_ops_all As Boolean = False
    Dim ds64_ops_all As Boolean = False
    Dim se_ops_all As Boolean = False
    Dim bdl_ops_refresh As Boolean = False
    Dim ds64_ops_refresh As Boolean = False
    Dim pm_ops_all As Boolean = False
    Dim pm_ops_refresh As Boolean = False
    Dim dcs_ops_logic As Boolean = True
    Dim dcs_ops_refresh As Boolean = False
    Dim bdl_ops_logic As Boolean = True
    Dim ds64_ops_logic As Boolean = True
    Dim pm_ops_logic As Boolean = True
    Dim se_ops_logic As Boolean = True
    Dim se_ops_refresh As Boolean = False
    Dim opsw_pm_read_allowed As Boolean = False
    Dim autodedect_once As Boolean = True

    Dim onlyCommandStation As Boolean

    Dim event_counter As Integer

    ''' <summary>
    ''' OPSW_start_time defaults to Date.MinValue until assigned.
    ''' </summary>
    Dim OPSW_start_time As Date

    Dim NumberDevices As Integer

    ''' <summary>
    ''' These timers are Shared and created when the class is first used. Every instance of this
    ''' form therefore shares the same seven System.Windows.Forms.Timer objects, whose Tick events
    ''' arrive on the UI thread.
    ''' </summary>
    Private Shared myTimer_Autodetect As New System.Windows.Forms.Timer
    Private Shared myTimerDCS As New System.Windows.Forms.Timer

    Private Shared myTimerAckBDL As New System.Windows.Forms.Timer
    Private Shared myTimerAckDS64 As New System.Windows.Forms.Timer
    Private Shared myTimerAckPM As New System.Windows.Forms.Timer
    Private Shared myTimerAckSE As New System.Windows.Forms.Timer
    Private Shared myTimerCML As New System.Windows.Forms.Timer

    ''' <summary>
    ''' DS64Idx and its default are Shared 61 × 48 tables, visible to other classes, so all form
    ''' instances share them.
    ''' </summary>
    Public Shared DS64Idx(60, ConstNumberDS64Index) As IndexDS64
    Public Shared DS64Idx_default(60, ConstNumberDS64Index) As IndexDS64

#Region " Windows Form-Designer generierter Code "

#End Region

End Class
