' Edits the device's trigger table through a working copy, shows it as an owner-drawn list, and
' lists every trigger that uses one chosen feature. Load adapts the controls to the firmware
' version and the second serial port mode, fills WorkBuff through LOAD_DATA, then draws the list
' and an empty overview. A list click sets currINDEX, fills the editor through SHOW_TRIGGER_DATA
' and rebuilds the overview in lastOVERviewMODE. Edits go to WorkBuff, not the device copies;
' HasChanged or a differing name marks an entry yellow. WorkBuff must be filled before the list or
' overview routines run, because both index it.
Option Strict Off
Option Explicit On

Partial Public Class FrmTRIGGERnew
	Inherits Form

	''' <summary>
	''' Declared WithEvents so that Handles clauses elsewhere in the class can bind to events of
	''' these forms.
	''' </summary>
	Private WithEvents IR_CAPTURE As frmIR_CMD
	Private WithEvents SCENESETUP As FrmOverviewAndText


#Region "Form"
	Private Sub FrmTRIGGERnew_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
		Dim i As Integer
		' MaxBYTES is the highest array index, so 9 gives 10 byte rows and 15 gives 16 rows.
		Dim MaxBYTES As Integer = 9

		SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_TRIGGER)

		' Below firmware 5.03 the IR repetition option is hidden; in every case it starts
		' unchecked until a trigger is shown.
		If DMXFACEconsole.DMXface.Version < 5.03F Then
			chkIRrepitition.Visible = False
			chkIRrepitition.Checked = False
		Else
			chkIRrepitition.Visible = True
			chkIRrepitition.Checked = False
		End If


		If DMXFACEconsole.DMXface.Version >= 5.12F Then MaxBYTES = 15
		' ReDim takes the upper bound, so each array holds MaxBYTES + 1 entries, one per row built
		' below.
		ReDim txtRS232byte(MaxBYTES)
		ReDim lbRS232byte(MaxBYTES)

		Dim OFFSETy As Integer = 20

		' Each row is a clone of the template label and textbox, shifted down 20 pixels per index;
		' for example, index 3 sits 60 pixels below the template. All the textboxes share one set
		' of Leave, Click and KeyDown handlers, so those handlers have to tell rows apart by
		' sender.
		For i = 0 To MaxBYTES
			lbRS232byte(i) = New Label
			Call CopyLABEL(dlbRS232byte, lbRS232byte(i), pnlRS232, i.ToString, "Byte " & (i + 1).ToString)
			lbRS232byte(i).Location = New Point(dlbRS232byte.Location.X, dlbRS232byte.Location.Y + (i * OFFSETy))

			txtRS232byte(i) = New TextBox
			Call CopyTEXTBOX(dtxtRS232, txtRS232byte(i), pnlRS232, i.ToString, "")
			txtRS232byte(i).Location = New Point(dtxtRS232.Location.X, dtxtRS232.Location.Y + (i * OFFSETy))
			AddHandler txtRS232byte(i).Leave, AddressOf TxtRS232byte0_Leave
			AddHandler txtRS232byte(i).Click, AddressOf TxtRS232byte0_Click
			AddHandler txtRS232byte(i).KeyDown, AddressOf DtxtRS232_KeyDown

		Next i

		' Arrays index the four scene fields and the seven day boxes, Monday first, so that loops
		' such as the day reset in SHOW_TRIGGER_DATA can address them by number.
		txtSZENE(0) = txtCALL1
		txtSZENE(1) = txtCALL2
		txtSZENE(2) = txtCALL3
		txtSZENE(3) = txtCALL4

		chkDAYS(0) = chkMO
		chkDAYS(1) = chkDI
		chkDAYS(2) = chkMI
		chkDAYS(3) = chkDO
		chkDAYS(4) = chkFR
		chkDAYS(5) = chkSA
		chkDAYS(6) = chkSO

		cmbMIDIaktion.Items.Clear()
		cmbMIDIaktion.Items.Add("Note on")
		cmbMIDIaktion.Items.Add("Note off")
		cmbMIDIaktion.Items.Add("Program change")

		cmbMIDIchannel.Items.Clear()
		' Adds entries "CH 1" to "CH 16" at indexes 0 to 15, followed by "ALL channels" at index
		' 16.
		For i = 1 To 16
			cmbMIDIchannel.Items.Add("CH " & i.ToString)
		Next i
		cmbMIDIchannel.Items.Add("ALL channels")

		' The setup is loaded on demand so that SerialPort2_MODE, read just below, holds device
		' values.
		If Not DMXFACEconsole.DMXface.SETUP.setupLOADED Then Call DMXFACEconsole.DMXface.LOAD_SETUP(DMXFACEconsole.DMXface.SETUP)


		Select Case DMXFACEconsole.DMXface.SETUP.SerialPort2_MODE

			Case MODE.MIDI_MODE

				pnlMIDI.Visible = True
				pnlDALI.Visible = False

			' The DALI panel is moved onto the MIDI panel's position, so both modes use the same
			' place on the form.
			Case MODE.DALI_SENDCHANNEL, MODE.DALI_SENDGROUP
				'show settings for CDM - DALI

				pnlMIDI.Visible = False
				pnlDALI.Visible = True
				pnlDALI.Location = pnlMIDI.Location

			Case Else
				pnlMIDI.Visible = False
				pnlDALI.Visible = False

		End Select

		' LOAD_DATA must come first, because the list and the overview both iterate WorkBuff.
		LOAD_DATA()

		Call SHOW_TRIGGER_LIST()

		Call CREATE_OVERVIEW(0, OVtypes.notSELECTED)


		' Case Is tests run in order. Below 5.12 all extra sockets and the wildcard and
		' longer-receive options are hidden. From 5.12 up to below 5.22 only socket 2 shows,
		' labelled "LAN Network", so 5.15 takes this branch. From 5.22 sockets 2 to 7 show.
		Select Case DMXFACEconsole.DMXface.Version
			Case Is < 5.12F

				chkWILDCARD.Checked = False
				chkWILDCARD.Visible = False
				chkLONGER_RX.Checked = False
				chkLONGER_RX.Visible = False

				chkSOCKET2.Checked = False
				chkSOCKET2.Visible = False
				chkSOCKET3.Checked = False
				chkSOCKET3.Visible = False
				chkSOCKET4.Checked = False
				chkSOCKET4.Visible = False
				chkSOCKET5.Checked = False
				chkSOCKET5.Visible = False
				chkSOCKET6.Checked = False
				chkSOCKET6.Visible = False
				chkSOCKET7.Checked = False
				chkSOCKET7.Visible = False

			Case Is < 5.22F
				chkSOCKET2.Checked = False
				chkSOCKET2.Visible = True
				chkSOCKET2.Text = "LAN Network"

				chkSOCKET3.Checked = False
				chkSOCKET3.Visible = False
				chkSOCKET4.Checked = False
				chkSOCKET4.Visible = False
				chkSOCKET5.Checked = False
				chkSOCKET5.Visible = False
				chkSOCKET6.Checked = False
				chkSOCKET6.Visible = False
				chkSOCKET7.Checked = False
				chkSOCKET7.Visible = False


			Case Else

				chkSOCKET2.Checked = False
				chkSOCKET2.Visible = True
				chkSOCKET2.Text = "LAN Socket 2"

				chkSOCKET3.Checked = False
				chkSOCKET3.Visible = True
				chkSOCKET4.Checked = False
				chkSOCKET4.Visible = True
				chkSOCKET5.Checked = False
				chkSOCKET5.Visible = True
				chkSOCKET6.Checked = False
				chkSOCKET6.Visible = True
				chkSOCKET7.Checked = False
				chkSOCKET7.Visible = True

		End Select


		' Without integrated LAN the socket boxes stay visible and checkable but are drawn gray.
		If DMXFACEconsole.DMXface.LANintegrated = False Then
			chkSOCKET2.ForeColor = Color.Gray
			chkSOCKET3.ForeColor = Color.Gray
			chkSOCKET4.ForeColor = Color.Gray
			chkSOCKET5.ForeColor = Color.Gray
			chkSOCKET6.ForeColor = Color.Gray
			chkSOCKET7.ForeColor = Color.Gray
		End If

	End Sub


	''' <summary>
	''' Rebuilds WorkBuff with one fresh ClsTRIGGER per device trigger. A trigger is read from the
	''' device again only when a reload is forced or its device copy is flagged HasChanged. It is
	''' then copied in and marked unmodified. A failed read is noted and the loop still continues; a
	''' single message follows the loop.
	''' </summary>
	Private Sub LOAD_DATA(Optional ByVal NeuVomInterface As Boolean = False)
		Dim i As Integer
		Dim ErrorWHILEload As Boolean = False

		If Not DMXFACEconsole.DMXface.SETUP.setupLOADED Then Call DMXFACEconsole.DMXface.LOAD_SETUP(DMXFACEconsole.DMXface.SETUP)

		' ReDim replaces the whole buffer, so any unsaved edits in WorkBuff are lost on every
		' call.
		ReDim WorkBuff(0 To DMXFACEconsole.DMXface.TRIGGER.Length - 1)
		For i = 0 To DMXFACEconsole.DMXface.TRIGGER.Length - 1

			WorkBuff(i) = New ClsTRIGGER
			WorkBuff(i).Initialize(i)

			If NeuVomInterface Or DMXFACEconsole.DMXface.TRIGGER(i).HasChanged Then
				' Any nonzero result from LOAD_TRIGGER counts as a failure.
				If Not (DMXFACEconsole.DMXface.LOAD_TRIGGER(DMXFACEconsole.DMXface.TRIGGER(i)) = 0) Then ErrorWHILEload = True
			End If
			DMXFACEconsole.DMXface.COPY_TRIGGER(DMXFACEconsole.DMXface.TRIGGER(i), WorkBuff(i))
			WorkBuff(i).HasChanged = False
		Next i

		If ErrorWHILEload Then
			MsgBox("Problem to load triggers", MsgBoxStyle.Critical)
		Else
			Application.DoEvents()
		End If
	End Sub


	Private Sub FrmTRIGGERnew_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
		' The design size is handed to CheckDOWNSCALE. isSHOWN is set only after scaling, then the
		' timer starts.
		origSIZE.Width = 1246
		origSIZE.Height = 951

		CheckDOWNSCALE(Me, origSIZE)

		isSHOWN = True
		StartTIMER()

	End Sub

