''' <summary>
''' Edits DMX timelines in a 256-row grid, where each row holds a time and up to two scene or
''' program calls, and drives the DMXface player that plays them. Load pulls a timeline from the
''' device and shows its used entries. Save compiles the grid back into the timeline chosen in the
''' combo box, sorts it, records an undo step and writes it to the device. A 100 ms timer polls play
''' time, line and status, which feed the time label, the play-line marker and the time stamp given
''' to rows added from the scene/program list. Times are kept in 1/20-second units, and values of
''' 65520 and up mean an empty entry.
''' </summary>
Public Class FrmTIMELINE

	Dim isSHOWN As Boolean = False

	''' <summary>
	''' Number of timelines the combo selection may reach. The Shown handler raises it to 8 on the
	''' pro edition, and CmbLISTE_SelectedIndexChanged clamps IDX_SELECTED to 0..maxTIMELINE-1.
	''' </summary>
	Dim maxTIMELINE = 4

	Dim IDX_SELECTED As Integer = 0			'actual selected timeline to produce output
	Dim IDX_EDITOR As Integer = -1			'actual edited timeline
	Dim EditorHasChanged As Boolean = False	'flag .. editor has contains changes

	''' <summary>
	''' Set by DG_CellMouseDown, which sets -1 on header clicks, and reset to -1 by Load. Ctrl+V
	''' does nothing while it is negative.
	''' </summary>
	Dim CURRENT_ROW As Integer = -1			'actual selected row position in grid, used for commands c/v

	''' <summary>
	''' Stamped with the time of day after each successful poll. ADD_SZENEorPROGRAM subtracts it
	''' from the click time to estimate how far playback has moved since that poll.
	''' </summary>
	Dim TIMERatREQUEST As Double = -1		'time in msek when requesting actual time
	Dim TIMERnow As Double					'time in msek when requesting actual time
	Dim TIMERdelay As Double				'time in msek between actual time and request of time

	Dim DMXfaceREQtime As Integer			'latest requested time by DMXface player
	Dim DMXfaceSTATUS As Integer			'latest requested STATUS by DMXface player
	''' <summary>
	''' Kept non-negative by TxtcOFFSET_Leave and subtracted from the elapsed time in
	''' ADD_SZENEorPROGRAM.
	''' </summary>
	Dim TIMERclickOFFSET As Double = 0		'offset time in msek used when a new line entry by click is created

	Dim DMXfaceNEWtime As Double			'time used to insert a timeline entry while running or stopped

	''' <summary>
	''' Grid row whose time cell the poll timer last selected as the play marker, or -1 when none is
	''' marked. It is kept so the old mark can be removed before a new one is set.
	''' </summary>
	Dim lastMARKEDposition As Integer = -1
	Dim lastLINEcalled As Integer = -1


	''' <summary>
	''' Object numbers filled by OBJECTStoLISTBOX together with lstCHANNELS, so list position n is
	''' read back as OBJ_LISTE(n).
	''' </summary>
	Dim OBJ_LISTE() As UShort


	''' <summary>
	''' Local mirror of play state, set by the poll timer from the device status and by the player
	''' methods. PLAYER_START and PLAYER_STOP use it to ignore repeated requests.
	''' </summary>
	Dim StateIsPlaying As Boolean = False	'Timeline is playing:
	Dim timeold As Double = -1


	Dim TIME_CLICK As Double				'remember click time


	Public Sub New()
		' Dieser Aufruf ist für den Designer erforderlich.
		InitializeComponent()

		' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
		Dim TimeColW As Integer = 220

		With DG

			.Font = New Font("ARIAL", 11, FontStyle.Regular)

			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders

			.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
			.CellBorderStyle = DataGridViewCellBorderStyle.Single
			.GridColor = Color.Black


			.RowHeadersVisible = False
			DG.Rows.Clear()
			DG.Columns.Clear()

			.ColumnCount = 4		 ' TO display into second column...

			'position
			.Columns(0).Name = "Pos."
			.Columns(0).Width = 90
			.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
			.Columns(0).DefaultCellStyle.Font = New Font("ARIAL", 10, FontStyle.Regular)

			'time
			.Columns(1).Name = "Time"
			.Columns(1).Width = 80
			.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
			.Columns(1).DefaultCellStyle.Font = New Font("ARIAL", 11, FontStyle.Bold)

			'call 0
			.Columns(2).Name = "Call 1"
			.Columns(2).Width = TimeColW
			.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

			'call 1
			.Columns(3).Name = "Call 2"
			.Columns(3).Width = TimeColW
			.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

			.Rows.Clear()
			' SHOWtimelineDATA reads DestTimeLine.ENTRY for every grid row, and COMPILE_DATA reads
			' a grid row for every entry, so both rely on the timeline having as many entries as
			' the grid has rows.
			.RowCount = 256
			.Rows(0).Selected = False

		End With

	End Sub

	Private Sub FrmTIMELINE_Shown(sender As Object, e As EventArgs) Handles Me.Shown

		' Publishes this form for other code, which is how REFRESH_TIMELINE can be reached from
		' outside; FormClosing clears the reference again.
		RefToTIMELINEeditor = Me

		tmrREQUEST.Interval = 100
		tmrREQUEST.Enabled = True

		'DESELECT ANY LINE
		CmdDESELECTall_Click(Nothing, Nothing)


		'set if double timelines are possibel
		If DMXFACEconsole.DMXface.DMX_PRO_EDITION Then
			maxTIMELINE = 8
		Else
			maxTIMELINE = 4
		End If


		Dim timeAND0 As UShort() = {16384}

		' The combo is filled with TIMELINE_MAX names, but the selection handler limits the usable
		' index to maxTIMELINE.
		FillTimelineListe()

		CreateTimelineObjectList()

		' Set only here, so LocationChanged stores no window positions from before this point.
		isSHOWN = True

		'show last window position
		SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_TIMELINE)

	End Sub


	Sub FillTimelineListe()

		cmbLISTE.Items.Clear()
		For II As Integer = 0 To DMXFACEconsole.DMXface.TIMELINE_MAX - 1
			' Timeline object numbers start at 16384, so item II names object 16384 + II;
			' REFRESH_TIMELINE reverses this mapping.
			cmbLISTE.Items.Add(OBJECTtoTEXT(16384 + II, False, "", False))
		Next

	End Sub


	Private Sub CmbLISTE_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbLISTE.SelectedIndexChanged


		' The number read from the combo text is 1-based. Subtracting 1 and clamping gives, for
		' example, a parsed 6 with maxTIMELINE 4 → 5 → 3, and a parsed 0 → -1 → 0.
		IDX_SELECTED = ToInteger(cmbLISTE.Text, 0, Integer.MaxValue, 0, True)
		IDX_SELECTED -= 1
		If IDX_SELECTED < 0 Then
			IDX_SELECTED = 0
		End If
		If IDX_SELECTED > (maxTIMELINE - 1) Then
			IDX_SELECTED = maxTIMELINE - 1
		End If
		Label1.Text = "Timeline " & IDX_SELECTED + 1.ToString & " selected"

	End Sub
	''' <summary>
	''' Asks before discarding unsaved edits, then fetches the chosen timeline from the device and
	''' shows it. The grid and IDX_EDITOR change only when the load succeeds.
	''' </summary>
	Private Sub CmdLOAD_Click(sender As System.Object, e As System.EventArgs) Handles cmdLOAD.Click
		Dim RESULT As COMM_ERRORS


		' CHECK IF NON SAVED DATA ARE IN EDITOR

		If EditorHasChanged Then
			If MsgBox("Editor contains non saved changes!", MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then Exit Sub
		End If

		' The rows are about to be rewritten, so the remembered copy/paste row is dropped.
		CURRENT_ROW = -1


		'make a copy from the editors line number when PLAYER_STATUS = no editor number is selected
		RESULT = DMXFACEconsole.DMXface.LOAD_TIMELINE(IDX_SELECTED)

		If RESULT = COMM_ERRORS.OK Then
			SHOWtimelineDATA(DMXFACEconsole.DMXface.TIMELINE(IDX_SELECTED))
		Else
			MsgBox("Problem to load timeline data", MsgBoxStyle.OkOnly)
			Exit Sub
		End If

		'show first line
		DG.FirstDisplayedScrollingRowIndex = 0
		IDX_EDITOR = IDX_SELECTED
		SHOWCHANGED(False)

		Label1.Text = "Editor with timeline  " & IDX_SELECTED + 1.ToString & " data"

	End Sub

	''' <summary>
	''' Redraws the grid when an outside change hits the timeline in the editor. For example, OBJNR
	''' 16386 maps to index 2 and redraws only if IDX_EDITOR is 2. EditorHasChanged is left alone,
	''' so unsaved grid edits are overwritten without a prompt.
	''' </summary>
	Public Sub REFRESH_TIMELINE(OBJNR As UShort)

		If CUShort(OBJNR - 16384) <> IDX_EDITOR Then Exit Sub

		SHOWtimelineDATA(DMXFACEconsole.DMXface.TIMELINE(IDX_EDITOR))

	End Sub

	''' <summary>
	''' Shows only used entries, packed to the top. Entries at 65520 and above are skipped, and each
	''' other entry goes to the next free row JJ, with column 0 holding its entry index II. Row II
	''' is cleared before use, and JJ never exceeds II, so a packed row is written only after it has
	''' been cleared. Example: with only entries 0 and 5 used, rows 0 and 1 show "0" and "5".
	''' </summary>
	Private Sub SHOWtimelineDATA(ByRef DestTimeLine As ClsTIMELINE)
		Dim II As Integer
		Dim JJ As Integer = 0
		Dim COUNTER As Integer = 0


		'CLEAR TABLE
		For II = 0 To DG.Rows.Count - 1
			DG.Rows(II).Cells(0).Value = ""
			DG.Rows(II).Cells(1).Value = ""
			DG.Rows(II).Cells(2).Value = ""
			DG.Rows(II).Cells(3).Value = ""

			If DestTimeLine.ENTRY(II).EVENT_TIME >= 65520 Then Continue For

			COUNTER += 1

			DG.Rows(JJ).Cells(0).Value = II.ToString
			DG.Rows(JJ).Cells(1).Value = GETasTIME(DestTimeLine.ENTRY(II).EVENT_TIME)
			DG.Rows(JJ).Cells(2).Value = OBJECTtoTEXT(DestTimeLine.ENTRY(II).CALL_OBJECTS0, False, "", False)
			DG.Rows(JJ).Cells(3).Value = OBJECTtoTEXT(DestTimeLine.ENTRY(II).CALL_OBJECTS1, False, "", False)

			JJ += 1
		Next


	End Sub


	''' <summary>
	''' Records an undo step before the timeline changes, clears it, rebuilds it from the grid,
	''' redraws the grid from the sorted result and writes it to the device. A failed write is only
	''' reported; the compiled data stays in memory.
	''' </summary>
	Private Sub CompileAndSaveTimeline(ByRef DestTimeLine As ClsTIMELINE)
		Dim RESULT As COMM_ERRORS


		UNDO_Add(CType(ObjectNr.TIMELINE + DestTimeLine.myINDEX, ObjectNr), " Change of ")

		DestTimeLine.Initialize(-1)

		'now compile data and write data to array
		COMPILE_DATA(DestTimeLine)

		'Like string representation
		SHOWtimelineDATA(DestTimeLine)

		RESULT = DMXFACEconsole.DMXface.SAVE_TIMELINE(DestTimeLine.myINDEX)
		If RESULT <> COMM_ERRORS.OK Then
			MsgBox(RESULT.ToString, MsgBoxStyle.OkOnly)
		End If

		Label1.Text = "Timeline " & IDX_SELECTED + 1.ToString & " selected"

	End Sub


	''' <summary>
	''' Rebuilds every entry from the grid row with the same index. Call text that TEXTtoOBJECT
	''' can't resolve (65535) becomes NOTHNG and its cell is blanked, and an entry with no call gets
	''' time 65535. The entries are then sorted, so their order afterwards need not follow grid
	''' order.
	''' </summary>
	Private Sub COMPILE_DATA(ByRef DestTimeLine As ClsTIMELINE)

		Dim JJ As Integer
		' The same 0 and 4096 values CreateTimelineObjectList uses for scenes and programs.
		Dim NOTHING_CALL() As UShort = {0, 4096}
		Dim UINT As UShort = 0


		For JJ = 0 To DestTimeLine.ENTRY.Count - 1
			DestTimeLine.ENTRY(JJ).INITIALIZE()

			' TIME ENTRY
			DestTimeLine.ENTRY(JJ).EVENT_TIME = ReadTIMEentry(DG.Rows(JJ).Cells(1).Value)
			' ReadTIMEentry never returns 65520 itself: filled cells are clamped to 65519 and
			' blank ones give 65535. In practice this test means the time cell held a value.
			If DestTimeLine.ENTRY(JJ).EVENT_TIME <= 65520 Then

				'Convert some stuff ....
				'CALL_OBJ 1:
				UINT = TEXTtoOBJECT(DG.Rows(JJ).Cells(2).Value, DG.Rows(JJ).Cells(2).Value, "", NOTHING_CALL, "S", False)
				If UINT = 65535 Then
					DestTimeLine.ENTRY(JJ).CALL_OBJECTS0 = ObjectNr.NOTHNG
					DG.Rows(JJ).Cells(2).Value = ""
				Else
					DestTimeLine.ENTRY(JJ).CALL_OBJECTS0 = UINT
				End If

				'CALL_OBJ 2:
				UINT = TEXTtoOBJECT(DG.Rows(JJ).Cells(3).Value, DG.Rows(JJ).Cells(3).Value, "", NOTHING_CALL, "S", False)
				If UINT = 65535 Then
					DestTimeLine.ENTRY(JJ).CALL_OBJECTS1 = ObjectNr.NOTHNG
					DG.Rows(JJ).Cells(3).Value = ""
				Else
					DestTimeLine.ENTRY(JJ).CALL_OBJECTS1 = UINT
				End If

			End If

			' IF NO CALLS... THEN DELETE TIME
			If DestTimeLine.ENTRY(JJ).CALL_OBJECTS0 = ObjectNr.NOTHNG And DestTimeLine.ENTRY(JJ).CALL_OBJECTS1 = ObjectNr.NOTHNG Then
				DestTimeLine.ENTRY(JJ).EVENT_TIME = 65535
			End If

		Next

		DestTimeLine.SORTIEREN()

	End Sub

	''' <summary>
	''' Converts seconds text to 1/20-second units, truncating: "12.57" gives Int(251.4) = 251. Null
	''' or blank text returns 65535 (empty). Negatives become 0, and anything from 3276 s up is
	''' clamped to 65519, so a filled cell never reads as empty.
	''' </summary>
	Private Function ReadTIMEentry(indata As String) As Integer

		If IsNothing(indata) Then Return 65535

		indata = indata.Trim()

		If indata = "" Then Return 65535

		Dim SEC As Single = ToSingle(indata, False)

		If SEC < 0 Then SEC = 0

		SEC = Int(SEC * 20)

		If SEC >= 65520 Then SEC = 65519

		Return SEC

	End Function


	''' <summary>
	''' Writes the grid into the timeline chosen in the combo box, whichever timeline it was loaded
	''' from, and from then on treats that one as the edited timeline.
	''' </summary>
	Private Sub CmdSAVE_Click(sender As System.Object, e As System.EventArgs) Handles cmdSAVE.Click


		'make a copy from the editors line number when PLAYER_STATUS = no editor number is selected
		CompileAndSaveTimeline(DMXFACEconsole.DMXface.TIMELINE(IDX_SELECTED))
		IDX_EDITOR = IDX_SELECTED
		SHOWCHANGED(False)


	End Sub




	''' <summary>
	''' Polls the device every 100 ms for time, line and status. Status 0 means stopped; any other
	''' value is the 1-based number of the playing timeline. It shows yellow when that timeline is
	''' the one in the editor and red otherwise, and only in the yellow case is the playing line's
	''' time cell selected as a marker.
	''' </summary>
	Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles tmrREQUEST.Tick
		Dim RESULT As COMM_ERRORS

		RESULT = DMXFACEconsole.DMXface.TIMELINE_GETTIME(DMXfaceREQtime, lastLINEcalled, DMXfaceSTATUS)


		If RESULT = COMM_ERRORS.OK Then
			' Stamped only on a successful poll, so a failed poll lengthens the delay that
			' ADD_SZENEorPROGRAM adds while playing.
			TIMERatREQUEST = Now.TimeOfDay.TotalMilliseconds
			lbTIME.Text = GETasTIME(DMXfaceREQtime) & " sec."
		End If


		If DMXfaceSTATUS = 0 Then
			lbSTATUS.Text = "Timeline stopped"
			lbSTATUS.ForeColor = Color.White
			StateIsPlaying = False


		Else
			'STANDARD COMM_ERRORS.OK : OR TEST IN NEXT SECTION:
			lbSTATUS.Text = "Playing timeline " & DMXfaceSTATUS

			If IDX_EDITOR = DMXfaceSTATUS - 1 Then
				lbSTATUS.ForeColor = Color.Yellow
			Else
				lbSTATUS.ForeColor = Color.Red
			End If
			StateIsPlaying = True

		End If

		'SET MARKER ON CURRENT LINE IF EDITOR ALSO PLAYS ANOTHER ONE
		If IDX_EDITOR <> DMXfaceSTATUS - 1 Then
			If lastMARKEDposition >= 0 Then
				DG.Rows(lastMARKEDposition).Cells(1).Selected = False
				lastMARKEDposition = -1
			End If
			Exit Sub
		End If

		' now mark line:
		If lastMARKEDposition = lastLINEcalled Then Exit Sub

		If lastMARKEDposition >= 0 Then
			DG.Rows(lastMARKEDposition).Cells(1).Selected = False
		End If

		'now mark line
		If lastLINEcalled < DG.Rows.Count And lastLINEcalled >= 0 Then
			DG.Rows(lastLINEcalled).Cells(1).Selected = True
			lastMARKEDposition = lastLINEcalled
		End If

	End Sub

	Private Sub CmdRESET_Click(sender As System.Object, e As System.EventArgs) Handles cmdRESET.Click
		PLAYER_RESET(True)
	End Sub

	Private Sub CmdSTART_Click(sender As System.Object, e As System.EventArgs) Handles cmdSTART.Click
		PLAYER_START(True)
	End Sub

	Private Sub CmdSTOP_Click(sender As System.Object, e As System.EventArgs) Handles cmdSTOP.Click
		PLAYER_STOP(True)
	End Sub

	Private Sub FrmTIMELINE_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

		' Stops polling and withdraws the form reference before the form goes away.
		tmrREQUEST.Enabled = False
		RefToTIMELINEeditor = Nothing

	End Sub


	''' <summary>
	''' Clamps seconds at 3276 and converts them to 1/20-second units: 12.5 s gives 250, and
	''' anything above 3276 gives 65520. The Double is rounded when it is stored in the Integer.
	''' </summary>
	Public Sub PLAYER_CHANGE_POSITION(ByVal newTIME As Double)
		Dim NEWVALUE As Integer

		If newTIME > 3276 Then newTIME = 3276

		NEWVALUE = newTIME * 20

		DMXFACEconsole.DMXface.TIMELINE_SETTIME(NEWVALUE)

	End Sub



	''' <summary>
	''' Does nothing unless playing. With STOP_EXTERN the open media player is stopped as well; the
	''' buttons pass True, while calls using the default don't reach the media player.
	''' </summary>
	Public Sub PLAYER_STOP(Optional ByVal STOP_EXTERN As Boolean = False)

		If StateIsPlaying = False Then Exit Sub
		DMXFACEconsole.DMXface.TIMELINE_STOP()
		StateIsPlaying = False

		If STOP_EXTERN Then
			If IsNothing(RefToMEDIA_PLAYER) = False Then
				RefToMEDIA_PLAYER.PLAYER_STOP()
			End If
		End If

		SHOWCHANGED(False)

	End Sub


	''' <summary>
	''' Starts the timeline chosen in the combo box, which need not be the one in the editor.
	''' </summary>
	Public Sub PLAYER_START(Optional ByVal START_EXTERN As Boolean = False)
		If StateIsPlaying Then Exit Sub
		DMXFACEconsole.DMXface.TIMELINE_START(IDX_SELECTED)
		StateIsPlaying = True

		If START_EXTERN Then
			If IsNothing(RefToMEDIA_PLAYER) = False Then
				RefToMEDIA_PLAYER.PLAYER_START()
			End If
		End If

	End Sub

	''' <summary>
	''' Unlike start and stop, it resets even when stopped. With RESET_EXTERN the media player is
	''' reset too and all grid row selections are cleared.
	''' </summary>
	Public Sub PLAYER_RESET(Optional ByVal RESET_EXTERN As Boolean = False)
		StateIsPlaying = False
		DMXFACEconsole.DMXface.TIMELINE_RESET()

		If RESET_EXTERN Then
			If IsNothing(RefToMEDIA_PLAYER) = False Then
				RefToMEDIA_PLAYER.PLAYER_RESET()
			End If
			CmdDESELECTall_Click(Nothing, Nothing)
		End If

		SHOWCHANGED(False)

	End Sub

	''' <summary>
	''' Renders 1/20-second units as seconds with four integer digits and two decimals, so 250 gives
	''' "0012.50". The decimal mark follows the current culture.
	''' </summary>
	Public Function GETasTIME(ByVal TIMEDATA As Integer) As String


		GETasTIME = Format(TIMEDATA / 20, "0000.00")

	End Function


	''' <summary>
	''' Picks the object filter from the radio buttons: {0} for scenes, {4096} for programs, Nothing
	''' if neither is checked. It then refills lstCHANNELS and OBJ_LISTE together, also filtered by
	''' the text box.
	''' </summary>
	Private Sub CreateTimelineObjectList()
		Dim TIMELINE_SELECTION() As UShort = Nothing

		If rbSCENES.Checked Then ReDim TIMELINE_SELECTION(0)

		If rbPROGRAMS.Checked Then TIMELINE_SELECTION = {4096}

		lstCHANNELS.Items.Clear()
		ReDim OBJ_LISTE(-1)


		OBJECTStoLISTBOX(lstCHANNELS, TIMELINE_SELECTION, txtFILTER.Text, "", OBJ_LISTE)


	End Sub


	''' <summary>
	''' A click in the list both adds a grid row and calls that scene or program on the device.
	''' </summary>
	Private Sub LstCHANNELS_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles lstCHANNELS.SelectedIndexChanged
		If lstCHANNELS.SelectedIndex < 0 Then Exit Sub

		ADD_SZENEorPROGRAM(lstCHANNELS.SelectedIndex, True)
	End Sub


	''' <summary>
	''' Adds the list entry at INDEX as call 1 of the first free grid row, stamped with the current
	''' play time. A row is free when its time cell is null, "" or "Empty"; if no row is free,
	''' nothing is added.
	''' </summary>
	Public Sub ADD_SZENEorPROGRAM(INDEX As Integer, withSZENEcall As Boolean)
		Dim FOUND As Boolean = False
		Dim LASTROW As Integer

		TIMERnow = Now.TimeOfDay.TotalMilliseconds
		TIMERdelay = TIMERnow - TIMERatREQUEST


		'GET LAST CLICK TIME
		'IF RUNNING & TIMELINE GOT SIGNAL DATA
		If DMXfaceSTATUS = 0 Then

			'IDLE -TIMELINE DATA ARE STRING REP. IN GRID
			DMXfaceNEWtime = DMXfaceREQtime

		Else
			' The polled position is in 1/20 s units. While playing, the time since the last
			' successful poll, minus the click offset, is added in. Example: position 200, delay
			' 80 ms, offset 20 ms gives (10000 + 80 - 20) / 50 = 201.2.
			DMXfaceNEWtime = (DMXfaceREQtime * 50)
			DMXfaceNEWtime = (DMXfaceNEWtime + TIMERdelay - TIMERclickOFFSET) / 50
		End If

		' SEARCH FOR EMPTY LINE

		For LASTROW = 0 To DG.Rows.Count - 1
			' The null test comes first because unwritten grid cells hold Nothing.
			If IsNothing(DG.Rows(LASTROW).Cells(1).Value) Then
				FOUND = True
				Exit For
			End If
			If DG.Rows(LASTROW).Cells(1).Value = "" Or DG.Rows(LASTROW).Cells(1).Value = "Empty" Then
				FOUND = True
				Exit For
			End If
		Next

		If FOUND = False Then
			MsgBox("All etries used!", MsgBoxStyle.OkOnly)
			Exit Sub
		End If

		' Column 2 gets the list box text, which COMPILE_DATA later converts back to an object
		' number.
		DG.Rows(LASTROW).Cells(1).Value = GETasTIME(DMXfaceNEWtime)
		DG.Rows(LASTROW).Cells(2).Value = lstCHANNELS.Items(INDEX)

		' JUMP TO SZENE // PROGRAM:
		If withSZENEcall Then
			' With withSZENEcall the object is also called on the device right away, whether
			' playing or not.
			DMXFACEconsole.DMXface.CALL_OLD(OBJECTtoCALLold(OBJ_LISTE(INDEX), 255))
		End If


		' Once past row 20, scrolls so the new row sits about 20 rows below the top and stays in
		' view.
		If LASTROW > 20 Then DG.FirstDisplayedScrollingRowIndex = LASTROW - 20

		SHOWCHANGED(True)

	End Sub

	Private Sub RbSCENES_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbSCENES.CheckedChanged


		CreateTimelineObjectList()


	End Sub
	Private Sub RbPROGRAMS_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbPROGRAMS.CheckedChanged


		CreateTimelineObjectList()

	End Sub


	Private Sub TxtFILTER_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtFILTER.TextChanged

		lstCHANNELS.Items.Clear()
		CreateTimelineObjectList()

	End Sub


	''' <summary>
	''' Blanks every grid row, numbering column 0 from 1, and marks the editor changed. The device
	''' keeps its timeline until Save.
	''' </summary>
	Private Sub CmdCANCEL_Click(sender As System.Object, e As System.EventArgs) Handles cmdCANCEL.Click
		Dim LINE As Integer

		For LINE = 0 To DG.Rows.Count - 1
			DG.Rows(LINE).Cells(0).Value = (LINE + 1).ToString
			DG.Rows(LINE).Cells(1).Value = ""
			DG.Rows(LINE).Cells(2).Value = ""
			DG.Rows(LINE).Cells(3).Value = ""
		Next
		DG.FirstDisplayedScrollingRowIndex = 0
		SHOWCHANGED(True)

	End Sub

	Private Sub CmdSELECTall_Click(sender As System.Object, e As System.EventArgs) Handles cmdSELECTall.Click
		Dim LASTROW As Integer

		For LASTROW = 0 To DG.Rows.Count - 1
			' Any filled time cell reads below 65535, because ReadTIMEentry clamps to 65519, so
			' this selects the time cells of all rows that have a time.
			If ReadTIMEentry(DG.Rows(LASTROW).Cells(1).Value) < 65535 Then
				DG.Rows(LASTROW).Cells(1).Selected = True
			Else
				DG.Rows(LASTROW).Cells(1).Selected = False
			End If
		Next

	End Sub


	Private Sub CmdDESELECTall_Click(sender As System.Object, e As System.EventArgs) Handles cmdDESELECTall.Click
		Dim LASTROW As Integer

		For LASTROW = 0 To DG.Rows.Count - 1
			DG.Rows(LASTROW).Selected = False
		Next

	End Sub


	Private Sub CmdPLUS100_Click(sender As System.Object, e As System.EventArgs) Handles cmdPLUS100.Click
		SetOFFSETtoSELECTED(100)
	End Sub
	Private Sub CmdPLUS50_Click(sender As System.Object, e As System.EventArgs) Handles cmdPLUS50.Click
		SetOFFSETtoSELECTED(50)
	End Sub
	Private Sub CmdMINUS50_Click(sender As System.Object, e As System.EventArgs) Handles cmdMINUS50.Click
		SetOFFSETtoSELECTED(-50)
	End Sub
	Private Sub CmdMINUS100_Click(sender As System.Object, e As System.EventArgs) Handles cmdMINUS100.Click
		SetOFFSETtoSELECTED(-100)
	End Sub
	''' <summary>
	''' Blank input, or text CSng can't convert, does nothing. A positive value moves the selected
	''' times later.
	''' </summary>
	Private Sub CmdOFFSET_Click(sender As System.Object, e As System.EventArgs) Handles cmdOFFSET.Click
		Dim Offset As String
		Dim IOFFSET As Double

		Offset = InputBox("Enter time (msek) offset to apply", "Move timeline", "0")
		If Offset = "" Then Exit Sub

		Try
			IOFFSET = CSng(Offset)
		Catch ex As Exception
			Exit Sub
		End Try

		SetOFFSETtoSELECTED(IOFFSET)

	End Sub


	''' <summary>
	''' Shifts the times of rows whose time cell is selected by offTIME milliseconds, in the grid
	''' only. Dividing by 50 gives 1/20-second units, and adding to the Integer rounds: 75 ms is 1.5
	''' units, so time 200 becomes 201.5 and is stored as 202. Results stay within 0..65519, and
	''' blank times are skipped.
	''' </summary>
	Private Sub SetOFFSETtoSELECTED(offTIME As Double)
		Dim LASTROW As Integer
		Dim LASTTIME As Integer
		Dim COUNTER As Integer = 0

		offTIME /= 50

		For LASTROW = 0 To DG.Rows.Count - 1
			If Not DG.Rows(LASTROW).Cells(1).Selected Then Continue For

			LASTTIME = ReadTIMEentry(DG.Rows(LASTROW).Cells(1).Value)
			If LASTTIME >= 65520 Then Continue For

			LASTTIME += offTIME
			If LASTTIME < 0 Then LASTTIME = 0
			If LASTTIME >= 65520 Then LASTTIME = 65519

			DG.Rows(LASTROW).Cells(1).Value = GETasTIME(LASTTIME)

			COUNTER += 1
		Next

		' The editor is marked changed only if at least one time moved.
		If COUNTER > 0 Then SHOWCHANGED(True)
	End Sub


	'Show Delay of each line: # = 0- 60000 ms
	Private Sub CmdSHOWdelay_Click(sender As System.Object, e As System.EventArgs) Handles cmdSHOWdelay.Click
		' For each row where it and the row above both have a time, writes the gap into column 0
		' in milliseconds: times 200 and 230 give 30 units, shown as "1500msec". A row after a
		' blank row keeps its old text.
		Dim LASTROW As Integer
		Dim LASTTIME As Integer
		Dim LASTTIME1 As Integer
		Dim TimeDATA As Integer


		For LASTROW = 0 To DG.Rows.Count - 2
			LASTTIME = ReadTIMEentry(DG.Rows(LASTROW).Cells(1).Value)
			LASTTIME1 = ReadTIMEentry(DG.Rows(LASTROW + 1).Cells(1).Value)
			If LASTTIME < 65520 AndAlso LASTTIME1 < 65520 Then
				TimeDATA = LASTTIME1 - LASTTIME
				DG.Rows(LASTROW + 1).Cells(0).Value = CStr(TimeDATA * 50) & "msec"
			End If
		Next


	End Sub


	Private Sub CmdOPENMEDIA_Click(sender As System.Object, e As System.EventArgs) Handles cmdOPENMEDIA.Click
		FrmMEDIA_PLAYER.Show()
	End Sub


	''' <summary>
	''' Text that can't be converted falls back to 0, and negative values are made positive, so the
	''' offset is always subtracted. The text box is then rewritten with the stored value.
	''' </summary>
	Private Sub TxtcOFFSET_Leave(sender As Object, e As System.EventArgs) Handles txtcOFFSET.Leave


		Try
			TIMERclickOFFSET = txtcOFFSET.Text
		Catch ex As Exception
			TIMERclickOFFSET = 0
		End Try

		If TIMERclickOFFSET < 0 Then TIMERclickOFFSET *= -1.0

		txtcOFFSET.Text = TIMERclickOFFSET.ToString

	End Sub


	''' <summary>
	''' Asks for a time in seconds and seeks both the device and any open media player. Commas
	''' become points because Val reads only a point as the decimal mark, and text Val can't read
	''' gives 0. The static variable offers the last accepted input as the next default.
	''' </summary>
	Private Sub LbTIME_Click(sender As System.Object, e As System.EventArgs) Handles lbTIME.Click
		Dim INDATA As String
		Dim IMPORT As Double
		Static lastentered As String

		INDATA = InputBox("Jump to timepoint", "Set time", lastentered)
		If INDATA = "" Then Exit Sub

		'Make sure always being US Format
		INDATA = Replace(INDATA.Trim(), ",", ".")

		Try
			IMPORT = Val(INDATA)
			PLAYER_CHANGE_POSITION(IMPORT)
			If IsNothing(RefToMEDIA_PLAYER) = False Then RefToMEDIA_PLAYER.PLAYER_CHANGE_POSITION(INDATA)
			lastentered = INDATA

		Catch ex As Exception

		End Try

	End Sub


	''' <summary>
	''' Shows the save button yellow while the editor holds unsaved edits and green otherwise. Load
	''' uses EditorHasChanged to ask before discarding those edits.
	''' </summary>
	Private Sub SHOWCHANGED(Optional ByVal CHANGEstate As Boolean = Nothing)

		'show that editor has non saved changes - colors etc
		If IsNothing(CHANGEstate) = False Then
			EditorHasChanged = CHANGEstate
		End If


		If EditorHasChanged Then
			cmdSAVE.BackgroundImage = My.Resources.Button_Gelb
			Label1.Text = "Editor with edited timeline " & IDX_EDITOR + 1
		Else
			cmdSAVE.BackgroundImage = My.Resources.Button_Grün
		End If

	End Sub
	
	Private Sub DG_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellEndEdit

		SHOWCHANGED(True)


	End Sub

	''' <summary>
	''' Clicking a time cell seeks the device to that time and passes the same text to the media
	''' player, using the same comma-to-point step and Val as LbTIME_Click.
	''' </summary>
	Private Sub DG_CellClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick


		Dim TEXT As String
		Dim CALLobjNR As Double

		'PLAY POSITION?
		If e.ColumnIndex = 1 Then
			TEXT = DG.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
			If TEXT <> "" Then

				'Make sure always being US Format
				TEXT = Replace(TEXT.Trim(), ",", ".")

				Try
					CALLobjNR = Val(TEXT)
					PLAYER_CHANGE_POSITION(CALLobjNR)
					If IsNothing(RefToMEDIA_PLAYER) = False Then RefToMEDIA_PLAYER.PLAYER_CHANGE_POSITION(TEXT)
				Catch ex As Exception

				End Try

			End If
		End If

	End Sub

	Private Sub FrmTIMELINE_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

		'SPACE : start / stop; not typed into the grid, where it would open the cell and blank it
		If e.KeyCode = Keys.Space Then
			e.SuppressKeyPress = True
			If StateIsPlaying = False Then
				CmdSTART_Click(Nothing, Nothing)
				Exit Sub
			End If
			CmdSTOP_Click(Nothing, Nothing)
		End If

	End Sub


	''' <summary>
	''' Delete blanks every selected cell in columns 1 to 3; column 0 is left because COMPILE_DATA
	''' doesn't read it. Rows with a blank time become unused entries on the next Save.
	''' </summary>
	Private Sub DG_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
		Dim ROW As Integer
		Dim COL As Integer

		If e.KeyCode = Keys.Delete Then

			For ROW = 0 To DG.Rows.Count - 1
				For COL = 1 To 3
					If DG.Rows(ROW).Cells(COL).Selected Then
						DG.Rows(ROW).Cells(COL).Value = ""
					End If
				Next
			Next
			SHOWCHANGED(True)

		End If


	End Sub


	''' <summary>
	''' Records the pressed row for copy and paste, with header clicks giving -1. When stopped and
	''' chkCALL is checked, pressing a call cell triggers that scene or program on the device;
	''' OBJECTtoCALLold results of 0 or less are not sent.
	''' </summary>
	Private Sub DG_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DG.CellMouseDown
		Dim RESULT As COMM_ERRORS
		Dim TEXT As String = ""
		Dim CALLold As Integer
		Dim CALLclick As ObjectNr

		CURRENT_ROW = e.RowIndex

		If e.RowIndex < 0 Then Exit Sub
		If StateIsPlaying Or chkCALL.Checked = False Then Exit Sub
		If e.ColumnIndex < 2 Or e.ColumnIndex > 3 Then Exit Sub

		CALLclick = TEXTtoOBJECT(DG.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, TEXT, "", ALLOW_SCENE_PROG, "", False)
		CALLold = OBJECTtoCALLold(CALLclick, 0)
		If CALLold > 0 Then
			RESULT = DMXFACEconsole.DMXface.CALL_OLD(CALLold)
		End If

	End Sub


	''' <summary>
	''' Runs a case-insensitive substring search over both call columns. Each row's selection is
	''' cleared first and matching cells are selected, so a following Delete acts on them.
	''' </summary>
	Private Sub CmdFIND_Click(sender As System.Object, e As System.EventArgs) Handles cmdFIND.Click
		Dim STEXT As String
		Dim DGSTRING As String
		Dim COUNTER As Integer = 0
		Dim I As Integer

		STEXT = InputBox("Search for", "Find Szene or Program")
		STEXT = STEXT.ToUpper

		For I = 0 To DG.Rows.Count - 1
			DG.Rows(I).Selected = False

			DGSTRING = DG.Rows(I).Cells(2).Value
			If DGSTRING <> "" Then
				DGSTRING = DGSTRING.ToUpper
				If InStr(DGSTRING, STEXT) Then
					DG.Rows(I).Cells(2).Selected = True
					COUNTER += 1
				End If
			End If

			DGSTRING = DG.Rows(I).Cells(3).Value
			If DGSTRING <> "" Then
				DGSTRING = DGSTRING.ToUpper
				If InStr(DGSTRING, STEXT) Then
					DG.Rows(I).Cells(3).Selected = True
					COUNTER += 1
				End If
			End If

		Next

		If COUNTER = 0 Then
			MsgBox("Item " & STEXT & " not found in the timeline calls", MsgBoxStyle.Information)
		End If

	End Sub

	''' <summary>
	''' Stores every move in the user settings once the form has been shown.
	''' </summary>
	Private Sub FrmTIMELINE_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged

		If Not isSHOWN Then Exit Sub

		My.Settings.frmLOCATION_TIMELINE = Me.Location

	End Sub

	''' <summary>
	''' Ctrl+Z opens the undo window. Ctrl+C copies, for each row with a selected cell in columns 0
	''' to 2, its time and call 1 as two lines under a "DATA-TIMEL:" header; call 2 is not copied.
	''' With nothing selected, the row in CURRENT_ROW is used.
	''' </summary>
	Private Sub FrmTIMELINE_KeyDown_1(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
		'UNDO : Strg-Z
		If e.KeyCode = Keys.Z And e.Control Then
			FrmDMXFACE.UNDO_FORM_SHOW(Nothing, Nothing)
			Exit Sub
		End If


		If e.Control Then

			'COPY -> CLIPBOARD
			If e.KeyCode = Keys.C Then
				Dim COPYDATA As String = ""
				Dim SELECTED As Boolean = False
				Dim LINE As Integer
				Dim COL As Integer

				For LINE = 0 To DG.Rows.Count - 1
					For COL = 0 To 2
						If DG.Rows(LINE).Cells(COL).Selected Then
							SELECTED = True
							Exit For
						End If
					Next

					If SELECTED Then
						If COPYDATA <> "" Then COPYDATA &= vbCrLf
						COPYDATA &= DG.Rows(LINE).Cells(1).Value & vbCrLf
						COPYDATA &= DG.Rows(LINE).Cells(2).Value
						SELECTED = False
					End If
				Next

				'nothing selected then copy actual highlighted entry
				If COPYDATA = "" Then
					If CURRENT_ROW >= 0 Then
						COPYDATA &= DG.Rows(CURRENT_ROW).Cells(1).Value & vbCrLf
						COPYDATA &= DG.Rows(CURRENT_ROW).Cells(2).Value
					End If
				End If

				If COPYDATA <> "" Then
					COPYDATA = "DATA-TIMEL:" & vbCrLf & COPYDATA
					Clipboard.Clear()
					Clipboard.SetText(COPYDATA)
					e.SuppressKeyPress = True
				End If

			End If


			'CLIPBOARD -> DATA_GRID
			If e.KeyCode = Keys.V Then

				' Ctrl+V takes clipboard text containing "DATA-TIMEL:" and writes it as
				' time/call-1 pairs into rows from CURRENT_ROW downward, overwriting them and
				' stopping at the last row.
				If CURRENT_ROW < 0 Then Exit Sub


				Dim DEQUEUE As String = Clipboard.GetText()
				Dim TEXT As Boolean
				Dim MAXCOUNT As Integer
				Dim indata() As String
				Dim JJ As Integer
				Dim NEWROW As Integer


				'check if cv correct data

				TEXT = InStr(DEQUEUE, "DATA-TIMEL:")

				If TEXT Then


					' Splitting on CR leaves the header in part 0, followed by pairs of time then
					' call. Header plus two rows gives 5 parts and MAXCOUNT 4, so JJ runs 1 and 3
					' and reads parts 1–2 and 3–4.
					indata = DEQUEUE.Split(vbCr)
					MAXCOUNT = indata.Length - 1

					NEWROW = CURRENT_ROW

					For JJ = 1 To MAXCOUNT - 1 Step 2
						If NEWROW >= DG.Rows.Count Then Exit For
						DG.Rows(NEWROW).Cells(1).Value = indata(JJ)
						DG.Rows(NEWROW).Cells(2).Value = indata(JJ + 1)
						NEWROW += 1
					Next
					SHOWCHANGED(True)

				End If

				' The key press is consumed even when the clipboard held other text.
				e.SuppressKeyPress = True

			End If
		End If

	End Sub

	''' <summary>
	''' Compiles the grid into a scratch timeline with index 255 and puts its setup-string form on
	''' the clipboard. COMPILE_DATA also blanks call cells it can't resolve, so the grid may change,
	''' but nothing is saved.
	''' </summary>
	Private Sub CmdCopy_Click(sender As System.Object, e As System.EventArgs) Handles CmdCopy.Click
		Dim Atimeline As New ClsTIMELINE
		Dim COPYDATA As String

		Atimeline.Initialize(255)

		COMPILE_DATA(Atimeline)

		Clipboard.Clear()
		COPYDATA = DMXFACEconsole.DMXface.CreateSetupStringFromTimeline(Atimeline, False)
		Clipboard.SetText(COPYDATA)

	End Sub

	''' <summary>
	''' Takes clipboard text containing "TML", parses it into a scratch timeline and shows it in the
	''' grid as unsaved edits. The device is written only on Save.
	''' </summary>
	Private Sub CmdPASTE_Click(sender As System.Object, e As System.EventArgs) Handles cmdPASTE.Click
		Dim DEQUEUE As String = Clipboard.GetText()
		Dim TEXT As Boolean
		Dim POSITION As Integer
		Dim ATEXT As String = Nothing


		TEXT = InStr(DEQUEUE, "TML")

		If TEXT Then
			Dim Atimeline As New ClsTIMELINE
			Atimeline.Initialize(255)
			POSITION = 0
			DMXFACEconsole.DMXface.CreateTimelineFromSetupString(DEQUEUE, POSITION, Atimeline, ATEXT)
			SHOWtimelineDATA(Atimeline)
			SHOWCHANGED(True)
		End If

	End Sub

End Class
