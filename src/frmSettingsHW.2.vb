Imports System
Imports System.ComponentModel
Imports System.Drawing.Bitmap
Imports Microsoft.Win32
Imports RailroadAccessories

Partial Public Class frmSettingsHW
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This runs when the form loads, in a fixed order. Grid styles and the default OpSw tables are
    ''' filled first, registry preferences second, and the device pages last. Every *_opsw_load call
    ''' therefore runs after the styles and tables are populated.
    ''' </summary>
    Private Sub settingsHW_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A busy cursor shows over the tab control while styles, tables and pages are built. This
        ' handler sets it and does not set it back.
        TabControlSettingsHW.Cursor = Cursors.WaitCursor

        'load default items for BDL
        'BDL styles
        cs_nr = BDL_grid.Styles.Add("NR")
        ' Each Styles.Add call registers a named style in that grid's own Styles collection and
        ' returns it, and the field keeps the returned style so it lives beyond this handler.
        ' Type.GetType("System.String") resolves to the same Type object as GetType(String). A
        ' type name outside the core library would need an assembly-qualified name, or
        ' Type.GetType returns Nothing and the style gets no data type.
        cs_nr.DataType = Type.GetType("System.String")
        cs_nr.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_nr.ForeColor = System.Drawing.Color.Navy

        ' The four Type styles share DataType and alignment with NR and differ from it and from
        ' each other only in ForeColor: LightSkyBlue, LightBlue, Blue and Red. None of the five
        ' BDL styles sets a BackColor. BDL_grid also gets no "changed" or "default" variants in
        ' this handler, unlike the PM, DS64, SE and DCS grids.
        cs_type1 = BDL_grid.Styles.Add("Type1")
        cs_type1.DataType = Type.GetType("System.String")
        cs_type1.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_type1.ForeColor = System.Drawing.Color.LightSkyBlue

        cs_type2 = BDL_grid.Styles.Add("Type2")
        cs_type2.DataType = Type.GetType("System.String")
        cs_type2.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_type2.ForeColor = System.Drawing.Color.LightBlue

        cs_type3 = BDL_grid.Styles.Add("Type3")
        cs_type3.DataType = Type.GetType("System.String")
        cs_type3.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_type3.ForeColor = System.Drawing.Color.Blue

        cs_type4 = BDL_grid.Styles.Add("Type4")
        cs_type4.DataType = Type.GetType("System.String")
        cs_type4.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_type4.ForeColor = System.Drawing.Color.Red

        ' load default items for PM
        'PM styles
        cs_PMbool = PM_Grid.Styles.Add("bool")
        ' A Boolean DataType makes the grid show a checkbox in the cell. That is why these styles
        ' set ImageAlign rather than TextAlign.
        cs_PMbool.DataType = Type.GetType("System.Boolean")
        cs_PMbool.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        ' White ForeColor is set only on the base bool style. The changed and default variants set
        ' a BackColor and leave ForeColor unset. The DS64 and SE bool trios follow the same split,
        ' while DCS_grid's base bool style sets no colour at all.
        cs_PMbool.ForeColor = Drawing.Color.White

        ' Each editable setting type comes as three styles: the base, a "changed" variant with a
        ' LightBlue background and a "default" variant with a LightGreen background. The three
        ' share DataType, alignment and ComboList, so moving a cell between them changes only its
        ' colour.
        cs_PMboolchanged = PM_Grid.Styles.Add("boolchanged")
        cs_PMboolchanged.DataType = Type.GetType("System.Boolean")
        cs_PMboolchanged.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_PMboolchanged.BackColor = Drawing.Color.LightBlue

        cs_PMboolDefault = PM_Grid.Styles.Add("booldefault")
        cs_PMboolDefault.DataType = Type.GetType("System.Boolean")
        cs_PMboolDefault.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_PMboolDefault.BackColor = Drawing.Color.LightGreen

        ' "combo" carries the trip-current list and "combo2" the sensitivity list. The PM logic
        ' table below has five combobox rows: row 2 for trip current and rows 4, 7, 10 and 13 for
        ' the four section sensitivities. That is the same one-plus-four split as these two lists.
        cs_PMcombo = PM_Grid.Styles.Add("combo")
        cs_PMcombo.DataType = Type.GetType("System.String")
        ' The eight trip-current choices match the eight combinations (2^3) of the three switches
        ' OpSw 1, 2 and 9. PM_OPSW describes these three as setting the trip current together.
        cs_PMcombo.ComboList = "|1.5A|3.0A|4.5A|6.0A|7.5A|9.0A|10.5A|12.0A"
        ' The eight entries step by 1.5A, so entry n counted from 1 is 1.5 × n amps: the fourth is
        ' 6.0A and the eighth is 12.0A. Every combo list in this handler begins with a pipe, and
        ' its choices are the texts between the pipes.
        cs_PMcombo.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_PMcombo2 = PM_Grid.Styles.Add("combo2")
        cs_PMcombo2.DataType = Type.GetType("System.String")
        ' The four sensitivity choices match the four combinations of the two sensitivity switches
        ' each power-manager section has, for example OpSw 3 and 5 for Section 1.
        cs_PMcombo2.ComboList = "|Slow|Standard|Faster|Fastest"
        cs_PMcombo2.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_PMcombochanged = PM_Grid.Styles.Add("combochanged")
        cs_PMcombochanged.DataType = Type.GetType("System.String")
        ' The list is copied from the base style at this point. String assignment does not link
        ' the two, so a later change to cs_PMcombo.ComboList would not reach this style. Edit base
        ' lists where they are first set, before the copies.
        cs_PMcombochanged.ComboList = cs_PMcombo.ComboList
        cs_PMcombochanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_PMcombochanged.BackColor = Drawing.Color.LightBlue

        cs_PMcombochanged2 = PM_Grid.Styles.Add("combochanged2")
        cs_PMcombochanged2.DataType = Type.GetType("System.String")
        ' The second family copies from cs_PMcombo2, not cs_PMcombo. So a cell moved between
        ' "combo2", "combochanged2" and "combodefault2" keeps the four sensitivity choices. If the
        ' copy source were the trip-current style, such a cell would show eight current values as
        ' soon as it changed state.
        cs_PMcombochanged2.ComboList = cs_PMcombo2.ComboList
        cs_PMcombochanged2.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_PMcombochanged2.BackColor = Drawing.Color.LightBlue

        cs_PMcombodefault = PM_Grid.Styles.Add("combodefault")
        cs_PMcombodefault.DataType = Type.GetType("System.String")
        cs_PMcombodefault.ComboList = cs_PMcombo.ComboList
        cs_PMcombodefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_PMcombodefault.BackColor = Drawing.Color.LightGreen

        cs_PMcombodefault2 = PM_Grid.Styles.Add("combodefault2")
        cs_PMcombodefault2.DataType = Type.GetType("System.String")
        cs_PMcombodefault2.ComboList = cs_PMcombo2.ComboList
        cs_PMcombodefault2.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_PMcombodefault2.BackColor = Drawing.Color.LightGreen

        ' The header style sets only a String DataType and a Blue ForeColor and leaves alignment
        ' and BackColor unset. The DS64, SE and DCS grids each get a "header" style built in the
        ' same way.
        cs_PMheader = PM_Grid.Styles.Add("header")
        cs_PMheader.DataType = Type.GetType("System.String")
        cs_PMheader.ForeColor = System.Drawing.Color.Blue

        ' This style sets only a background, with no DataType or alignment.
        cs_PMwhite = PM_Grid.Styles.Add("white")
        cs_PMwhite.BackColor = Drawing.Color.White

        'load default items for DS64
        'ds64 styles
        cs_DS64bool = DS64_Grid.Styles.Add("bool")
        ' DS64_Grid repeats the PM bool trio exactly: the same names "bool", "boolchanged" and
        ' "booldefault", the same DataType, alignment and colours. Each grid owns its Styles
        ' collection, so the same name on two grids refers to two separate styles.
        cs_DS64bool.DataType = Type.GetType("System.Boolean")
        cs_DS64bool.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_DS64bool.ForeColor = Drawing.Color.White

        cs_DS64boolchanged = DS64_Grid.Styles.Add("boolchanged")
        cs_DS64boolchanged.DataType = Type.GetType("System.Boolean")
        cs_DS64boolchanged.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_DS64boolchanged.BackColor = Drawing.Color.LightBlue

        cs_DS64boolDefault = DS64_Grid.Styles.Add("booldefault")
        cs_DS64boolDefault.DataType = Type.GetType("System.Boolean")
        cs_DS64boolDefault.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_DS64boolDefault.BackColor = Drawing.Color.LightGreen

        ' With an Int32 DataType, the grid converts text typed into these cells to an integer.
        ' This differs from the string-typed combo styles.
        cs_DS64Number = DS64_Grid.Styles.Add("Number")
        ' In this handler, number rows occur only in the DS64 logic table, as the Output #1 to #4
        ' Address rows 5, 7, 9 and 11. DS64_Grid is the only grid given Int32 styles.
        cs_DS64Number.DataType = Type.GetType("System.Int32")
        cs_DS64Number.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DS64NumberChanged = DS64_Grid.Styles.Add("Numberchanged")
        cs_DS64NumberChanged.DataType = Type.GetType("System.Int32")
        cs_DS64NumberChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64NumberChanged.BackColor = Drawing.Color.LightBlue

        cs_DS64NumberDefault = DS64_Grid.Styles.Add("Numberdefault")
        cs_DS64NumberDefault.DataType = Type.GetType("System.Int32")
        cs_DS64NumberDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64NumberDefault.BackColor = Drawing.Color.LightGreen

        ' The Route styles are the only styles in this handler aligned to the left.
        cs_DS64Route = DS64_Grid.Styles.Add("Route")
        ' Route rows also occur only in the DS64 logic table, as rows 27 to 34, and DS64_Grid is
        ' the only grid given Route styles.
        cs_DS64Route.DataType = Type.GetType("System.String")
        cs_DS64Route.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter

        cs_DS64RouteChanged = DS64_Grid.Styles.Add("Routechanged")
        cs_DS64RouteChanged.DataType = Type.GetType("System.String")
        cs_DS64RouteChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        cs_DS64RouteChanged.BackColor = Drawing.Color.LightBlue

        cs_DS64RouteDefault = DS64_Grid.Styles.Add("Routedefault")
        cs_DS64RouteDefault.DataType = Type.GetType("System.String")
        cs_DS64RouteDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
        cs_DS64RouteDefault.BackColor = Drawing.Color.LightGreen

        ' DS64_Grid gets seven combo families: type, Priority, combotime, comboMsg, comboLast,
        ' comboStartup and comboComp. Each is a base style holding the list plus a LightBlue
        ' "changed" and a LightGreen "default" style that copy that list at the moment they are
        ' built.
        cs_DS64combotype = DS64_Grid.Styles.Add("type")
        cs_DS64combotype.DataType = Type.GetType("System.String")
        ' The two entries cover the two states of OpSw 1, the only DS64 switch whose logic_number
        ' is 2.
        cs_DS64combotype.ComboList = "|Static|Pulse"
        cs_DS64combotype.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DS64comboTypeChanged = DS64_Grid.Styles.Add("typechanged")
        cs_DS64comboTypeChanged.DataType = Type.GetType("System.String")
        cs_DS64comboTypeChanged.ComboList = cs_DS64combotype.ComboList
        cs_DS64comboTypeChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboTypeChanged.BackColor = Drawing.Color.LightBlue

        cs_DS64comboTypeDefault = DS64_Grid.Styles.Add("typedefault")
        cs_DS64comboTypeDefault.DataType = Type.GetType("System.String")
        cs_DS64comboTypeDefault.ComboList = cs_DS64combotype.ComboList
        cs_DS64comboTypeDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboTypeDefault.BackColor = Drawing.Color.LightGreen

        cs_DS64comboPriority = DS64_Grid.Styles.Add("Priority")
        cs_DS64comboPriority.DataType = Type.GetType("System.String")
        ' The two priority entries cover the two states of the single switch OpSw 14, whose
        ' description reads "Loconet command priority over track command".
        cs_DS64comboPriority.ComboList = "|Loconet|Track"
        cs_DS64comboPriority.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DS64comboPriorityChanged = DS64_Grid.Styles.Add("Prioritychanged")
        cs_DS64comboPriorityChanged.DataType = Type.GetType("System.String")
        cs_DS64comboPriorityChanged.ComboList = cs_DS64comboPriority.ComboList
        cs_DS64comboPriorityChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboPriorityChanged.BackColor = Drawing.Color.LightBlue

        cs_DS64comboPriorityDefault = DS64_Grid.Styles.Add("Prioritydefault")
        cs_DS64comboPriorityDefault.DataType = Type.GetType("System.String")
        cs_DS64comboPriorityDefault.ComboList = cs_DS64comboPriority.ComboList
        cs_DS64comboPriorityDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboPriorityDefault.BackColor = Drawing.Color.LightGreen

        cs_DS64comboTime = DS64_Grid.Styles.Add("combotime")
        cs_DS64comboTime.DataType = Type.GetType("System.String")
        ' There are sixteen choices: 65ms, then 200ms to 3000ms in steps of 200 (1 + 15). This
        ' matches the four pulse switches OpSw 2 to 5, whose descriptions carry the weights 200,
        ' 400, 800 and 1600ms. All four together sum to 3000ms, the last entry, and four switches
        ' give 2^4 = 16 combinations.
        cs_DS64comboTime.ComboList = "|65ms|200ms|400ms|600ms|800ms|1000ms|1200ms|1400ms|1600ms|1800ms|2000ms|2200ms|2400ms|2600ms|2800ms|3000ms"
        ' As a check on the sums, OpSw 2 and 4 together weigh 200 + 800 = 1000ms, the sixth entry.
        ' OpSw 3, 4 and 5 weigh 400 + 800 + 1600 = 2800ms, the fifteenth. Of the four pulse
        ' switches, only OpSw 5 carries a logic_number, pointing at row 3.
        cs_DS64comboTime.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DS64comboTimeChanged = DS64_Grid.Styles.Add("combotimechanged")
        cs_DS64comboTimeChanged.DataType = Type.GetType("System.String")
        cs_DS64comboTimeChanged.ComboList = cs_DS64comboTime.ComboList
        cs_DS64comboTimeChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboTimeChanged.BackColor = Drawing.Color.LightBlue

        cs_DS64comboTimeDefault = DS64_Grid.Styles.Add("combotimedefault")
        cs_DS64comboTimeDefault.DataType = Type.GetType("System.String")
        cs_DS64comboTimeDefault.ComboList = cs_DS64comboTime.ComboList
        cs_DS64comboTimeDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboTimeDefault.BackColor = Drawing.Color.LightGreen

        cs_DS64comboMsg = DS64_Grid.Styles.Add("comboMsg")
        cs_DS64comboMsg.DataType = Type.GetType("System.String")
        cs_DS64comboMsg.ComboList = "|B1|B2"
        cs_DS64comboMsg.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DS64comboMsgChanged = DS64_Grid.Styles.Add("comboMsgchanged")
        cs_DS64comboMsgChanged.DataType = Type.GetType("System.String")
        cs_DS64comboMsgChanged.ComboList = cs_DS64comboMsg.ComboList
        cs_DS64comboMsgChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboMsgChanged.BackColor = Drawing.Color.LightBlue

        cs_DS64comboMsgDefault = DS64_Grid.Styles.Add("comboMsgdefault")
        cs_DS64comboMsgDefault.DataType = Type.GetType("System.String")
        cs_DS64comboMsgDefault.ComboList = cs_DS64comboMsg.ComboList
        cs_DS64comboMsgDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboMsgDefault.BackColor = Drawing.Color.LightGreen

        cs_DS64comboLast = DS64_Grid.Styles.Add("comboLast")
        cs_DS64comboLast.DataType = Type.GetType("System.String")
        ' The two power-on entries match the single switch OpSw 6. Its logic_number, 13, points at
        ' the combobox row "At power on (OpSw 06)".
        cs_DS64comboLast.ComboList = "|Last State|Wait for Command"
        cs_DS64comboLast.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DS64comboLastChanged = DS64_Grid.Styles.Add("comboLastchanged")
        cs_DS64comboLastChanged.DataType = Type.GetType("System.String")
        cs_DS64comboLastChanged.ComboList = cs_DS64comboLast.ComboList
        cs_DS64comboLastChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboLastChanged.BackColor = Drawing.Color.LightBlue

        cs_DS64comboLastDefault = DS64_Grid.Styles.Add("comboLastdefault")
        cs_DS64comboLastDefault.DataType = Type.GetType("System.String")
        cs_DS64comboLastDefault.ComboList = cs_DS64comboLast.ComboList
        cs_DS64comboLastDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboLastDefault.BackColor = Drawing.Color.LightGreen

        cs_DS64comboStartup = DS64_Grid.Styles.Add("comboStartup")
        cs_DS64comboStartup.DataType = Type.GetType("System.String")
        ' These are two choices for the single switch OpSw 8, "Regular startup delay of 65ms".
        cs_DS64comboStartup.ComboList = "|65ms|130ms"
        cs_DS64comboStartup.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DS64comboStartupChanged = DS64_Grid.Styles.Add("comboStartupchanged")
        cs_DS64comboStartupChanged.DataType = Type.GetType("System.String")
        cs_DS64comboStartupChanged.ComboList = cs_DS64comboStartup.ComboList
        cs_DS64comboStartupChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboStartupChanged.BackColor = Drawing.Color.LightBlue

        cs_DS64comboStartupDefault = DS64_Grid.Styles.Add("comboStartupdefault")
        cs_DS64comboStartupDefault.DataType = Type.GetType("System.String")
        cs_DS64comboStartupDefault.ComboList = cs_DS64comboStartup.ComboList
        cs_DS64comboStartupDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboStartupDefault.BackColor = Drawing.Color.LightGreen

        cs_DS64comboComp = DS64_Grid.Styles.Add("comboComp")
        cs_DS64comboComp.DataType = Type.GetType("System.String")
        cs_DS64comboComp.ComboList = "|Throttle(B0)/Computer(BD)|Computer(BD)"
        cs_DS64comboComp.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DS64comboCompChanged = DS64_Grid.Styles.Add("comboCompchanged")
        cs_DS64comboCompChanged.DataType = Type.GetType("System.String")
        cs_DS64comboCompChanged.ComboList = cs_DS64comboComp.ComboList
        cs_DS64comboCompChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboCompChanged.BackColor = Drawing.Color.LightBlue

        cs_DS64comboCompDefault = DS64_Grid.Styles.Add("comboCompdefault")
        cs_DS64comboCompDefault.DataType = Type.GetType("System.String")
        cs_DS64comboCompDefault.ComboList = cs_DS64comboComp.ComboList
        cs_DS64comboCompDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DS64comboCompDefault.BackColor = Drawing.Color.LightGreen

        cs_DS64header = DS64_Grid.Styles.Add("header")
        cs_DS64header.DataType = Type.GetType("System.String")
        cs_DS64header.ForeColor = System.Drawing.Color.Blue

        cs_DS64white = DS64_Grid.Styles.Add("white")
        cs_DS64white.BackColor = Drawing.Color.White

        ' styles for Signaling engine
        cs_SEbool = SE_Grid.Styles.Add("bool")
        ' SE_Grid gets the same bool trio as PM and DS64, under the same three names and with the
        ' same colours.
        cs_SEbool.DataType = Type.GetType("System.Boolean")
        cs_SEbool.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_SEbool.ForeColor = Drawing.Color.White

        cs_SEboolchanged = SE_Grid.Styles.Add("boolchanged")
        cs_SEboolchanged.DataType = Type.GetType("System.Boolean")
        cs_SEboolchanged.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_SEboolchanged.BackColor = Drawing.Color.LightBlue

        cs_SEbooldefault = SE_Grid.Styles.Add("booldefault")
        cs_SEbooldefault.DataType = Type.GetType("System.Boolean")
        cs_SEbooldefault.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_SEbooldefault.BackColor = Drawing.Color.LightGreen

        ' SE_Grid gets four combo families here: aspect, aspect-head, head and mode. Each keeps
        ' its list on the base style and copies it into a LightBlue "changed" and a LightGreen
        ' "default" style.
        cs_SEcomboAspect = SE_Grid.Styles.Add("comboAspect")
        cs_SEcomboAspect.DataType = Type.GetType("System.String")
        ' The four named aspect choices match the four combinations (2^2) of OpSw 9 and 10, whose
        ' descriptions both read "Indication of 4th Aspect". OpSw 10 carries logic_number 5, the
        ' combobox row of that name.
        cs_SEcomboAspect.ComboList = "|Flashing Yellow|Flashing Red|Dark|Flashing Green|"
        cs_SEcomboAspect.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_SEcomboAspectchanged = SE_Grid.Styles.Add("comboAspectchanged")
        cs_SEcomboAspectchanged.DataType = Type.GetType("System.String")
        cs_SEcomboAspectchanged.ComboList = cs_SEcomboAspect.ComboList
        cs_SEcomboAspectchanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_SEcomboAspectchanged.BackColor = Drawing.Color.LightBlue

        cs_SEcomboAspectdefault = SE_Grid.Styles.Add("comboAspectDefault")
        cs_SEcomboAspectdefault.DataType = Type.GetType("System.String")
        cs_SEcomboAspectdefault.ComboList = cs_SEcomboAspect.ComboList
        cs_SEcomboAspectdefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_SEcomboAspectdefault.BackColor = Drawing.Color.LightGreen

        ' There are six head-type choices. Each driver group is set by three switches: OpSw 3 to 5
        ' for DRV 1 to 4, and OpSw 6 to 8 for DRV 5 to 8.
        cs_SEcomboAspHead = SE_Grid.Styles.Add("comboAspHead")
        cs_SEcomboAspHead.DataType = Type.GetType("System.String")
        cs_SEcomboAspHead.ComboList = "|3/3 Dual Heads, Com Anode|3/3 Dual Heads, Com Cathode|Searchlight 3 wire LED, Com Anode|Searchlight 3 wire LED, Com Cathode|Searchlight 2 wire LED, Std Polarity|Searchlight 2 wire LED, Rev Polarity|"
        ' Within each head-type group only the last switch carries a logic_number: OpSw 5 points
        ' at row 3 for DRV 1 to 4, and OpSw 8 at row 4 for DRV 5 to 8.
        cs_SEcomboAspHead.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_SEcomboAspHeadchanged = SE_Grid.Styles.Add("comboAspHeadchanged")
        cs_SEcomboAspHeadchanged.DataType = Type.GetType("System.String")
        cs_SEcomboAspHeadchanged.ComboList = cs_SEcomboAspHead.ComboList
        cs_SEcomboAspHeadchanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_SEcomboAspHeadchanged.BackColor = Drawing.Color.LightBlue

        cs_SEcomboAspHeadDefault = SE_Grid.Styles.Add("comboAspHeadDefault")
        cs_SEcomboAspHeadDefault.DataType = Type.GetType("System.String")
        cs_SEcomboAspHeadDefault.ComboList = cs_SEcomboAspHead.ComboList
        cs_SEcomboAspHeadDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_SEcomboAspHeadDefault.BackColor = Drawing.Color.LightGreen

        cs_SEcomboHead = SE_Grid.Styles.Add("comboHead")
        cs_SEcomboHead.DataType = Type.GetType("System.String")
        cs_SEcomboHead.ComboList = "|4 Aspects per Head|2 Aspects per Head|"
        cs_SEcomboHead.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_SEcomboHeadchanged = SE_Grid.Styles.Add("comboHeadchanged")
        cs_SEcomboHeadchanged.DataType = Type.GetType("System.String")
        cs_SEcomboHeadchanged.ComboList = cs_SEcomboHead.ComboList
        cs_SEcomboHeadchanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_SEcomboHeadchanged.BackColor = Drawing.Color.LightBlue

        cs_SEcomboHeadDefault = SE_Grid.Styles.Add("comboHeaddefault")
        cs_SEcomboHeadDefault.DataType = Type.GetType("System.String")
        cs_SEcomboHeadDefault.ComboList = cs_SEcomboHead.ComboList
        cs_SEcomboHeadDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_SEcomboHeadDefault.BackColor = Drawing.Color.LightGreen

        cs_SEcomboMode = SE_Grid.Styles.Add("comboMode")
        cs_SEcomboMode.DataType = Type.GetType("System.String")
        ' The mode combo covers the single switch OpSw 1, "SE8F mode operation". That switch links
        ' through logic_number 7 to the "SE8 Mode Operation" row.
        cs_SEcomboMode.ComboList = "|SE8C|SE8F|"
        cs_SEcomboMode.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_SEcomboModechanged = SE_Grid.Styles.Add("comboModechanged")
        cs_SEcomboModechanged.DataType = Type.GetType("System.String")
        cs_SEcomboModechanged.ComboList = cs_SEcomboMode.ComboList
        cs_SEcomboModechanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_SEcomboModechanged.BackColor = Drawing.Color.LightBlue

        cs_SEcomboModeDefault = SE_Grid.Styles.Add("comboModeDefault")
        cs_SEcomboModeDefault.DataType = Type.GetType("System.String")
        cs_SEcomboModeDefault.ComboList = cs_SEcomboMode.ComboList
        cs_SEcomboModeDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_SEcomboModeDefault.BackColor = Drawing.Color.LightGreen

        cs_SEheader = SE_Grid.Styles.Add("header")
        cs_SEheader.DataType = Type.GetType("System.String")
        cs_SEheader.ForeColor = System.Drawing.Color.Blue

        cs_SEwhite = SE_Grid.Styles.Add("white")
        cs_SEwhite.BackColor = Drawing.Color.White

        '  white for all
        cs_white = DCS_grid.Styles.Add("white")
        cs_white.BackColor = Drawing.Color.White

        cs_changed = DCS_grid.Styles.Add("changed")
        cs_changed.BackColor = Drawing.Color.LightBlue

        cs_DCSheader = DCS_grid.Styles.Add("header")
        cs_DCSheader.DataType = Type.GetType("System.String")
        cs_DCSheader.ForeColor = System.Drawing.Color.Blue

        cs_DCSwhite = DCS_grid.Styles.Add("white")
        cs_DCSwhite.BackColor = Drawing.Color.White

        ' DCS_grid gets seven combo families: Slots, Booster, Purge, Power, Jump, Short and Steps.
        ' Each has the same base, LightBlue "changed" and LightGreen "default" trio, with the list
        ' copied from the base style.
        cs_DCSslots = DCS_grid.Styles.Add("Slots")
        cs_DCSslots.DataType = Type.GetType("System.String")
        ' The slot counts 23 and 119 are offered as text. With a String DataType the chosen value
        ' is held as that text, not as an integer, unlike the Int32 Number cells of DS64_Grid.
        cs_DCSslots.ComboList = "|23|119|"
        cs_DCSslots.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DCSslotsChanged = DCS_grid.Styles.Add("SlotsChanged")
        cs_DCSslotsChanged.DataType = Type.GetType("System.String")
        cs_DCSslotsChanged.ComboList = cs_DCSslots.ComboList
        cs_DCSslotsChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSslotsChanged.BackColor = Drawing.Color.LightBlue

        cs_DCSslotsDefault = DCS_grid.Styles.Add("SlotsDefault")
        cs_DCSslotsDefault.DataType = Type.GetType("System.String")
        cs_DCSslotsDefault.ComboList = cs_DCSslots.ComboList
        cs_DCSslotsDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSslotsDefault.BackColor = Drawing.Color.LightGreen

        cs_DCSBooster = DCS_grid.Styles.Add("Booster")
        cs_DCSBooster.DataType = Type.GetType("System.String")
        ' There are three booster-mode choices: command station, plain booster and booster with
        ' autoreverse.
        cs_DCSBooster.ComboList = "|Command Station|Booster|Booster Autoreverse|"
        cs_DCSBooster.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DCSBoosterChanged = DCS_grid.Styles.Add("BoosterChanged")
        cs_DCSBoosterChanged.DataType = Type.GetType("System.String")
        cs_DCSBoosterChanged.ComboList = cs_DCSBooster.ComboList
        cs_DCSBoosterChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSBoosterChanged.BackColor = Drawing.Color.LightBlue

        cs_DCSBoosterDefault = DCS_grid.Styles.Add("BoosterDefault")
        cs_DCSBoosterDefault.DataType = Type.GetType("System.String")
        cs_DCSBoosterDefault.ComboList = cs_DCSBooster.ComboList
        cs_DCSBoosterDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSBoosterDefault.BackColor = Drawing.Color.LightGreen

        cs_DCSPurge = DCS_grid.Styles.Add("Purge")
        cs_DCSPurge.DataType = Type.GetType("System.String")
        ' The five purge choices are Disabled plus each of two times, 200 and 600 seconds, with
        ' and without forcing speed to 0: 1 + 2 × 2 = 5.
        cs_DCSPurge.ComboList = "|Disabled|200 seconds|600 seconds|200 seconds, force speed to 0|600 seconds, force speed to 0|"
        cs_DCSPurge.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DCSPurgeChanged = DCS_grid.Styles.Add("PurgeChanged")
        cs_DCSPurgeChanged.DataType = Type.GetType("System.String")
        cs_DCSPurgeChanged.ComboList = cs_DCSPurge.ComboList
        cs_DCSPurgeChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSPurgeChanged.BackColor = Drawing.Color.LightBlue

        cs_DCSPurgeDefault = DCS_grid.Styles.Add("PurgeDefault")
        cs_DCSPurgeDefault.DataType = Type.GetType("System.String")
        cs_DCSPurgeDefault.ComboList = cs_DCSPurge.ComboList
        cs_DCSPurgeDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSPurgeDefault.BackColor = Drawing.Color.LightGreen

        ' One of the three power choices is the literal text "Default". That is a value shown in
        ' the cell and has nothing to do with the LightGreen "default" styles, which only colour a
        ' cell.
        cs_DCSPower = DCS_grid.Styles.Add("Power")
        cs_DCSPower.DataType = Type.GetType("System.String")
        cs_DCSPower.ComboList = "|Restore to prior state|Set to run state|Default"
        cs_DCSPower.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DCSPowerChanged = DCS_grid.Styles.Add("PurgePower")
        cs_DCSPowerChanged.DataType = Type.GetType("System.String")
        cs_DCSPowerChanged.ComboList = cs_DCSPower.ComboList
        cs_DCSPowerChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSPowerChanged.BackColor = Drawing.Color.LightBlue

        cs_DCSPowerDefault = DCS_grid.Styles.Add("PowerDefault")
        cs_DCSPowerDefault.DataType = Type.GetType("System.String")
        cs_DCSPowerDefault.ComboList = cs_DCSPower.ComboList
        cs_DCSPowerDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSPowerDefault.BackColor = Drawing.Color.LightGreen

        cs_DCSJump = DCS_grid.Styles.Add("Jump")
        cs_DCSJump.DataType = Type.GetType("System.String")
        ' The jump choices are the texts "1" and "2". As with Slots, the String DataType keeps
        ' them as text.
        cs_DCSJump.ComboList = "|1|2"
        cs_DCSJump.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DCSJumpChanged = DCS_grid.Styles.Add("JumpChanged")
        cs_DCSJumpChanged.DataType = Type.GetType("System.String")
        cs_DCSJumpChanged.ComboList = cs_DCSJump.ComboList
        cs_DCSJumpChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSJumpChanged.BackColor = Drawing.Color.LightBlue

        cs_DCSJumpDefault = DCS_grid.Styles.Add("JumpDefault")
        cs_DCSJumpDefault.DataType = Type.GetType("System.String")
        cs_DCSJumpDefault.ComboList = cs_DCSJump.ComboList
        cs_DCSJumpDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSJumpDefault.BackColor = Drawing.Color.LightGreen

        ' The two short-circuit times, 1/8 and 1/2 second (0.125 and 0.5 seconds), are a factor of
        ' four apart.
        cs_DCSShort = DCS_grid.Styles.Add("Short")
        cs_DCSShort.DataType = Type.GetType("System.String")
        cs_DCSShort.ComboList = "|1/8 second|1/2 second|"
        cs_DCSShort.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DCSShortChanged = DCS_grid.Styles.Add("ShortChanged")
        cs_DCSShortChanged.DataType = Type.GetType("System.String")
        cs_DCSShortChanged.ComboList = cs_DCSShort.ComboList
        cs_DCSShortChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSShortChanged.BackColor = Drawing.Color.LightBlue

        cs_DCSShortDefault = DCS_grid.Styles.Add("ShortDefault")
        cs_DCSShortDefault.DataType = Type.GetType("System.String")
        cs_DCSShortDefault.ComboList = cs_DCSShort.ComboList
        cs_DCSShortDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSShortDefault.BackColor = Drawing.Color.LightGreen

        ' There are six choices: five step modes, two of them with an FX suffix, plus Motorola
        ' Trinary.
        cs_DCSsteps = DCS_grid.Styles.Add("Steps")
        cs_DCSsteps.DataType = Type.GetType("System.String")
        cs_DCSsteps.ComboList = "|14 step|28 step|128 step|28 step FX|128 step FX|Motorola Trinary|"
        cs_DCSsteps.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        cs_DCSstepsChanged = DCS_grid.Styles.Add("StepsChanged")
        cs_DCSstepsChanged.DataType = Type.GetType("System.String")
        cs_DCSstepsChanged.ComboList = cs_DCSsteps.ComboList
        cs_DCSstepsChanged.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSstepsChanged.BackColor = Drawing.Color.LightBlue

        cs_DCSstepsDefault = DCS_grid.Styles.Add("StepsDefault")
        cs_DCSstepsDefault.DataType = Type.GetType("System.String")
        cs_DCSstepsDefault.ComboList = cs_DCSsteps.ComboList
        cs_DCSstepsDefault.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs_DCSstepsDefault.BackColor = Drawing.Color.LightGreen

        cs_DCSbool = DCS_grid.Styles.Add("bool")
        cs_DCSbool.DataType = Type.GetType("System.Boolean")
        cs_DCSbool.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter

        cs_DCSboolChanged = DCS_grid.Styles.Add("boolChanged")
        cs_DCSboolChanged.DataType = Type.GetType("System.Boolean")
        cs_DCSboolChanged.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_DCSboolChanged.BackColor = Drawing.Color.LightBlue

        cs_DCSboolDefault = DCS_grid.Styles.Add("BoolDefault")
        cs_DCSboolDefault.DataType = Type.GetType("System.Boolean")
        cs_DCSboolDefault.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
        cs_DCSboolDefault.BackColor = Drawing.Color.LightGreen

        'BDL config to default
        BDL_OPSW(0, 1).description = "Common rail wiring"
        BDL_OPSW(0, 1).def = True
        ' Every empty description in the BDL, PM and SE tables is paired with def False. The
        ' reverse does not hold, because described switches with def False also exist, such as
        ' OpSw 6 and 7 below. So def cannot be inferred from whether a description is present.
        BDL_OPSW(0, 2).description = ""
        BDL_OPSW(0, 2).def = False
        BDL_OPSW(0, 3).description = "Reverse railsyn polarity for Transponder detection"
        BDL_OPSW(0, 3).def = True
        BDL_OPSW(0, 4).description = ""
        BDL_OPSW(0, 4).def = False
        BDL_OPSW(0, 5).description = "Enable Transponding"
        BDL_OPSW(0, 5).def = True
        ' OpSw 6 and 7 share the same "Reserved" text, and both have def False.
        BDL_OPSW(0, 6).description = "Reserved (Unset if RX connected)"
        BDL_OPSW(0, 6).def = False
        BDL_OPSW(0, 7).description = "Reserved (Unset if RX connected)"
        BDL_OPSW(0, 7).def = False
        BDL_OPSW(0, 8).description = ""
        BDL_OPSW(0, 8).def = False
        ' OpSw 9 to 13 are five consecutive described switches, and all have def True.
        BDL_OPSW(0, 9).description = "No message sent if un-powered"
        BDL_OPSW(0, 9).def = True
        BDL_OPSW(0, 10).description = "Section 16 used to sense power"
        BDL_OPSW(0, 10).def = True
        BDL_OPSW(0, 11).description = "Do not allow to be LocoNet master"
        BDL_OPSW(0, 11).def = True
        BDL_OPSW(0, 12).description = "Do not allow to terminate LocoNet"
        BDL_OPSW(0, 12).def = True
        BDL_OPSW(0, 13).description = "Power only 1/2 second at power up"
        BDL_OPSW(0, 13).def = True
        BDL_OPSW(0, 14).description = ""
        BDL_OPSW(0, 14).def = False
        BDL_OPSW(0, 15).description = ""
        BDL_OPSW(0, 15).def = False
        BDL_OPSW(0, 16).description = ""
        BDL_OPSW(0, 16).def = False
        BDL_OPSW(0, 17).description = ""
        BDL_OPSW(0, 17).def = False
        BDL_OPSW(0, 18).description = ""
        BDL_OPSW(0, 18).def = False
        BDL_OPSW(0, 19).description = "High threshold sense (10kOhms)"
        BDL_OPSW(0, 19).def = True
        ' OpSw 20 to 23 form two pairs, 20/21 for phase A and 22/23 for phase B, each pair
        ' offering +3mS and +5mS. All four have def False, as do the DS Timing switches 30 and 31
        ' further down.
        BDL_OPSW(0, 20).description = "+3mS Phase A Railsynch Transponding"
        BDL_OPSW(0, 20).def = False
        BDL_OPSW(0, 21).description = "+5mS Phase A Railsynch Transponding"
        BDL_OPSW(0, 21).def = False
        BDL_OPSW(0, 22).description = "+3mS Phase B Railsynch Transponding"
        BDL_OPSW(0, 22).def = False
        BDL_OPSW(0, 23).description = "+5mS Phase B Railsynch Transponding"
        BDL_OPSW(0, 23).def = False
        BDL_OPSW(0, 24).description = ""
        BDL_OPSW(0, 24).def = False
        ' OpSw 25 and 26 both concern switch commands, one driving the LEDs from them and one
        ' decoding them from LocoNet. Both have def True.
        BDL_OPSW(0, 25).description = "Drive LEDs from switch command, not occupancy"
        BDL_OPSW(0, 25).def = True
        BDL_OPSW(0, 26).description = "Decode switch commands from LocoNet"
        BDL_OPSW(0, 26).def = True
        BDL_OPSW(0, 27).description = ""
        BDL_OPSW(0, 27).def = False
        BDL_OPSW(0, 28).description = ""
        BDL_OPSW(0, 28).def = False
        BDL_OPSW(0, 29).description = ""
        BDL_OPSW(0, 29).def = False
        BDL_OPSW(0, 30).description = "+ DS Timing A"
        BDL_OPSW(0, 30).def = False
        BDL_OPSW(0, 31).description = "+ DS Timing B"
        BDL_OPSW(0, 31).def = False
        BDL_OPSW(0, 32).description = ""
        BDL_OPSW(0, 32).def = False
        BDL_OPSW(0, 33).description = "OPS-Read disabled"
        BDL_OPSW(0, 33).def = True
        BDL_OPSW(0, 34).description = ""
        BDL_OPSW(0, 34).def = False
        BDL_OPSW(0, 35).description = ""
        BDL_OPSW(0, 35).def = False
        BDL_OPSW(0, 36).description = "Ignore GPON"
        BDL_OPSW(0, 36).def = True
        ' OpSw 37 and 38 both set the sensor release delay, long and extra long, and both have def
        ' True.
        BDL_OPSW(0, 37).description = "Long release delay for sensors"
        BDL_OPSW(0, 37).def = True
        BDL_OPSW(0, 38).description = "Extra long release delay for sensors"
        BDL_OPSW(0, 38).def = True
        BDL_OPSW(0, 39).description = "Verbose mode"
        BDL_OPSW(0, 39).def = True
        ' OpSw 40 is the BDL factory-reset switch; its text includes restoring the address.
        BDL_OPSW(0, 40).description = "Restore factory default,including address"
        BDL_OPSW(0, 40).def = True
        BDL_OPSW(0, 41).description = ""
        BDL_OPSW(0, 41).def = False
        BDL_OPSW(0, 42).description = "Respond to first interrogate request"
        BDL_OPSW(0, 42).def = True
        BDL_OPSW(0, 43).description = "Filter for transponding disabled"
        BDL_OPSW(0, 43).def = True
        BDL_OPSW(0, 44).description = "Extra filter for transponding"
        BDL_OPSW(0, 44).def = True
        BDL_OPSW(0, 45).description = "Don't send transponding messages at GPOFF"
        BDL_OPSW(0, 45).def = True

        'DS64 config to default
        DS64_OPSW(0, 1).description = "Static Output Type"
        DS64_OPSW(0, 1).def = True
        ' OpSw 1 points at logic row 2, "Type (OpSw 01)", which pairs with the Static/Pulse choice
        ' list.
        DS64_OPSW(0, 1).logic_number = 2

        DS64_OPSW(0, 2).description = "Pulse timeout  200ms"
        DS64_OPSW(0, 2).def = True

        DS64_OPSW(0, 3).description = "Pulse timeout  400ms"
        DS64_OPSW(0, 3).def = True

        DS64_OPSW(0, 4).description = "Pulse timeout  800ms"
        DS64_OPSW(0, 4).def = True

        DS64_OPSW(0, 5).description = "Pulse timeout 1600ms"
        DS64_OPSW(0, 5).def = True
        DS64_OPSW(0, 5).logic_number = 3

        DS64_OPSW(0, 6).description = "At power on (OpSW 06)"
        DS64_OPSW(0, 6).def = True
        ' OpSw 6 and OpSw 8 each feed a combobox row on their own, rows 13 and 14. Neither has
        ' partner switches, unlike the pulse group.
        DS64_OPSW(0, 6).logic_number = 13

        DS64_OPSW(0, 7).description = "Reset function to factory default"
        DS64_OPSW(0, 7).def = True
        DS64_OPSW(0, 7).logic_number = 25

        DS64_OPSW(0, 8).description = "Regular startup delay of 65ms"
        DS64_OPSW(0, 8).def = True
        ' OpSw 8 points at logic row 14, "Startup delay (OpSw 08)".
        DS64_OPSW(0, 8).logic_number = 14

        DS64_OPSW(0, 9).description = "Set static timeout length (16sec)"
        DS64_OPSW(0, 9).def = True
        DS64_OPSW(0, 9).logic_number = 4

        DS64_OPSW(0, 10).description = "Comuter and/or throttle commands accepted"
        DS64_OPSW(0, 10).def = True
        DS64_OPSW(0, 10).logic_number = 24

        DS64_OPSW(0, 11).description = "Run switch routes via wired inputs"
        DS64_OPSW(0, 11).def = True
        DS64_OPSW(0, 11).logic_number = 20

        DS64_OPSW(0, 12).description = "High on either input causes output change"
        DS64_OPSW(0, 12).def = True
        DS64_OPSW(0, 12).logic_number = 18

        DS64_OPSW(0, 13).description = "Enable sensor messages to Loconet"
        DS64_OPSW(0, 13).def = True
        DS64_OPSW(0, 13).logic_number = 16

        DS64_OPSW(0, 14).description = "Loconet command priority over track command"
        DS64_OPSW(0, 14).def = True
        ' OpSw 14 points at logic row 23, "Command Priority (OpSw 14)".
        DS64_OPSW(0, 14).logic_number = 23

        DS64_OPSW(0, 15).description = "Outputs ignores local switch inputs"
        DS64_OPSW(0, 15).def = True
        DS64_OPSW(0, 15).logic_number = 19

        DS64_OPSW(0, 16).description = "Disable routes"
        DS64_OPSW(0, 16).def = True
        DS64_OPSW(0, 16).logic_number = 22

        DS64_OPSW(0, 17).description = "Enable crossing gate function output #1"
        DS64_OPSW(0, 17).def = True
        ' The crossing-gate switches OpSw 17 to 20 point at the even rows 6, 8, 10 and 12,
        ' following logic = 2 × OpSw − 28. For OpSw 19 that is 38 − 28 = 10, the "Output #3
        ' crossing gate" row.
        DS64_OPSW(0, 17).logic_number = 6

        DS64_OPSW(0, 18).description = "Enable crossing gate function output #2"
        DS64_OPSW(0, 18).def = True
        DS64_OPSW(0, 18).logic_number = 8

        DS64_OPSW(0, 19).description = "Enable crossing gate function output #3"
        DS64_OPSW(0, 19).def = True
        DS64_OPSW(0, 19).logic_number = 10

        DS64_OPSW(0, 20).description = "Enable crossing gate function output #4"
        DS64_OPSW(0, 20).def = True
        DS64_OPSW(0, 20).logic_number = 12

        DS64_OPSW(0, 21).description = "Send B1 Sensor messages (instead of B2)"
        DS64_OPSW(0, 21).def = True
        ' This points at logic row 17, "Type of sensor messages sent (OpSw 21)", which pairs with
        ' the B1/B2 choice list.
        DS64_OPSW(0, 21).logic_number = 17



        ' load logic for DS64
        DS64_OPSW_logic(1).description = "Output Settings"
        DS64_OPSW_logic(1).data_type = data_type.header

        ' DS64_OPSW_logic runs from 1 to 34 and has four header rows: 1, 15, 21 and 26. A row
        ' whose description names a switch, such as "(OpSw 09)", is always the row that the named
        ' switch's logic_number points at. Renumbering a row therefore means changing both its
        ' description and that logic_number. No switch points at header, address or route rows.
        DS64_OPSW_logic(2).description = "Type (OpSw 01)"
        DS64_OPSW_logic(2).data_type = data_type.combobox

        DS64_OPSW_logic(3).description = "Pulse length (OpSw 02-05)"
        DS64_OPSW_logic(3).data_type = data_type.combobox

        DS64_OPSW_logic(4).description = "Set static timeout length (16sec)  (OpSw 09)"
        DS64_OPSW_logic(4).data_type = data_type.bool

        ' Each output n, from 1 to 4, takes two adjacent rows: its address at 2n + 3 and its
        ' crossing gate at 2n + 4. Output 3, for example, gets rows 9 and 10.
        DS64_OPSW_logic(5).description = "Output #1 Address"
        DS64_OPSW_logic(5).data_type = data_type.number

        DS64_OPSW_logic(6).description = "Output #1 crossing gate  (OpSw 17)"
        DS64_OPSW_logic(6).data_type = data_type.bool

        DS64_OPSW_logic(7).description = "Output #2 Address"
        DS64_OPSW_logic(7).data_type = data_type.number

        DS64_OPSW_logic(8).description = "Output #2 crossing gate  (OpSw 18)"
        DS64_OPSW_logic(8).data_type = data_type.bool

        DS64_OPSW_logic(9).description = "Output #3 Address"
        DS64_OPSW_logic(9).data_type = data_type.number

        DS64_OPSW_logic(10).description = "Output #3 crossing gate  (OpSw 19)"
        DS64_OPSW_logic(10).data_type = data_type.bool

        DS64_OPSW_logic(11).description = "Output #4 Address"
        DS64_OPSW_logic(11).data_type = data_type.number

        DS64_OPSW_logic(12).description = "Output #4 crossing gate  (OpSw 20)"
        DS64_OPSW_logic(12).data_type = data_type.bool

        DS64_OPSW_logic(13).description = "At power on (OpSw 06)"
        DS64_OPSW_logic(13).data_type = data_type.combobox

        DS64_OPSW_logic(14).description = "Startup delay (OpSw 08)"
        DS64_OPSW_logic(14).data_type = data_type.combobox

        DS64_OPSW_logic(15).description = "Input-Settings"
        DS64_OPSW_logic(15).data_type = data_type.header

        ' The five input rows 16 to 20 are each fed by one switch: OpSw 13, 21, 12, 15 and 11 in
        ' that order. Row 17 is the only combobox among them.
        DS64_OPSW_logic(16).description = "Enable sensor messages to Loconet  (OpSw 13)"
        DS64_OPSW_logic(16).data_type = data_type.bool

        DS64_OPSW_logic(17).description = "Type of sensor messages sent  (OpSw 21)"
        DS64_OPSW_logic(17).data_type = data_type.combobox

        DS64_OPSW_logic(18).description = "Input trigger for inputes  (OpSw 12)"
        DS64_OPSW_logic(18).data_type = data_type.bool

        DS64_OPSW_logic(19).description = "Input Trigger for switches  (OpSw 15)"
        DS64_OPSW_logic(19).data_type = data_type.bool

        DS64_OPSW_logic(20).description = "Input trigger for local routes  (OpSw 11)"
        DS64_OPSW_logic(20).data_type = data_type.bool

        ' The "General" header sits at 21, between "Input trigger for local routes" at 20 and
        ' "Routes disabled" at 22.
        DS64_OPSW_logic(21).description = "General"
        DS64_OPSW_logic(21).data_type = data_type.header

        ' Each of the four rows under "General" is fed by one switch: OpSw 16, 14, 10 and 7. Row
        ' 23 is the only combobox among them.
        DS64_OPSW_logic(22).description = "Routes disabled  (OpSw 16)"
        DS64_OPSW_logic(22).data_type = data_type.bool

        DS64_OPSW_logic(23).description = "Command Priority  (OpSw 14)"
        DS64_OPSW_logic(23).data_type = data_type.combobox

        DS64_OPSW_logic(24).description = "Computer and/or Throttle Commands Accepted  (OpSw 10)"
        DS64_OPSW_logic(24).data_type = data_type.bool

        DS64_OPSW_logic(25).description = "Factory reset  (OpSw 07)"
        DS64_OPSW_logic(25).data_type = data_type.bool

        ' Eight route rows follow this header, Route #1 to #8.
        DS64_OPSW_logic(26).data_type = data_type.header
        DS64_OPSW_logic(26).description = "Routes"

        DS64_OPSW_logic(27).data_type = data_type.route
        ' Route #n sits at row 26 + n, so Route #5 is row 31. Setting data_type before description
        ' here makes no difference, because the two fields are assigned independently.
        DS64_OPSW_logic(27).description = "Route #1"

        DS64_OPSW_logic(28).data_type = data_type.route
        DS64_OPSW_logic(28).description = "Route #2"

        DS64_OPSW_logic(29).data_type = data_type.route
        DS64_OPSW_logic(29).description = "Route #3"

        DS64_OPSW_logic(30).data_type = data_type.route
        DS64_OPSW_logic(30).description = "Route #4"

        DS64_OPSW_logic(31).data_type = data_type.route
        DS64_OPSW_logic(31).description = "Route #5"

        DS64_OPSW_logic(32).data_type = data_type.route
        DS64_OPSW_logic(32).description = "Route #6"

        DS64_OPSW_logic(33).data_type = data_type.route
        DS64_OPSW_logic(33).description = "Route #7"

        DS64_OPSW_logic(34).data_type = data_type.route
        DS64_OPSW_logic(34).description = "Route #8"

        'put variables for PM
        'PM config to default
        PM_OPSW(0, 1).description = "Trip Current Setting (together with OPSW2/9)"
        PM_OPSW(0, 1).def = True

        PM_OPSW(0, 2).description = "Trip Current Setting (together with OPSW1/9)"
        PM_OPSW(0, 2).def = True

        ' Sections repeat every eight switches. Sensitivity pairs are OpSw 3/5, 11/13, 19/21 and
        ' 27/29. Only the second switch of each pair carries a logic_number (4, 7, 10, 13).
        ' Auto-reversing sits on OpSw 6, 14, 22 and 30.
        PM_OPSW(0, 3).description = "Section 1, Short Circuit Detection Sensitivity"
        PM_OPSW(0, 3).def = True

        PM_OPSW(0, 4).description = ""
        PM_OPSW(0, 4).def = False

        PM_OPSW(0, 5).description = "Section 1, Short Circuit Detection Sensitivity"
        ' For section s from 1 to 4, the sensitivity switch with a logic_number is OpSw 8s − 3,
        ' and it points at row 3s + 1. For s = 2 that gives OpSw 13 and row 7.
        PM_OPSW(0, 5).logic_number = 4
        PM_OPSW(0, 5).def = True

        PM_OPSW(0, 6).description = "Section 1, Auto-Reversing"
        ' The auto-reversing switch of section s is OpSw 8s − 2, and it points at row 3s + 2. For
        ' s = 3 that gives OpSw 22 and row 11.
        PM_OPSW(0, 6).logic_number = 5
        PM_OPSW(0, 6).def = True

        PM_OPSW(0, 7).description = ""
        PM_OPSW(0, 7).def = False

        PM_OPSW(0, 8).description = ""
        PM_OPSW(0, 8).def = False

        PM_OPSW(0, 9).description = "Trip Current Setting (together with OPSW1/2)"
        PM_OPSW(0, 9).logic_number = 2
        PM_OPSW(0, 9).def = True

        PM_OPSW(0, 10).description = ""
        PM_OPSW(0, 10).def = False

        PM_OPSW(0, 11).description = "Section 2, Short Circuit Detection Sensitivity"
        PM_OPSW(0, 11).def = True

        PM_OPSW(0, 12).description = ""
        PM_OPSW(0, 12).def = False

        PM_OPSW(0, 13).description = "Section 2, Short Circuit Detection Sensitivity"
        PM_OPSW(0, 13).logic_number = 7
        PM_OPSW(0, 13).def = True

        PM_OPSW(0, 14).description = "Section 2, Auto-Reversing"
        PM_OPSW(0, 14).logic_number = 8
        PM_OPSW(0, 14).def = True

        PM_OPSW(0, 15).description = ""
        PM_OPSW(0, 15).def = False

        PM_OPSW(0, 16).description = ""
        PM_OPSW(0, 16).def = False

        PM_OPSW(0, 17).description = ""
        PM_OPSW(0, 17).def = False

        PM_OPSW(0, 18).description = ""
        PM_OPSW(0, 18).def = False

        PM_OPSW(0, 19).description = "Section 3, Short Circuit Detection Sensitivity"
        PM_OPSW(0, 19).def = True

        PM_OPSW(0, 20).description = ""
        PM_OPSW(0, 20).def = False

        PM_OPSW(0, 21).description = "Section 3, Short Circuit Detection Sensitivity"
        PM_OPSW(0, 21).logic_number = 10
        PM_OPSW(0, 21).def = True

        PM_OPSW(0, 22).description = "Section 3, Auto-Reversing"
        PM_OPSW(0, 22).logic_number = 11
        PM_OPSW(0, 22).def = True

        PM_OPSW(0, 23).description = ""
        PM_OPSW(0, 23).def = False

        PM_OPSW(0, 24).description = ""
        PM_OPSW(0, 24).def = False

        PM_OPSW(0, 25).description = ""
        PM_OPSW(0, 25).def = False

        PM_OPSW(0, 26).description = ""
        PM_OPSW(0, 26).def = False

        PM_OPSW(0, 27).description = "Section 4, Short Circuit Detection Sensitivity"
        PM_OPSW(0, 27).def = True

        PM_OPSW(0, 28).description = ""
        PM_OPSW(0, 28).def = False

        PM_OPSW(0, 29).description = "Section 4, Short Circuit Detection Sensitivity"
        PM_OPSW(0, 29).logic_number = 13
        PM_OPSW(0, 29).def = True

        PM_OPSW(0, 30).description = "Section 4, Auto-Reversing"
        ' Section 4 auto-reversing points at the last PM logic row, 14.
        PM_OPSW(0, 30).logic_number = 14
        PM_OPSW(0, 30).def = True

        'put variable for PM logic

        PM_OPSW_logic(1).description = "Trip Current Setting"
        PM_OPSW_logic(1).data_type = data_type.header

        PM_OPSW_logic(2).description = "Trip Current"
        PM_OPSW_logic(2).data_type = data_type.combobox

        PM_OPSW_logic(3).description = "Section 1"
        PM_OPSW_logic(3).data_type = data_type.header

        PM_OPSW_logic(4).description = "Short Circuit Detection Sensitivity"
        PM_OPSW_logic(4).data_type = data_type.combobox

        PM_OPSW_logic(5).description = "Auto-Reversing"
        PM_OPSW_logic(5).data_type = data_type.bool

        PM_OPSW_logic(6).description = "Section 2"
        PM_OPSW_logic(6).data_type = data_type.header

        PM_OPSW_logic(7).description = "Short Circuit Detection Sensitivity"
        PM_OPSW_logic(7).data_type = data_type.combobox

        PM_OPSW_logic(8).description = "Auto-Reversing"
        PM_OPSW_logic(8).data_type = data_type.bool

        PM_OPSW_logic(9).description = "Section 3"
        PM_OPSW_logic(9).data_type = data_type.header

        PM_OPSW_logic(10).description = "Short Circuit Detection Sensitivity"
        PM_OPSW_logic(10).data_type = data_type.combobox

        PM_OPSW_logic(11).description = "Auto-Reversing"
        PM_OPSW_logic(11).data_type = data_type.bool

        PM_OPSW_logic(12).description = "Section 4"
        PM_OPSW_logic(12).data_type = data_type.header

        PM_OPSW_logic(13).description = "Short Circuit Detection Sensitivity"
        PM_OPSW_logic(13).data_type = data_type.combobox

        PM_OPSW_logic(14).description = "Auto-Reversing"
        PM_OPSW_logic(14).data_type = data_type.bool

        'SE8 config into default
        SE_OPSW(0, 1).description = "SE8F mode operation"
        SE_OPSW(0, 1).def = True
        SE_OPSW(0, 1).logic_number = 7

        ' OpSw 2 alone feeds logic row 2, the combo offering "4 Aspects per Head" or "2 Aspects
        ' per Head".
        SE_OPSW(0, 2).description = "2 Aspects per head"
        SE_OPSW(0, 2).def = True
        SE_OPSW(0, 2).logic_number = 2

        SE_OPSW(0, 3).description = "Head Types for SE8 DRV 1 to 4 (together with OPSW 4/5)"
        SE_OPSW(0, 3).def = True

        SE_OPSW(0, 4).description = "Head Types for SE8 DRV 1 to 4 (together with OPSW 3/5)"
        SE_OPSW(0, 4).def = True

        SE_OPSW(0, 5).description = "Head Types for SE8 DRV 1 to 4 (together with OPSW 3/4)"
        SE_OPSW(0, 5).logic_number = 3
        SE_OPSW(0, 5).def = True

        SE_OPSW(0, 6).description = "Head Types for SE8 DRV 5 to 8 (together with OPSW 7/8)"
        SE_OPSW(0, 6).def = True

        SE_OPSW(0, 7).description = "Head Types for SE8 DRV 5 to 8 (together with OPSW 6/8)"
        SE_OPSW(0, 7).def = True

        SE_OPSW(0, 8).description = "Head Types for SE8 DRV 5 to 8 (together with OPSW 6/7)"
        SE_OPSW(0, 8).def = True
        SE_OPSW(0, 8).logic_number = 4

        ' OpSw 9 and 10 feed the "Indication of 4th Aspect" row 5 together, and only OpSw 10
        ' carries the link.
        SE_OPSW(0, 9).description = "Indication of 4th Aspect (together with OPSW 10)"
        SE_OPSW(0, 9).def = True

        SE_OPSW(0, 10).description = "Indication of 4th Aspect (together with OPSW 9)"
        SE_OPSW(0, 10).def = True
        SE_OPSW(0, 10).logic_number = 5

        SE_OPSW(0, 11).description = "Semaphore mode"
        SE_OPSW(0, 11).def = True
        SE_OPSW(0, 11).logic_number = 8

        SE_OPSW(0, 12).description = ""
        SE_OPSW(0, 12).def = False

        ' OpSw 13 to 15 point at rows 9 to 11 (OpSw − 4), and OpSw 17 to 21 at rows 12 to 16 (OpSw
        ' − 5). The step changes because the empty OpSw 16 has no row. OpSw 18, for instance,
        ' points at 18 − 5 = 13.
        SE_OPSW(0, 13).description = "Disable DS reporting input messages"
        SE_OPSW(0, 13).def = True
        SE_OPSW(0, 13).logic_number = 9

        SE_OPSW(0, 14).description = "Enable SW command from LocoNet (not track packets)"
        SE_OPSW(0, 14).def = True
        SE_OPSW(0, 14).logic_number = 10

        SE_OPSW(0, 15).description = "Disable local switch toggle command"
        SE_OPSW(0, 15).def = True
        SE_OPSW(0, 15).logic_number = 11

        SE_OPSW(0, 16).description = ""
        SE_OPSW(0, 16).def = False

        SE_OPSW(0, 17).description = "Next SW command sets signal control adr range"
        SE_OPSW(0, 17).def = True
        SE_OPSW(0, 17).logic_number = 12

        SE_OPSW(0, 18).description = "Next SW command sets broadcast control adr range"
        SE_OPSW(0, 18).def = True
        SE_OPSW(0, 18).logic_number = 13

        SE_OPSW(0, 19).description = "Next SW command sets semaphore control adr range"
        SE_OPSW(0, 19).def = True
        ' This points at SE logic row 14, "Next SW command sets semaphore control address
        ' range".
        SE_OPSW(0, 19).logic_number = 14

        SE_OPSW(0, 20).description = "Set factory DEFAULT settings, incl. address"
        SE_OPSW(0, 20).def = True
        SE_OPSW(0, 20).logic_number = 15

        ' OpSw 21 is the last described SE switch; all entries after it are empty.
        SE_OPSW(0, 21).description = "Exercise Signal Head Pattern 1 (all heads)"
        SE_OPSW(0, 21).def = True
        SE_OPSW(0, 21).logic_number = 16

        SE_OPSW(0, 22).description = ""
        SE_OPSW(0, 22).def = False

        SE_OPSW(0, 23).description = ""
        SE_OPSW(0, 23).def = False

        SE_OPSW(0, 24).description = ""
        SE_OPSW(0, 24).def = False

        SE_OPSW(0, 25).description = ""
        SE_OPSW(0, 25).def = False

        SE_OPSW(0, 26).description = ""
        SE_OPSW(0, 26).def = False

        SE_OPSW(0, 27).description = ""
        SE_OPSW(0, 27).def = False

        SE_OPSW(0, 28).description = ""
        SE_OPSW(0, 28).def = False

        SE_OPSW(0, 29).description = ""
        SE_OPSW(0, 29).def = False

        SE_OPSW(0, 30).description = ""
        SE_OPSW(0, 30).def = False

        'SE8 logic
        SE_OPSW_logic(1).description = "Head Settings"
        ' SE_OPSW_logic runs from 1 to 16, with headers at 1 and 6. Rows 2 to 5 and row 7 are
        ' combobox rows, and rows 8 to 16 are bool rows. Each non-header row is pointed at by
        ' exactly one SE switch.
        SE_OPSW_logic(1).data_type = data_type.header

        SE_OPSW_logic(2).description = "Aspects per Head"
        SE_OPSW_logic(2).data_type = data_type.combobox

        SE_OPSW_logic(3).description = "Head Types for DRV 1 to 4"
        SE_OPSW_logic(3).data_type = data_type.combobox

        SE_OPSW_logic(4).description = "Head Types for DRV 5 to 8"
        SE_OPSW_logic(4).data_type = data_type.combobox

        SE_OPSW_logic(5).description = "Indication of 4th Aspect"
        SE_OPSW_logic(5).data_type = data_type.combobox

        SE_OPSW_logic(6).description = "Generel Settings"
        SE_OPSW_logic(6).data_type = data_type.header

        SE_OPSW_logic(7).description = "SE8 Mode Operation"
        SE_OPSW_logic(7).data_type = data_type.combobox

        SE_OPSW_logic(8).description = "Semaphore mode"
        SE_OPSW_logic(8).data_type = data_type.bool

        SE_OPSW_logic(9).description = "Disable DS reporting input messages"
        SE_OPSW_logic(9).data_type = data_type.bool

        SE_OPSW_logic(10).description = "Enable SW command from LocoNet (not track packets)"
        SE_OPSW_logic(10).data_type = data_type.bool

        SE_OPSW_logic(11).description = "Disable local switch toggle command"
        SE_OPSW_logic(11).data_type = data_type.bool

        SE_OPSW_logic(12).description = "Next SW command sets signal control address range"
        SE_OPSW_logic(12).data_type = data_type.bool

        SE_OPSW_logic(13).description = "Next SW command sets broadcast control address range"
        SE_OPSW_logic(13).data_type = data_type.bool

        SE_OPSW_logic(14).description = "Next SW command sets semaphore control address range"
        SE_OPSW_logic(14).data_type = data_type.bool

        SE_OPSW_logic(15).description = "Set factory DEFAULT settings"
        SE_OPSW_logic(15).data_type = data_type.bool

        SE_OPSW_logic(16).description = "Exercise Signal Head Pattern 1 (all heads)"
        SE_OPSW_logic(16).data_type = data_type.bool


        'load user adjusted config items
        key = Registry.CurrentUser.OpenSubKey("Software\Loconet-Checker", True)
        ' GetValue returns Nothing for a missing value, and VB compares Nothing as equal to "". So
        ' a missing or empty value takes the Else branch. A present value is converted implicitly
        ' to the variable's type on assignment.
        If key.GetValue("DetectionTime") <> "" Then
            ' For this call to be reached, key must not be Nothing. OpenSubKey returns Nothing
            ' when Software\Loconet-Checker is missing under HKEY_CURRENT_USER, and the GetValue
            ' in the If above would then throw NullReferenceException before either branch runs.
            ' Opening with True asks for write access, so a user without it gets a
            ' SecurityException instead. Each setting is read twice, once for the test and once
            ' for the assignment.
            DedectionTime = key.GetValue("DetectionTime")
        Else
            ' This is the default when DetectionTime is absent or empty.
            DedectionTime = 5
        End If

        ' This uses the same missing-or-empty test as DetectionTime. Here, and for DS64RoutesRead
        ' below, the fallback is True instead of a number.
        If key.GetValue("AutoHWDetection") <> "" Then
            ' The stored text is converted to Boolean on assignment, so it must read as a Boolean
            ' value such as "True" or "False".
            AutoDedection = key.GetValue("AutoHWDetection")
        Else
            AutoDedection = True
        End If

        ' DS64RoutesRead follows the same pattern as AutoHWDetection and also falls back to True.
        If key.GetValue("DS64RoutesRead") <> "" Then
            DS64RoutesRead = key.GetValue("DS64RoutesRead")
        Else
            DS64RoutesRead = True
        End If
        ' This value has no fallback. A missing value assigns Nothing, which gives the variable
        ' the default value of its type.
        DS64FirstTime = key.GetValue("DS64FirstTime")

        ' When a caller has set CommandStationActive, the dialog opens as command-station-only.
        ' Otherwise every device page is loaded.
        If LoconetChecker.CommandStationActive = True Then
            ' Only this path replaces the window title; the Else branch leaves the title as it
            ' was.
            Me.Text = "Command Station Configuration"
            ' The flag is cleared at once, so the next opening shows all pages unless the flag is
            ' set again.
            LoconetChecker.CommandStationActive = False
            ' onlyCommandStation records which path ran. It is set True here and False in the Else
            ' branch, so every load assigns it.
            onlyCommandStation = True
            ' On this path only the command station page is loaded, and none of the other
            ' *_opsw_load calls run. That happens before any tab page is removed.
            DCS_opsw_load()
            ' In both branches the command station page is loaded before its read is started.
            start_read_opsw_DCS()
            ' opsw_DCS_read_only is set only on this path, and only after start_read_opsw_DCS has
            ' been called. The Else branch leaves it unchanged.
            opsw_DCS_read_only = True
            ' Removing index 1 six times drops the six pages after the first, because each removal
            ' shifts the later pages down by one. Only page 0 remains. The tab control must hold
            ' at least seven pages here; with fewer, RemoveAt throws ArgumentOutOfRangeException.
            TabControlSettingsHW.TabPages.RemoveAt(1)
            ' With seven pages at the start, five remain after this second call, and one remains
            ' after the sixth.
            TabControlSettingsHW.TabPages.RemoveAt(1)
            TabControlSettingsHW.TabPages.RemoveAt(1)
            TabControlSettingsHW.TabPages.RemoveAt(1)
            TabControlSettingsHW.TabPages.RemoveAt(1)
            TabControlSettingsHW.TabPages.RemoveAt(1)
        Else
            onlyCommandStation = False
            ' The device pages load in this order. The command station page loads last, and its
            ' read starts only after all of them.
            bdl_opsw_load()
            ds64_opsw_load()
            pm_opsw_load()
            SE_opsw_load()
            CML_opsw_load()
            locoio_opsw_load()

            DCS_opsw_load()
            start_read_opsw_DCS()

        End If

    End Sub

End Class