#End Region


	''' <summary>
	''' Forces a fresh read of every trigger, then of the names. It rebuilds the list and shows the
	''' current trigger again.
	''' </summary>
	Private Sub CmdRELOAD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdRELOAD.Click

		LOAD_DATA(True)

		DMXFACEconsole.DMXface.LOAD_TRIGGER_TEXTS()
		SHOW_TRIGGER_LIST()
		SHOW_TRIGGER_DATA(currINDEX)

	End Sub


	''' <summary>
	''' Produces entries such as "T5 (Door)" for index 4 named Door, or just "T5" when the name is
	''' empty.
	''' </summary>
	Private Sub SHOW_TRIGGER_LIST()
		Dim i As Integer
		Dim sbTRIGGERtext As String
		' Items.Clear resets scrolling, so the top visible row is saved and restored afterwards.
		Dim oldTOPindex As Integer = lstTRIGGER.TopIndex

		lstTRIGGER.Items.Clear()

		For i = 0 To WorkBuff.Count - 1

			sbTRIGGERtext = "T" & (i + 1).ToString
			If WorkBuff(i).TEXT <> "" Then sbTRIGGERtext = sbTRIGGERtext & " (" & WorkBuff(i).TEXT & ")"

			lstTRIGGER.Items.Add(sbTRIGGERtext)
		Next i

		lstTRIGGER.TopIndex = oldTOPindex
	End Sub


	''' <summary>
	''' Draws a colored bullet plus white text. The bullet is yellow when the buffered trigger is
	''' flagged changed or its name differs from the device copy, and green otherwise.
	''' </summary>
	Private Sub LstTRIGGER_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstTRIGGER.DrawItem
		Dim index As Int32 = e.Index
		Dim rectBullet As Rectangle
		Dim yellowBrush As Color

		' Index -1 comes in when the list has no items, and nothing is drawn then.
		If index <> -1 Then

			If WorkBuff(index).HasChanged Or (WorkBuff(index).TEXT <> DMXFACEconsole.DMXface.TRIGGER(index).TEXT) Then
				' Specify color used to draw the rectangle bullet.
				yellowBrush = Color.Yellow
			Else
				yellowBrush = Color.Green
			End If

			' Draw the background of the ListBox control for each item.
			e.DrawBackground()

			' Define the rectangle to represent the bullet.
			rectBullet = New Rectangle(2, e.Bounds.Top + 2, e.Bounds.Height + 2, e.Bounds.Height - 4)

			' Draw the bullet using the FillRectangle method.
			Using bulletBrush As New SolidBrush(yellowBrush)
				e.Graphics.FillRectangle(bulletBrush, rectBullet)
			End Using
			Dim stFont As Font = lstTRIGGER.Font

			' Draw the text of each item using the DrawString method.
			e.Graphics.DrawString(lstTRIGGER.Items(e.Index).ToString(), stFont, System.Drawing.Brushes.White, New RectangleF(e.Bounds.X + rectBullet.Width + 10, e.Bounds.Y + 2, e.Bounds.Width, e.Bounds.Height))

			' Draw the focus rectangle around the selected item.
			e.DrawFocusRectangle()
		End If
	End Sub


	Private Sub ListBox1_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles lstTRIGGER.MeasureItem
		' Set the height of the current ListBox item specified by e.Index.
		e.ItemHeight = 18
		e.ItemWidth = 100
	End Sub


	Private Sub LstTRIGGER_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstTRIGGER.Click

		Dim BufferINDEX As Integer

		With lstTRIGGER
			BufferINDEX = .SelectedIndex
			' With no selection SelectedIndex is -1 and currINDEX keeps its old value, but the
			' overview is still rebuilt.
			If BufferINDEX >= 0 Then
				currINDEX = BufferINDEX

				SHOW_TRIGGER_DATA(currINDEX)
			End If
		End With

		CREATE_OVERVIEW(currINDEX, lastOVERviewMODE)

	End Sub


	Private Sub CmdCOPY_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCOPY.Click
		Dim TRIGGERtext As String

		If currINDEX < 0 Then Exit Sub
		' Serializes the buffered trigger, including any unsaved edits, into setup text.
		TRIGGERtext = DMXFACEconsole.DMXface.CreateSetupStringFromTrigger(WorkBuff(currINDEX), True)

		Clipboard.Clear()
		Clipboard.SetText(TRIGGERtext)
	End Sub


	Private Sub CmdPASTE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPASTE.Click
		Dim TRIGGERtext As String
		Dim BufferIstring As String

		If Not (currINDEX < 0) Then

			TRIGGERtext = Clipboard.GetText
			' Only clipboard text starting with "TRG" is taken; anything else is ignored without a
			' message.
			BufferIstring = Mid(TRIGGERtext, 1, 3)

			If BufferIstring = "TRG" Then

				' Parses into the current buffer slot and passes in its existing name. It then
				' marks the slot changed, so its bullet turns yellow.
				DMXFACEconsole.DMXface.CreateTriggerfromSetupString(TRIGGERtext, currINDEX, WorkBuff(currINDEX), WorkBuff(currINDEX).TEXT)
				WorkBuff(currINDEX).HasChanged = True

				SHOW_TRIGGER_DATA(currINDEX)
				SHOW_TRIGGER_LIST()
			End If
		End If

	End Sub


	''' <summary>
	''' Applies a device-side update to one trigger. Object numbers are mapped to a buffer index by
	''' subtracting the ObjectNr.TRIGGER base. The device copy overwrites the buffered one,
	''' discarding local edits. The editor refreshes only when that trigger is the one shown.
	''' </summary>
	Public Sub REFRESH_TRIGGER(ByVal OBJNR As UShort)
		Dim trgIX As Integer

		If TYPEofOBJECT(OBJNR, 0) = ObjectNr.TRIGGER Then
			trgIX = OBJNR - ObjectNr.TRIGGER
			DMXFACEconsole.DMXface.COPY_TRIGGER(DMXFACEconsole.DMXface.TRIGGER(trgIX), WorkBuff(trgIX))
			WorkBuff(trgIX).HasChanged = False
			SHOW_TRIGGER_LIST()

			If trgIX = currINDEX Then
				SHOW_TRIGGER_DATA(trgIX)
			End If
		End If

	End Sub


	''' <summary>
	''' Copies only the names from the device. Other buffered edits and HasChanged stay as they are.
	''' </summary>
	Public Sub REFRESH_NAMES()
		Dim i As Integer

		For i = 0 To DMXFACEconsole.DMXface.TRIGGER.Count - 1
			WorkBuff(i).TEXT = DMXFACEconsole.DMXface.TRIGGER(i).TEXT
		Next i

		SHOW_TRIGGER_LIST()
	End Sub

