' Lets the user pick a value for one cell of the program editor. Double-clicking a cell reads the
' cell's program, line and text indices from the characters of the control's name. It looks up
' that cell's box action code in TEXT_BUFFER and fills the shared lstSELECT list box with the
' choices for that code, placing the list over the cell. A few codes instead open a frmOUTPORT
' port dialog or toggle the cell text directly. Clicking an entry writes it back into the same
' TEXT_BUFFER cell, redraws the block and hides the list. The two handlers share LISTBOX_SENDER,
' LISTBOX_PROG, LISTBOX_LINE, LISTBOX_TEXT and LISTBOX_BOXACTION, so a double-click must come
' before any click.
Imports System
Imports System.Linq
Imports System.Drawing
Imports System.Text
Imports System.Windows.Forms


Partial Public Class FrmPROGRAMMEDITOR
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills lstSELECT with the options for the double-clicked cell, or opens a port dialog for
    ''' port codes. The list stays hidden for unknown codes and on any error.
    ''' </summary>
    Private Sub TxtCMD_DOUBLECLICK(ByVal sender As Object, ByVal e As EventArgs)
        ' Kept so LstSELECT_CLICK can return focus to this cell after a choice is made.
        LISTBOX_SENDER = sender
        ' Hidden first so a list left over from an earlier cell never shows. The check at the end
        ' relies on this False state to decide whether to preselect and show.
        lstSELECT.Visible = False
        Dim i As Int32 = 0
        Dim READABLE() As ObjectNr = Nothing
        ' Any exception is swallowed by the empty Catch, such as a name too short, an index
        ' outside TEXT_BUFFER, or a late-bound member the sender lacks. The list then stays hidden
        ' unless it was already made visible.
        Try
            'Get the object coordinates
            LISTBOX_PROG = Val(sender.name(0)) + PROG_POINTER 'get index of progbuffer
            LISTBOX_LINE = Val(sender.name(1)) 'get index of line
            LISTBOX_TEXT = Val(sender.name(2)) 'get index of text
            ' The picker is chosen by the box action stored in the buffer cell, not by anything on
            ' the control itself.
            LISTBOX_BOXACTION = TEXT_BUFFER(LISTBOX_PROG).TEXT(LISTBOX_LINE, LISTBOX_TEXT).Boxaction
            ' If the room between the cell top and the form bottom is smaller than the list, the
            ' list is lifted so its bottom lines up with the cell bottom. For example, Height 600,
            ' cell Y 500, list 150 and cell height 20 give 100 < 150, so Y = 500 - 150 + 20 = 370.
            If Me.Height - sender.Location.Y < lstSELECT.Height Then
                lstSELECT.Location = New System.Drawing.Point(sender.Location.X, ((sender.Location.Y - lstSELECT.Height) + sender.Height))
            Else
                lstSELECT.Location = sender.Location
            End If
            lstSELECT.Items.Clear()
            Select Case LISTBOX_BOXACTION
                Case 0 'a command
                    ' The list is made visible right here, so the end-of-method SET_LISTBOX step
                    ' is skipped for commands.
                    CREATE_COMMAND_LIST(sender.text)
                    lstSELECT.Visible = True
                Case 1 'a fader number
                    OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_SCENE_PROG, , , )
                Case 2 'a layer number
                    ' A one-element array holding the enum's default value, passed as the object
                    ' filter.
                    READABLE = New ObjectNr(0) {}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 8 'a internal IN port to read
                    ' Port codes hand the cell and its text to a separate dialog and leave with
                    ' Exit Sub, so lstSELECT is not shown.
                    PORTinput = New frmOUTPORT()
                    PORTinput.showINPORTS = True
                    ' The mask width follows the port count from firmware 5.15 on. More than 16
                    ' ports gives 24 bits (16777215), more than 8 gives 16 bits (65535), otherwise
                    ' 8 bits (255). For example, 12 ports gives 65535; older firmware always gets
                    ' 255.
                    If DMXFACEconsole.DMXface.Version >= 5.15F Then
                        If DMXFACEconsole.DMXface.INPORT.Count > 16 Then
                            PORTinput.SHOWmask = 16777215
                        ElseIf DMXFACEconsole.DMXface.INPORT.Count > 8 Then
                            PORTinput.SHOWmask = 65535
                        Else
                            PORTinput.SHOWmask = 255
                        End If
                    Else
                        PORTinput.SHOWmask = 255
                    End If
                    PORTinput.INDEX_OBJECT = sender
                    PORTinput.PORTSTRING = sender.Text
                    PORTinput.Show()
                    Exit Sub

                Case 9 'a internal OUT port to write
                    PORTinput = New frmOUTPORT()
                    PORTinput.showINPORTS = False
                    ' Same mask rule as the input case, but based on the OUTPORT count.
                    If DMXFACEconsole.DMXface.Version >= 5.15F Then
                        If DMXFACEconsole.DMXface.OUTPORT.Count > 16 Then
                            PORTinput.SHOWmask = 16777215
                        ElseIf DMXFACEconsole.DMXface.OUTPORT.Count > 8 Then
                            PORTinput.SHOWmask = 65535
                        Else
                            PORTinput.SHOWmask = 255
                        End If
                    Else
                        PORTinput.SHOWmask = 255
                    End If

                    PORTinput.INDEX_OBJECT = sender
                    PORTinput.PORTSTRING = sender.Text
                    PORTinput.Show()
                    Exit Sub
                Case 32 'remote send port
                    PORTinput = New frmOUTPORT()
                    PORTinput.showINPORTS = False
                    ' Mask &HFF00 sets only bits 8 to 15, so the dialog gets just the upper byte
                    ' of the 16 ports.
                    PORTinput.SHOWmask = &HFF00 'port 9-16
                    PORTinput.INDEX_OBJECT = sender
                    PORTinput.PORTSTRING = sender.Text
                    PORTinput.Show()
                    Exit Sub
                Case 10 'fader start value
                    READABLE = New ObjectNr() {ObjectNr.INPORT, ObjectNr.BUSPORT}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 12 'fader target value 
                    READABLE = New ObjectNr() {ObjectNr.INPORT_AD, ObjectNr.BUSPORT_AD}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 11 'fader control
                    READABLE = New ObjectNr() {ObjectNr.OUTPORT}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 19
                    ' A plain toggle between empty and "and EXIT"; no list is shown.
                    If sender.Text = "" Then
                        sender.Text = "and EXIT"
                    Else
                        sender.Text = ""
                    End If
                    Exit Sub
                Case 15 'compare string subopt
                    ' Only the first six COMMAND_OPTS entries are offered here; code 16 below
                    ' offers the first eight.
                    For n As Int32 = 0 To 5
                        lstSELECT.Items.Add(COMMAND_OPTS(n))
                    Next
                Case 16 'code eeprom subopt?
                    For n As Int32 = 0 To 7
                        lstSELECT.Items.Add(COMMAND_OPTS(n))
                    Next
                Case 17 'compare Eeprom subopt
                    lstSELECT.Items.Add("=")
                    lstSELECT.Items.Add("<>")
                Case 18 'compare fader subopt.s
                    lstSELECT.Items.Add("=")
                    lstSELECT.Items.Add("<")
                    lstSELECT.Items.Add(">")
                Case 3 'a Layer to check status from
                    READABLE = New ObjectNr() {ObjectNr.DMXOUT}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 31 'a scene to check status from
                    READABLE = New ObjectNr() {ObjectNr.DMXIN}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 5 'a layer to copy to)
                    READABLE = New ObjectNr() {ObjectNr.DMXOUT}
                    ' Codes 5, 4 and 6 list the same DMXOUT objects. They differ only in the text
                    ' passed as the fourth argument.
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , "to ", )
                Case 4 'a layer to copy from
                    READABLE = New ObjectNr() {ObjectNr.DMXOUT}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , "Source ", )
                Case 6 'index to read from
                    READABLE = New ObjectNr() {ObjectNr.DMXOUT}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , "Index from ", )
                Case 20 'value for Compare Value
                    ' 256 entries, so the list index equals the value: index 42 is "Value 42".
                    For i = 0 To 255
                        lstSELECT.Items.Add("Value " & i.ToString)
                    Next
                Case 23 'OPT24_VALUE_TO_ADD
                    lstSELECT.Items.Add("Enter +-value")
                Case 13 'analog value
                    READABLE = New ObjectNr() {ObjectNr.TIMER}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 14 'eeprom start addr
                    READABLE = New ObjectNr() {ObjectNr.TRIGGER}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )

                Case 21 'hour
                    For i = 0 To 23
                        lstSELECT.Items.Add("Hour " & i.ToString)
                    Next
                Case 24 'IO modules
                    ' Counts start at 1, so the list index is the channel count minus one.
                    For i = 1 To 32
                        lstSELECT.Items.Add(i.ToString & " Channels")
                    Next

                Case 25 'starttime
                    For i = 0 To 23
                        lstSELECT.Items.Add("Hour " & i.ToString)
                    Next
                Case 26 'starttime
                    For i = 0 To 59
                        lstSELECT.Items.Add("Minute " & i.ToString)
                    Next
                Case 27 'starttime
                    lstSELECT.Items.Add("Monday")
                    lstSELECT.Items.Add("Tuesday")
                    lstSELECT.Items.Add("Wednesday")
                    lstSELECT.Items.Add("Thursday")
                    lstSELECT.Items.Add("Friday")
                    lstSELECT.Items.Add("Saturday")
                    lstSELECT.Items.Add("Sunday")

                Case 28 ' fade time
                    lstSELECT.Items.Add("0.5 Sec.")
                    lstSELECT.Items.Add("1 Sec.")
                    lstSELECT.Items.Add("5 Sec.")
                    lstSELECT.Items.Add("10 Sec.")
                    lstSELECT.Items.Add("60 Sec.")
                    lstSELECT.Items.Add("600 Sec.")
                    lstSELECT.Items.Add("3200 Sec.")

                Case 30 ' START/STOP
                    lstSELECT.Items.Add("RESET")
                    lstSELECT.Items.Add("START")
                    lstSELECT.Items.Add("STOP")

                Case 29 'executed routine
                    READABLE = New ObjectNr() {ObjectNr.TIMELINE}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 34 'Texbuffer
                    READABLE = New ObjectNr() {ObjectNr.LCDPAGE}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 33 'LCD_addr
                    ' The eight addresses always come first, so indices 0 to 7 stay the same
                    ' whatever the firmware version. The extra targets are appended after them.
                    For i = 0 To 7
                        lstSELECT.Items.Add("to LCD address" & i.ToString)
                    Next
                    If DMXFACEconsole.DMXface.Version >= 5.27F Then lstSELECT.Items.Add("to sender")
                    If DMXFACEconsole.DMXface.Version >= 5.5F Then lstSELECT.Items.Add("to changer of busstate")
                Case 22 'bool
                    lstSELECT.Items.Add("ON (=1)")
                    lstSELECT.Items.Add("OFF (=0)")

                Case 35 'Char to add from
                    READABLE = New ObjectNr() {ObjectNr.CHARBUFFER}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , "from ", )
                Case 37 'Char copy to
                    READABLE = New ObjectNr() {ObjectNr.CHARBUFFER}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , "to ", )
                Case 36 'Char copy from
                    READABLE = New ObjectNr() {ObjectNr.CHARBUFFER, ObjectNr.LASTRECEIVED}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , "from ", )
                Case 38 'char start address
                    ' Positions start at 1, so the list index is the position minus one; the upper
                    ' limit is fixed at 255.
                    For i = 1 To 255
                        lstSELECT.Items.Add("Position:" & i.ToString)
                    Next
                Case 39 'char length address
                    ' The length follows the connected device's CHARBUFFER_LENGTH. A value below 1
                    ' adds nothing and leaves an empty list.
                    For i = 1 To DMXFACEconsole.DMXface.CHARBUFFER_LENGTH
                        lstSELECT.Items.Add("Length:" & i.ToString)
                    Next
                Case 40 ' value for Compare Value, write to charbuffer
                    lstSELECT.Items.Add("Enter Character")
                    lstSELECT.Items.Add("Enter Hex 0xHH")
                    lstSELECT.Items.Add("Enter ASCII Number")

                Case 41 'left/right side of
                    lstSELECT.Items.Add("Left side")
                    lstSELECT.Items.Add("Right side")

                Case 42 'Harddrive readable files
                    READABLE = New ObjectNr() {ObjectNr.SEQUENCE}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 43 'conversiontable
                    lstSELECT.Items.Add(OPT85_BYTEtoBYTE)
                    lstSELECT.Items.Add(OPT85_HEXtoBYTE)
                    lstSELECT.Items.Add(OPT85_DEZIMALtoBYTE)
                    lstSELECT.Items.Add(OPT85_DEZIMALtoWORD)
                    lstSELECT.Items.Add(OPT85_OSCFLOATtoBYTE)
                    ' The three signed conversions are inserted before the backconvert entries on
                    ' 5.31 and later. The index of each backconvert entry therefore shifts with
                    ' the version, but the click handler stores the entry text, so this is
                    ' harmless there.
                    If DMXFACEconsole.DMXface.Version >= 5.31F Then
                        lstSELECT.Items.Add(OPT85_sBYTEto)
                        lstSELECT.Items.Add(OPT85_sWORDto)
                        lstSELECT.Items.Add(OPT85_sINTto)
                    End If
                    lstSELECT.Items.Add("Backconvert with table 1")
                    lstSELECT.Items.Add("Backconvert with table 2")
                    lstSELECT.Items.Add("Backconvert with table 3")
                    lstSELECT.Items.Add("Backconvert with table 4")
                    lstSELECT.Items.Add("Backconvert with table 5")
                    lstSELECT.Items.Add("Backconvert with table 6")
                    lstSELECT.Items.Add("Backconvert with table 7")
                    lstSELECT.Items.Add("Backconvert with table 8")
                    If DMXFACEconsole.DMXface.Version >= 5.31F Then
                        lstSELECT.Items.Add("Backconvert with table 9")
                        lstSELECT.Items.Add("Backconvert with table 10")
                        lstSELECT.Items.Add("Backconvert with table 11")
                        lstSELECT.Items.Add("Backconvert with table 12")
                        lstSELECT.Items.Add("Backconvert with table 13")
                        lstSELECT.Items.Add("Backconvert with table 14")
                        lstSELECT.Items.Add("Backconvert with table 15")
                        lstSELECT.Items.Add("Backconvert with table 16")
                    End If
                Case 44 'Terminoperation Operator
                    READABLE = New ObjectNr() {ObjectNr.SCENE, ObjectNr.PROGRAM, ObjectNr.SEQUENCE}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , , )
                Case 45 'FX command listing
                    ' The order here must match FX_SUBCOMMANDS, because the click handler passes
                    ' the selected index for code 45 rather than the text.
                    For i = 0 To FX_SUBCOMMANDS.Count - 1 ' listing of the FX_SUBCOMMANDS
                        lstSELECT.Items.Add(FX_SUBCOMMANDS(i))
                    Next
                Case 46 ' Scene control
                    lstSELECT.Items.Add("0x10 Scene DMX Shifting")
                    lstSELECT.Items.Add("0x01 Scene+Layer-->Scene")
                    lstSELECT.Items.Add("0x02 Layer+Scene--> Scene")
                    lstSELECT.Items.Add("0x03 Layer+REL Scene--> Scene")
                    lstSELECT.Items.Add("0x40 Save scene to layer")
                    lstSELECT.Items.Add("0x80 Dont display scene")
                Case 47 'some more scene control
                    lstSELECT.Items.Add("and show scene")
                    lstSELECT.Items.Add("dont show scene")
                Case 48 'layeroption
                    lstSELECT.Items.Add(FX_LAYEROPTION(0))
                    lstSELECT.Items.Add(FX_LAYEROPTION(1))
                    lstSELECT.Items.Add(FX_LAYEROPTION(2))
                    lstSELECT.Items.Add(FX_LAYEROPTION(3))
                    ' The fifth layer option is only offered from firmware 5.22.
                    If DMXFACEconsole.DMXface.Version >= 5.22F Then lstSELECT.Items.Add(FX_LAYEROPTION(4))
                Case 49 'DMXchannel add selector
                    lstSELECT.Items.Add("Enter DMX start channel")
                Case 50 'DMXchannel add selector
                    lstSELECT.Items.Add("Enter DMX end channel")
                Case 51 'DMXshift
                    lstSELECT.Items.Add("DMX CH with the number of shifts")
                Case 52
                    lstSELECT.Items.Add("Dest. DMX CH in layer")

                Case 53 'fadetime for Scene fade
                    lstSELECT.Items.Add("Enter Scene or alternative fadetime 0 to 165 sec.")
                Case 54
                    lstSELECT.Items.Add("Check channel by channel")
                    If DMXFACEconsole.DMXface.Version >= 5.21F Then
                        lstSELECT.Items.Add("Move all at change")
                        lstSELECT.Items.Add("Clear DMX.IN change flags only")
                    End If
                Case 55 'Timeline player
                    For i = 0 To TIMELINE_PLAYER_OPTIONS.Count - 1 ' listing of the TIMELINE_PLAYER_OPTIONS
                        lstSELECT.Items.Add(TIMELINE_PLAYER_OPTIONS(i))
                    Next
                Case 56 'NTP data pos
                    lstSELECT.Items.Add("Data position = 33 (SNTP default)")
                Case 57 'NTP rx length check
                    lstSELECT.Items.Add("Verify RX length = 48")
                Case 58 'NTP local time offset
                    ' 25 entries from "Offset -12 h" to "Offset 12 h"; the list index is the
                    ' offset plus 12.
                    For i = -12 To 12
                        lstSELECT.Items.Add("Offset " & i & " h")
                    Next
                Case 59 'NTP Offsetcorrection
                    lstSELECT.Items.Add("Transfer Byte 1:1")
                    If DMXFACEconsole.DMXface.Version >= 5.29F Then
                        lstSELECT.Items.Add("Convert via table when active")
                    End If

                Case 7 'a layer or charbuffer to copy to
                    READABLE = New ObjectNr() {ObjectNr.DMXOUT}
                    OBJECTStoLISTBOX(lstSELECT, READABLE, , "to ", )
                    ' On 5.31 and later the char buffers are appended after the DMXOUT layers in
                    ' the same list, so either kind can be the target.
                    If DMXFACEconsole.DMXface.Version >= 5.31F Then
                        READABLE = New ObjectNr() {ObjectNr.CHARBUFFER}
                        OBJECTStoLISTBOX(lstSELECT, READABLE, , "to ", )
                    End If
                Case 60 ' do shift at existing data or do wite at bufferstart
                    lstSELECT.Items.Add("append to existing")
                    lstSELECT.Items.Add("to buffer start")
                Case 61 'math operators for analog
                    lstSELECT.Items.Add("ADD")
                    lstSELECT.Items.Add("SUB")
                    lstSELECT.Items.Add("MUL")
                    lstSELECT.Items.Add("DIV")
                Case 62
                    lstSELECT.Items.Clear()
                    OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_READABLE, , , )
                Case 63
                    lstSELECT.Items.Clear()
                    OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_READABLEandEMPTY, , , )
                Case 64
                    lstSELECT.Items.Clear()
                    OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_WRITEABLE, , , )
                Case 65
                    lstSELECT.Items.Clear()
                    OBJECTStoLISTBOX(lstSELECT, DMXfaceLIB.ALLOW_CALLABLE, , , )
                Case 66
                    lstSELECT.Items.Clear()
                    ' Two entries per limit, interleaved, giving 254 entries. An even index is
                    ' Absolut and the odd index after it is Relative, with limit = index \ 2 + 1.
                    For i = 1 To 127 ' fader limit Absolut + Relative
                        lstSELECT.Items.Add("Absolut,Limit:" & i.ToString)
                        lstSELECT.Items.Add("Relative,Limit:" & i.ToString)
                    Next
                Case Else
                    ' Unknown codes leave quietly, with the list still hidden from the start of
                    ' the method.
                    Exit Sub
            End Select
            ' Reached only for lists not already shown, which excludes command lists. The cell's
            ' current text goes to SET_LISTBOX before the list appears.
            If lstSELECT.Visible = False Then
                SET_LISTBOX(lstSELECT, TEXT_BUFFER(LISTBOX_PROG).TEXT(LISTBOX_LINE, LISTBOX_TEXT).Text, True)
                lstSELECT.Visible = True
            End If
        Catch
        End Try

    End Sub
    ''' <summary>
    ''' Commits the chosen entry to the cell recorded by the last double-click, then redraws the
    ''' program block.
    ''' </summary>
    Private Sub LstSELECT_CLICK(ByVal sender As Object, ByVal e As EventArgs) Handles lstSELECT.Click
        ' A click on empty space inside the list selects nothing, and it is ignored.
        If lstSELECT.SelectedIndex = -1 Then Exit Sub
        ' A negative program or line index means there is no target cell, so the list is just
        ' closed.
        If LISTBOX_PROG < 0 Then lstSELECT.Visible = False : Exit Sub
        If LISTBOX_LINE < 0 Then lstSELECT.Visible = False : Exit Sub
        Dim SELECTED_TEXT As String = lstSELECT.Items.Item(lstSELECT.SelectedIndex).ToString
        Select Case LISTBOX_BOXACTION
            Case 0
                ' A command choice goes through CMD_TO_TEXT_BUFFER with the selected text and -1,
                ' instead of a direct write into the cell.
                CMD_TO_TEXT_BUFFER(LISTBOX_PROG, LISTBOX_LINE, SELECTED_TEXT, -1)
            Case 45 'FX
                ' An FX choice always stores command 86. The selected position within
                ' FX_SUBCOMMANDS is passed along, so the list order built for code 45 matters.
                CMD_TO_TEXT_BUFFER(LISTBOX_PROG, LISTBOX_LINE, COMMAND_LIST(86), lstSELECT.SelectedIndex)
            Case Else
                ' HasChanged is only raised when the text really differs. Picking the current
                ' value again leaves the flag as it was and does not clear it.
                If SELECTED_TEXT <> TEXT_BUFFER(LISTBOX_PROG).TEXT(LISTBOX_LINE, LISTBOX_TEXT).Text Then TEXT_BUFFER(LISTBOX_PROG).HasChanged = True
                TEXT_BUFFER(LISTBOX_PROG).TEXT(LISTBOX_LINE, LISTBOX_TEXT).Text = SELECTED_TEXT
        End Select
        ' Redraws the block so the edited buffer text appears on the controls.
        SHOW_PROGRAM_BLOCK()

        ' Focus goes back to the cell that opened the list before the list is hidden.
        LISTBOX_SENDER.focus()
        lstSELECT.Hide()
    End Sub

End Class
