''' <summary>
''' Lets the user set each bit of a port of up to 24 bits to on, off or ignored, and hands the
''' result back through the PORTSTATE_OK event. The caller presets PORTBYTE and PORTMASK, or
''' PORTSTRING (which load parses into them), plus SHOWmask to choose which bits get a row. Load
''' clones the hidden template label and radio buttons once per shown bit, stacks the rows offset
''' pixels apart, and sets each row from the mask and byte. Each control's name encodes its row
''' index and bit number, which the click handlers decode to find their row. OK rebuilds the byte,
''' mask and string from the radios, raises the event and disposes the form; Cancel disposes without
''' raising it.
''' </summary>
Public Class frmOUTPORT


    ''' <summary>
    ''' Parallel arrays indexed by row, not by bit: rows are filled from 0 upward only for bits in
    ''' SHOWmask, so slots past the last shown row stay Nothing.
    ''' </summary>
    Private lbNAME(23) As Label
    Private rbON(23) As RadioButton
    Private rbOFF(23) As RadioButton

    ''' <summary>
    ''' Vertical distance in pixels between consecutive rows, also used to size the form.
    ''' </summary>
    Const offset As Integer = 25


    'UI parameters
    '-------------
    Public showINPORTS As Boolean = False       ' false = ObjectOPs =  true = Inputs
    ''' <summary>
    ''' Bit n of this mask gives bit n a row; the default shows bits 0 to 7 only.
    ''' </summary>
    Public SHOWmask As Integer = &HFF
    'OUTPUT PARAMETERS
    '----------------
    Public INDEX_OBJECT As Object   'IN OUT, INDEX of object pointed by ActionEventLineEntry (index may be LISTBOX index of present element selected
    Public SINGLEselect As Boolean = False 'true if used as SINGLE select panel
    Public PORTSTRING As String    ' IN OUT
    Public PORTBYTE As UInt32       ' IN OUT The data byte of the port - preset befor use
    ''' <summary>
    ''' A bit clear in PORTMASK is shown and returned as neither on nor off, whatever PORTBYTE holds
    ''' there.
    ''' </summary>
    Public PORTMASK As UInt32       ' IN OUT The bitmask, devicing wich BITS of the PORTstate are used true = used, false=ignored

    '>>define a Delegate to Be sent (result-set) As Function parameter identical to the Event
    Public Delegate Sub PORTSTATE_OKEventHandler(ByRef INDEX_OBJECT As Object, PORTByte As UInt32, PORTMASK As UInt32, PORTSTRING As String)
    Public Event PORTSTATE_OK As PORTSTATE_OKEventHandler


    Private BITstart As Integer = 0
    ' Mono's RadioButton flips Checked itself before Click even with AutoCheck off; the click
    ' handlers undo that first, so they see the state from before the click.
    Private Shared ReadOnly CLICK_FLIPS As Boolean = Not IsNothing(Type.GetType("Mono.Runtime"))
    Private BITend As Integer = 7

    Private Sub FrmOUTPORT_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If showINPORTS Then
            Text = "Select inport state "
        Else
            Text = "Select outport state "
        End If

        ' A non-empty PORTSTRING overrides the preset PORTBYTE and PORTMASK.
        If PORTSTRING <> "" Then
            STRINGtoPORT(PORTSTRING, PORTBYTE, PORTMASK, 255)
        End If
        ' The designer controls serve only as templates for position, size, font and anchor of
        ' each generated row.
        dlbNAME.Visible = False
        dRBON.Visible = False
        dRBOFF.Visible = False

        Dim IDX As Integer = 0         'OBJECT index
        Dim BITnr As Integer = 0
        For BITnr = 0 To 23

            ' A nonzero And result counts as True, so only bits set in SHOWmask get a row, and IDX
            ' counts shown rows only.
            If (1 << BITnr) And SHOWmask Then
                lbNAME(IDX) = New Label

                With lbNAME(IDX)
                    .Parent = Me
                    .AutoSize = dlbNAME.AutoSize
                    .Anchor = dlbNAME.Anchor
                    .Name = GET_NAME_FROM_IDX(IDX, BITnr)
                    .Font = dlbNAME.Font
                    If showINPORTS Then
                        ' Label text comes from OBJECTtoTEXT, with the bit number added to a
                        ' different base for inputs and outputs.
                        .Text = OBJECTtoTEXT(BITnr + &H8000, False, "", False)
                    Else
                        .Text = OBJECTtoTEXT(BITnr + &H7000, False, "", False)
                    End If

                    .Size = dlbNAME.Size
                    .Location = New Point(dlbNAME.Location.X, dlbNAME.Location.Y + IDX * offset)   'RELOCATE GUI elements
                    .ForeColor = dlbNAME.ForeColor
                    .Visible = True
                    AddHandler .Click, AddressOf LB_NAME_CLICK
                End With

                rbON(IDX) = New RadioButton
                With rbON(IDX)
                    .Parent = Me
                    ' With AutoCheck off, the radios neither group nor check themselves;
                    ' RBON_CLICK and RBOFF_CLICK set Checked.
                    .AutoCheck = False
                    .AutoSize = dRBON.AutoSize
                    .Anchor = dRBON.Anchor
                    .Text = ""
                    ' All three controls of a row share this name, so any of them decodes to the
                    ' same row and bit.
                    .Name = GET_NAME_FROM_IDX(IDX, BITnr)
                    .Size = dRBON.Size
                    .Font = dRBON.Font
                    .Location = New Point(dRBON.Location.X, dRBON.Location.Y + IDX * offset)   'RELOCATE GUI elements
                    .Visible = True
                    AddHandler .Click, AddressOf Me.RBON_CLICK
                End With


                rbOFF(IDX) = New RadioButton
                With rbOFF(IDX)
                    .Parent = Me
                    .AutoCheck = False
                    .AutoSize = dRBOFF.AutoSize
                    .Anchor = dRBOFF.Anchor
                    .Text = ""
                    .Name = GET_NAME_FROM_IDX(IDX, BITnr)
                    .Size = dRBOFF.Size
                    .Font = dRBOFF.Font
                    .Location = New Point(dRBOFF.Location.X, dRBOFF.Location.Y + IDX * offset)   'RELOCATE GUI elements
                    .Visible = True
                    AddHandler .Click, AddressOf Me.RBOFF_CLICK
                End With
                SHOW_STATE(IDX)
                IDX = IDX + 1
            End If
        Next
        ' Fits the form to the rows: for example, 8 rows with the template at Y 20 give 20 + 200 +
        ' 90 = 310.
        Me.Height = dRBON.Location.Y + IDX * offset + 90

    End Sub

    ''' <summary>
    ''' Sets one row's radios from PORTMASK and PORTBYTE; with mask 5 and byte 4, bit 0 shows off,
    ''' bit 1 neither and bit 2 on.
    ''' </summary>
    Private Sub SHOW_STATE(ByVal OBJ_INDEX As Integer)
        Dim BITnr As Integer
        BITnr = GET_BITNR_FROM_NAME(rbON(OBJ_INDEX).Name)
        If (PORTMASK And (1 << BITnr)) = 0 Then
            rbON(OBJ_INDEX).Checked = False
            rbOFF(OBJ_INDEX).Checked = False
        Else
            If PORTBYTE And (1 << BITnr) Then
                rbON(OBJ_INDEX).Checked = True
                rbOFF(OBJ_INDEX).Checked = False
            Else
                rbON(OBJ_INDEX).Checked = False
                rbOFF(OBJ_INDEX).Checked = True
            End If
        End If
    End Sub

    Private Sub CmdCANCEL_Click(sender As Object, e As EventArgs) Handles cmdCANCEL.Click
        ' Closes without raising PORTSTATE_OK.
        Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds all three outputs from the radios in row order, with one-based bits in the string:
    ''' bit 0 off and bit 2 on give "1off,3on", mask 5, byte 4. Rows with neither radio checked add
    ''' nothing.
    ''' </summary>
    Private Sub GENERATE_PORTfromDATA()
        PORTSTRING = ""
        PORTBYTE = 0
        PORTMASK = 0
        For IDX = 0 To 23

            ' Skips slots past the last shown row, which stay Nothing.
            If IsNothing(rbON(IDX)) = False Then
                Dim BITnr As Integer = GET_BITNR_FROM_NAME(rbON(IDX).Name)

                If rbOFF(IDX).Checked Then
                    PORTMASK += 1 << BITnr
                    If PORTSTRING <> "" Then PORTSTRING += ","
                    PORTSTRING += (BITnr + 1).ToString + "off"
                ElseIf rbON(IDX).Checked Then
                    PORTMASK += 1 << BITnr
                    PORTBYTE += 1 << BITnr
                    If PORTSTRING <> "" Then PORTSTRING += ","
                    PORTSTRING += (BITnr + 1).ToString + "on"

                End If
            End If
        Next

    End Sub


    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        GENERATE_PORTfromDATA()
        ' INDEX_OBJECT is passed ByRef, so a handler can change it before the form is disposed.
        RaiseEvent PORTSTATE_OK(INDEX_OBJECT, PORTBYTE, PORTMASK, PORTSTRING)
        Dispose()
    End Sub

    ''' <summary>
    ''' Clears every row and the outputs, but keeps the form open and raises no event.
    ''' </summary>
    Private Sub CmdCLEAR_Click(sender As Object, e As EventArgs) Handles cmdCLEAR.Click
        For IDX = 0 To 23
            If IsNothing(rbON(IDX)) = False Then
                rbON(IDX).Checked = False
                rbOFF(IDX).Checked = False
            End If
        Next
        GENERATE_PORTfromDATA()
    End Sub

    ''' <summary>
    ''' Clicking an already checked ON clears it, leaving the bit ignored; clicking an unchecked one
    ''' checks it and clears OFF, so at most one of the pair is checked.
    ''' </summary>
    Private Sub RBON_CLICK(sender As Object, e As EventArgs)
        Dim IDX As Integer = GET_IDX_FROM_NAME(sender.name)
        Dim BITnr As Integer = GET_BITNR_FROM_NAME(sender.name)
        If CLICK_FLIPS Then rbON(IDX).Checked = Not rbON(IDX).Checked
        If rbON(IDX).Checked Then
            rbON(IDX).Checked = False
            Exit Sub
        Else
            rbON(IDX).Checked = True
            If rbOFF(IDX).Checked Then rbOFF(IDX).Checked = False
        End If
    End Sub
    ''' <summary>
    ''' Mirror of RBON_CLICK for the OFF button, clearing ON when OFF becomes checked.
    ''' </summary>
    Private Sub RBOFF_CLICK(sender As Object, e As EventArgs)
        Dim IDX As Integer = GET_IDX_FROM_NAME(sender.name)
        Dim BITnr As Integer = GET_BITNR_FROM_NAME(sender.name)
        If CLICK_FLIPS Then rbOFF(IDX).Checked = Not rbOFF(IDX).Checked
        If rbOFF(IDX).Checked Then
            rbOFF(IDX).Checked = False
            Exit Sub
        Else
            rbOFF(IDX).Checked = True
            If rbON(IDX).Checked Then rbON(IDX).Checked = False
        End If
    End Sub

    Private Sub FrmOUTPORT_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
    End Sub

    '-----
    'NAME HANDLING
    '-----

    Private Function GET_NAME_FROM_IDX(ByVal IDX As Integer, ByVal BITNR As Integer) As String
        ' Builds a four-digit name, row then bit, each zero-padded: row 3, bit 12 gives "0312".
        ' Both values stay below 24, so the two-digit widths hold.
        Dim IDXss As String = IDX.ToString
        If IDXss.Length < 2 Then IDXss = "0" + IDXss
        Dim BITss As String = BITNR.ToString
        If BITss.Length < 2 Then BITss = "0" + BITss
        Return IDXss + BITss
    End Function

    ''' <summary>
    ''' Reads the first two digits: "0312" gives row 3.
    ''' </summary>
    Private Function GET_IDX_FROM_NAME(ByVal NAME As String) As Integer
        Return Val(Mid(NAME, 1, 2))
    End Function

    ''' <summary>
    ''' Reads digits three and four: "0312" gives bit 12.
    ''' </summary>
    Private Function GET_BITNR_FROM_NAME(ByVal NAME As String) As Integer
        Return Val(Mid(NAME, 3, 2))
    End Function


    ''' <summary>
    ''' Clicking the label cycles the row from ignored to on, then off, then ignored again.
    ''' </summary>
    Private Sub LB_NAME_CLICK(sender As Object, e As EventArgs)

        Dim IDX As Integer = GET_IDX_FROM_NAME(sender.name)

        'TOGGLE selection
        If (rbON(IDX).Checked = False) And (rbOFF(IDX).Checked = False) Then
            rbON(IDX).Checked = True
        ElseIf rbOFF(IDX).Checked Then
            rbON(IDX).Checked = False
            rbOFF(IDX).Checked = False
        ElseIf rbON(IDX).Checked = False Then
            rbON(IDX).Checked = False
            rbOFF(IDX).Checked = True
        Else
            rbON(IDX).Checked = False
            rbOFF(IDX).Checked = True
        End If
    End Sub

End Class