#Region "Show TriggerData"

	''' <summary>
	''' Fills every editor section from the buffered trigger; a negative index leaves the form
	''' unchanged.
	''' </summary>
	Private Sub SHOW_TRIGGER_DATA(ByVal BufferIndex As Integer)
		Dim i As Integer
		Dim wbTrigger As ClsTRIGGER
		Dim INPORTobjects(1) As ObjectNr
		Dim ARTnumber As Integer
		Dim ARTwert As Integer
		Dim ARTtime As Single

		If Not (BufferIndex < 0) Then

			wbTrigger = WorkBuff(BufferIndex)

			RS232txtPOS = 0

			lbTITEL.Text = "Edit Trigger " & (wbTrigger.MyIndex + 1) & " - " & wbTrigger.TEXT
			txtTRGname.Text = wbTrigger.TEXT

			cmbINPORTS.Items.Clear()

			INPORTobjects(0) = ObjectNr.PORTS
			INPORTobjects(1) = ObjectNr.BUSPORT

			Call OBJECTStoLISTBOX(cmbINPORTS, INPORTobjects, "", "", Nothing)

			ARTnumber = wbTrigger.INPORTnumber
			ARTwert = wbTrigger.INPORTvalue
			' INPORTtime keeps tenths of a second in its low six bits, up to 63 = 6.3 s, and the
			' mode in bits 7 and 6. For example, 200 = 128 + 64 + 8 gives Repeat and 0.8 s.
			ARTtime = wbTrigger.INPORTtime And 63
			ARTtime = ARTtime / 10
			ARTtime = Math.Round(ARTtime, 1)

			' INPORTnumber 0 means no input port; otherwise it is 1-based, hence the minus 1.
			If ARTnumber > 0 Then

				OBJECTenable(pnlINPORT)

				'TRIGGER
				cmbINPORTS.Text = OBJECTtoTEXT(PortOldToObject(CByte(ARTnumber - 1), False), False, "", False)
				' INPORTvalue bit 0 selects ON or OFF and bit 1 selects release mode. The radio
				' buttons are set one after another, so the later assignment wins.
				If ARTwert And 1 Then
					chkINPORTon.Checked = True
					chkINPORToff.Checked = False
				Else
					chkINPORTon.Checked = False
					chkINPORToff.Checked = True
				End If
				rbMODEnormal.Checked = True
				If ARTwert And 2 Then rbMODErelease.Checked = True Else rbMODErelease.Checked = False

				If (wbTrigger.INPORTtime And 192) = 192 Then
					rbMODErepeat.Checked = True
				ElseIf (wbTrigger.INPORTtime And 128) Then
					rbMODEwaitANDrepeat.Checked = True
				End If

				txtINPORTtime.Text = ARTtime.ToString

			Else
				OBJECTdisable(pnlINPORT)
				txtINPORTtime.Text = ""
				cmbINPORTS.Text = ""

				'default
				chkINPORTon.Checked = True
				chkINPORToff.Checked = False
				rbMODEnormal.Checked = True
			End If

			chkIRrepitition.Checked = False
			' A nonzero first character marks an IR code. Its bit 0 flags repetition, and the next
			' eight characters are shown as hex.
			If Asc(wbTrigger.IRCODE.Chars(0)) > 0 Then

				txtIRCODE.Text = HEXofSTRING(Mid(wbTrigger.IRCODE, 2, 8), 2)

				OBJECTenable(pnlINFRARED)

				If Asc(wbTrigger.IRCODE.Chars(0)) And &H1 Then
					chkIRrepitition.Checked = True
				End If

			Else

				txtIRCODE.Text = ""
				OBJECTdisable(pnlINFRARED)
			End If

			SHOWszenes(BufferIndex)

			' All days are cleared first, because the lines below only ever set boxes.
			For i = 0 To 6
				chkDAYS(i).Checked = False
			Next i

			txtDATE.Text = ""
			txtTIME.Text = ""

			' The panel's enabled state follows tmrACTIVE, but date and time are filled in either
			' way.
			If wbTrigger.TIMER.tmrACTIVE Then
				chkTIMERenabled.Checked = True
				OBJECTenable(pnlRTC)
			Else
				chkTIMERenabled.Checked = False
				OBJECTdisable(pnlRTC)

			End If

			txtDATE.Text = wbTrigger.TIMER.tmrDATE
			txtTIME.Text = wbTrigger.TIMER.tmrTIME

			' tmrDAYS is searched for two-letter day codes, each mapped to its checkbox in week
			' order.
			If InStr(wbTrigger.TIMER.tmrDAYS, "MO") Then chkMO.Checked = True
			If InStr(wbTrigger.TIMER.tmrDAYS, "TU") Then chkDI.Checked = True
			If InStr(wbTrigger.TIMER.tmrDAYS, "WE") Then chkMI.Checked = True

			If InStr(wbTrigger.TIMER.tmrDAYS, "TH") Then chkDO.Checked = True
			If InStr(wbTrigger.TIMER.tmrDAYS, "FR") Then chkFR.Checked = True
			If InStr(wbTrigger.TIMER.tmrDAYS, "SA") Then chkSA.Checked = True
			If InStr(wbTrigger.TIMER.tmrDAYS, "SU") Then chkSO.Checked = True

			Call ShowMIDI_DATA()
			Call SHOW_SERIAL_DATA()
			Call SHOW_DALI_DATA()

		End If
	End Sub


	Private Sub CREATE_OVERVIEW(ByVal TRIGGERNR As Integer, ByVal OVtype As OVtypes)
		Dim i As Integer
		Dim sbTEXT As String = ""
		Dim ARTtime As Single

		lstOVERVIEW.Items.Clear()

		' Stored so that list clicks rebuild the overview in the same category. Each category
		' lists only the triggers that use it, labelled with 1-based numbers.
		lastOVERviewMODE = OVtype

		Select Case OVtype

			Case OVtypes.notSELECTED
				grpOVERIEW.Text = "Overview not selected"

#Region "INPORTS"
			Case OVtypes.INPORT
				grpOVERIEW.Text = "Overview Inport settings"

				For i = 0 To WorkBuff.Count - 1
					With WorkBuff(i)

						If .INPORTnumber > 0 Then

							sbTEXT = "TG " & (i + 1).ToString

							' The port object number is the 1-based INPORTnumber turned 0-based
							' and added to the ObjectNr.PORTS base.
							sbTEXT = sbTEXT & vbTab & OBJECTtoTEXT(.INPORTnumber - 1 + ObjectNr.PORTS, True, "", False)

							'simple input port used as key
							If (.INPORTvalue And 1) Then sbTEXT = sbTEXT & " at ON" Else sbTEXT = sbTEXT & " at OFF"
							If (.INPORTvalue And 2) Then sbTEXT = sbTEXT & "(release)"

							ARTtime = .INPORTtime And 63
							ARTtime = ARTtime / 10
							ARTtime = Math.Round(ARTtime, 1)

							If ARTtime > 0 Then sbTEXT = sbTEXT & " (Time = " & ARTtime.ToString() & "s)"

							If (.INPORTtime And 192) = 192 Then
								sbTEXT = sbTEXT & " ,Repeat"
							ElseIf (.INPORTtime And 128) Then
								sbTEXT = sbTEXT & " ,Wait and Repeat"
							End If

							lstOVERVIEW.Items.Add(sbTEXT)

						End If
					End With
				Next i
#End Region

#Region "INFRARED"
			Case OVtypes.INFRARED
				grpOVERIEW.Text = "Overview Infrared Codes"


				For i = 0 To WorkBuff.Count - 1
					With WorkBuff(i)
						If Asc(.IRCODE.Chars(0)) > 0 Then

							sbTEXT = "TG " & (i + 1).ToString

							sbTEXT = sbTEXT & vbTab & "IRcode: " & HEXofSTRING(Mid(.IRCODE, 2, 8), 2)
							lstOVERVIEW.Items.Add(sbTEXT)
						End If
					End With
				Next i
#End Region

#Region "RTC"
			Case OVtypes.RTC_TIMER
				grpOVERIEW.Text = "Overview RTC Timer"

				For i = 0 To WorkBuff.Count - 1
					With WorkBuff(i)
						If .TIMER.tmrACTIVE Then

							sbTEXT = "TG " & (i + 1).ToString

							If .TIMER.tmrDATE = "" Then
								sbTEXT = sbTEXT & vbTab & "no date  " & vbTab & .TIMER.tmrTIME
							Else
								sbTEXT = sbTEXT & vbTab & .TIMER.tmrDATE & vbTab & .TIMER.tmrTIME
							End If

							' Seven two-letter codes make 14 characters, so that length is shown
							' as daily.
							If .TIMER.tmrDAYS.Length = 14 Then
								sbTEXT = sbTEXT & vbTab & "daily"
							Else
								sbTEXT = sbTEXT & vbTab & .TIMER.tmrDAYS
							End If
							lstOVERVIEW.Items.Add(sbTEXT)
						End If
					End With
				Next i
#End Region

#Region "MIDI"

			Case OVtypes.MIDI
				grpOVERIEW.Text = "Overview MIDI Triggers"


				For i = 0 To WorkBuff.Count - 1

					With WorkBuff(i)
						If Asc(.MIDI.Chars(0)) > 0 Then
							sbTEXT = "TG " & (i + 1).ToString

							sbTEXT = sbTEXT & vbTab & MIDI_TO_STRING(.MIDI)


							lstOVERVIEW.Items.Add(sbTEXT)
						End If
					End With
				Next i
#End Region

#Region "SERIAL"
			Case OVtypes.RS232
				grpOVERIEW.Text = "Overview RS232 TRIGGERS"
				Dim LÄNGE As Integer

				For i = 0 To WorkBuff.Count - 1

					With WorkBuff(i)
						' The first SERIAL element holds the byte count; 5 gives "5 Bytes" and 0
						' leaves the trigger out.
						LÄNGE = Asc(.SERIAL(0))

						If LÄNGE > 0 Then
							sbTEXT = "TG " & (i + 1).ToString

							sbTEXT = sbTEXT & vbTab & CStr(LÄNGE) & " Bytes"
							lstOVERVIEW.Items.Add(sbTEXT)
						End If
					End With
				Next i
#End Region

#Region "SCENES"
			Case OVtypes.SCENES
				grpOVERIEW.Text = "Overview Scene Calls"

				Dim ANZAHL As Integer
				Dim CALLS() As String = Nothing
				For i = 0 To WorkBuff.Count - 1

					ANZAHL = GetCALLSfromTRIGGER(i, True, CALLS)

					If ANZAHL > 0 Then
						sbTEXT = "TG " & (i + 1).ToString

						If CALLS.Count > 0 Then sbTEXT = sbTEXT & vbTab & CALLS(0)

						' A routed trigger returns a single entry, so indexes 1 to 3 are read only
						' for the four-slot form. Unused slots hold Nothing, which compares equal
						' to "" in VB, so they are skipped.
						If CALLS.Length > 1 Then
							If CALLS(1) <> "" Then sbTEXT = sbTEXT & ", " & CALLS(1)
							If CALLS(2) <> "" Then sbTEXT = sbTEXT & ", " & CALLS(2)
							If CALLS(3) <> "" Then sbTEXT = sbTEXT & ", " & CALLS(3)
						End If

						lstOVERVIEW.Items.Add(sbTEXT)
					End If
				Next i
#End Region

#Region "DALI"
			Case OVtypes.DALI
				grpOVERIEW.Text = "Overview DALI TRIGGERS"

				For i = 0 To WorkBuff.Count - 1


					' A nonzero first character marks DALI use; characters 1 and 2 hold the
					' address and the byte as numbers.
					If Asc(WorkBuff(i).DALI.Chars(0)) > 0 Then
						sbTEXT = "TG " & (i + 1).ToString

						sbTEXT = sbTEXT & vbTab & "Adr:" & (Asc(WorkBuff(i).DALI.Chars(1))).ToString
						sbTEXT = sbTEXT & vbTab & "Byte:" & (Asc(WorkBuff(i).DALI.Chars(2))).ToString

						lstOVERVIEW.Items.Add(sbTEXT)
					End If
				Next i
#End Region
		End Select
	End Sub


	''' <summary>
	''' Returns how many entries are in use and fills CALLS. A nonzero TRIG_ROUTING is a 1-based
	''' target trigger and yields one entry: routing 3 gives "Route to Trigger 3" plus the name of
	''' WorkBuff(2). Otherwise there are four call slots, where 65535 marks an empty slot. fullTEXT
	''' chooses long text over the short form.
	''' </summary>
	Private Function GetCALLSfromTRIGGER(ByVal Triggernr As Integer, ByVal fullTEXT As Boolean, ByRef CALLS() As String) As Integer
		Dim i As Integer
		Dim LÄUFER As Integer = 0
		Dim routetoTRG As Integer

		If WorkBuff(Triggernr).TRIG_ROUTING Then

			ReDim CALLS(0)

			If fullTEXT Then
				routetoTRG = WorkBuff(Triggernr).TRIG_ROUTING
				' When the target lies beyond the buffer, CALLS(0) stays Nothing, but the count is
				' still 1.
				If WorkBuff.Count >= routetoTRG Then
					CALLS(0) = "Route to Trigger " & (routetoTRG).ToString
					CALLS(0) &= " (" & WorkBuff(WorkBuff(Triggernr).TRIG_ROUTING - 1).TEXT & ")"
				End If
			Else
				CALLS(0) = "T" & (WorkBuff(Triggernr).TRIG_ROUTING).ToString
			End If

			LÄUFER = 1

		Else

			ReDim CALLS(3)

			For i = 0 To 3

				If Not WorkBuff(Triggernr).CALL_OBJECTS(i) = 65535 Then

					LÄUFER += 1

					CALLS(i) = OBJECTtoTEXT(WorkBuff(Triggernr).CALL_OBJECTS(i), Not fullTEXT, "", False)
				End If
			Next i

		End If

		GetCALLSfromTRIGGER = LÄUFER
	End Function



#End Region

#Region "INFRARED"

	Private Sub TxtIRCODE_Click(ByVal sender As Object, ByVal e As EventArgs) Handles txtIRCODE.Click

		' Acts only when CheckMSG returns False. It then enables the IR section and switches the
		' overview to the IR list.
		If Not CheckMSG() Then
			OBJECTenable(pnlINFRARED)

			CREATE_OVERVIEW(currINDEX, OVtypes.INFRARED)
		End If
	End Sub

#End Region

End Class
