Public Class frmIR_CMD
  Private RECFLAG As Boolean = True
  Public IR_CODEA$                                    ' HEX-Code-A zusammengebautes Kommando,  enthält intern schon die Anzahl der Zeichen als Bytes 
  Public IR_CODEB$                                    ' HEX-Code-B zusammengebautes Kommando,  enthält intern schon die Anzahl der Zeichen als Bytes 
  Public TO_IDX%                                      ' Welcher IR-Datensatz??
  Public CMD_ABORT As Boolean = False
  Public SEQ_MODE As Boolean                          ' Flag ob IR-Sequenz aufgenommen werden soll
  Dim COUNTER% = 0
  Public Event IR_DATA_OK(IDX%, IR_DATA$)             ' Triggert beim Verlassen des Formulars, IR-Code kann benutzt werden
  Dim FIRSTtwiceSEQ% ' 0 -> noch kein Code, 1 -> schon 1 Code
  Dim STARTlocation As Point
  Public Sub New(Optional STARTpositionX% = 0, Optional STARTpositionY% = 0)

    InitializeComponent()

    STARTlocation.X = STARTpositionX
    STARTlocation.Y = STARTpositionY
  End Sub

  Private Sub FrmIR_CMD_Load(sender As Object, e As EventArgs) Handles Me.Load

    Me.Location = STARTlocation

    FIRSTtwiceSEQ = 0 ' erstsmal nicht 

    ' -----Global Structure,Anzahl der Zeichen wird als erstes Byte vorangestellt , nur für IR-Codes -------------
    IR_CODEA$ = ""       ' String löschen
    IR_CODEB$ = ""

    If SEQ_MODE = False Then
      Me.Text = "Capture IR Code " + (TO_IDX + 1).ToString
    Else
      Me.Text = "Capture IR Sequence" + (TO_IDX + 1).ToString
    End If
    lbSTATUS.Text = "Initialize"
    Timer1.Interval = 200
    Timer1.Enabled = True                        ' Timer starten

  End Sub

  ''' <summary>
  ''' Alternates two states. When RECFLAG is True, the next tick arms the capture on the interface
  ''' and clears the flag. When it is False, each tick polls for received data.
  ''' </summary>
  Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
    Dim IRCode$, RXIRDATA$
    IRCode$ = ""
    RXIRDATA$ = ""

    If RECFLAG = False Then
      If SEQ_MODE = False Then ' normales IR-Kommando, Standard
        If DMXFACEconsole.DMXface.GET_IRcaptureDATA(RXIRDATA$) = COMM_ERRORS.OK Then

          Dim RXSTATUS As Byte = CByte(Asc(RXIRDATA$.Chars(0)))

          ' A status byte of exactly 128 means one code was received. Above 128, two codes were
          ' received.
          If RXSTATUS = 128 Then
            System.Threading.Thread.Sleep(100)
          End If

          If RXSTATUS = 128 Then
            Timer1.Enabled = False
            lbSTATUS.Text = "Capture"
            RECFLAG = True
            ' Skips the status byte, takes 8 characters and prefixes their count. With 8 received
            ' characters, the result is Chr(8) plus those 8, so 9 characters in all.
            IR_CODEA$ = Mid$(RXIRDATA$, 2, 8)                         ' kopieren ohne Anzahl aber mit CHK
            IR_CODEA$ = Chr(Len(IR_CODEA$)) + IR_CODEA$               ' zuerst die Anzahl der Zeichen eintragen und danach den IR-Code
            RaiseEvent IR_DATA_OK(TO_IDX, IR_CODEA$)
            Me.Dispose()
            Exit Sub
          End If

          If RXSTATUS > 128 Then
            Timer1.Enabled = False
            Me.Height = cmdCODEB.Location.Y + cmdCODEB.Height + 50
            lbSTATUS.Text = "Select one of two received codes"
            IR_CODEA$ = Mid$(RXIRDATA$, 2, 8)                         ' kopieren ohne Anzahl aber mit CHK
            IR_CODEA$ = Chr(Len(IR_CODEA$)) + IR_CODEA$               ' zuerst die Anzahl der Zeichen eintragen und danach den IR-Code
            ' A reply of 9 characters is the status byte plus one 8-character code, so there is no
            ' code B to choose.
            If Len(RXIRDATA$) = 9 Then
              RaiseEvent IR_DATA_OK(TO_IDX, IR_CODEA$)
              Me.Dispose()
              Exit Sub
            End If

            lbSTATUS.Text = "Two codes received / select"
            IR_CODEA$ = Mid$(RXIRDATA$, 2, 8)                         ' kopieren ohne Anzahl aber mit CHK
            IR_CODEA$ = Chr(Len(IR_CODEA$)) + IR_CODEA$               ' zuerst die Anzahl der Zeichen eintragen und danach den IR-Code

            ' Code B starts at position 10, right after the status byte and the 8 characters of
            ' code A.
            IR_CODEB$ = Mid$(RXIRDATA$, 10, 8)                         ' kopieren ohne Anzahl aber mit CHK
            IR_CODEB$ = Chr(Len(IR_CODEB$)) + IR_CODEB$               ' zuerst die Anzahl der Zeichen eintragen und danach den IR-Code

            If IR_CODEA$ = IR_CODEB$ Then       ' beide gleich, alles OK
              RaiseEvent IR_DATA_OK(TO_IDX, IR_CODEA$)
              Me.Dispose()
              Exit Sub
            End If
            CHECKforDEVICEcodes()

            cmdCODEA.Text = DMXfaceLIB.HEXofSTRING(Mid$(IR_CODEA$, 2), 2)   ' HEX-Codes direkt anzeigen
            cmdCODEB.Text = DMXfaceLIB.HEXofSTRING(Mid$(IR_CODEB$, 2), 2)

            cmdCODEA.Visible = True
            cmdCODEB.Visible = True

            ' Re-arms the capture while the user chooses. The timer is stopped, so nothing more is
            ' polled.
            DMXFACEconsole.DMXface.RESET_IRcapture()          ' Reset  Capture für nächstes Kommando
            Timer1.Enabled = False
            Exit Sub                   ' schöner aus dem Verfahren aussteigen
          End If

        End If

      Else ' IR-Sequence
        Dim IRFLAGS%
        DMXFACEconsole.DMXface.GET_IRstatus(IRFLAGS)
        ' Bit 16 cleared means the sequence capture has finished.
        If (IRFLAGS And 16) = 0 Then           ' Prüfen ob Flag noch gesetzt ist
          DMXFACEconsole.DMXface.GET_IRsequenceDATA(IRCode$)           ' Hier die IR-Code abholen und 2x nacheinander , weil erstes Kommando nicht getriggert wurde
          If FIRSTtwiceSEQ = 0 Then
            IR_CODEA$ = IRCode$  ' Hier abspeichern   
            ' ---------- Version < 4.905 auch mit einmal bestätigen
            If DMXFACEconsole.DMXface.Version < 4.905 Then
              RaiseEvent IR_DATA_OK(TO_IDX, IR_CODEA$)
              Timer1.Enabled = False
              Me.Dispose()
              Exit Sub
            Else
              lbSTATUS.Text = "Press again"
              Me.BackColor = Color.LightBlue
              FIRSTtwiceSEQ = 1
              ' Makes the next tick re-arm the sequence capture for the second press.
              RECFLAG = True
              Exit Sub
            End If

          Else
            IR_CODEB$ = IRCode$  ' Hier abspeichern   
            Timer1.Enabled = False
            ' Pads code A to 256 characters so that code B starts at offset 256. The result is 256
            ' plus Len(IR_CODEB$).
            IR_CODEA$ = IR_CODEA$.PadRight(256, vbNullChar)
            IR_CODEA$ = IR_CODEA$ + IR_CODEB$
            RaiseEvent IR_DATA_OK(TO_IDX, IR_CODEA$)
            Me.Dispose()
            Exit Sub
          End If

        End If
      End If
    Else ' RECFLAG 
      ' Only the first arming changes the label and color, so "Press again" stays visible while
      ' re-arming.
      If lbSTATUS.Text = "Initialize" Then
        lbSTATUS.Text = "Waiting for IR Data"
        Me.BackColor = Color.LightGreen
      End If
      Timer1.Interval = 300

      If SEQ_MODE = False Then ' normale Codes aufzeichen
        DMXFACEconsole.DMXface.RESET_IRcapture()          ' Reset  Capture für nächstes Kommando
      Else
        DMXFACEconsole.DMXface.SET_IRsequenceCaptureEnable()
      End If
      RECFLAG = False
    End If

  End Sub

  ''' <summary>
  ''' Colors the two choice buttons by the result of DMXfaceLIB.CheckIRforREPEATcode: the code it
  ''' flags gets the yellow button, the other stays green. If the result matches no case, the images
  ''' stay as they were.
  ''' </summary>
  Public Sub CHECKforDEVICEcodes()
    Select Case DMXfaceLIB.CheckIRforREPEATcode(IR_CODEA$, IR_CODEB$)
      Case 0
        cmdCODEA.BackgroundImage = My.Resources.Button_Grün
        cmdCODEB.BackgroundImage = My.Resources.Button_Grün

      Case 1
        cmdCODEA.BackgroundImage = My.Resources.Button_Gelb
        cmdCODEB.BackgroundImage = My.Resources.Button_Grün

      Case 2
        cmdCODEA.BackgroundImage = My.Resources.Button_Grün
        cmdCODEB.BackgroundImage = My.Resources.Button_Gelb
    End Select
  End Sub
  ''' <summary>
  ''' Closes without raising IR_DATA_OK, so the caller receives no code.
  ''' </summary>
  Private Sub CmdCANCEL_Click(sender As Object, e As EventArgs) Handles cmdCANCEL.Click
    Timer1.Enabled = False
    Me.Dispose()
  End Sub

  Private Sub CmdCODEA_Click(sender As Object, e As EventArgs) Handles cmdCODEA.Click
    ' Code A
    RaiseEvent IR_DATA_OK(TO_IDX, IR_CODEA$)             ' Code A  übergeben
    Timer1.Enabled = False
    Me.Dispose()

  End Sub

  Private Sub CmdCODEB_Click(sender As Object, e As EventArgs) Handles cmdCODEB.Click
    ' Code B
    RaiseEvent IR_DATA_OK(TO_IDX, IR_CODEB$)             ' Code B  übergeben
    Timer1.Enabled = False
    Me.Dispose()
  End Sub

  Private Sub FrmIR_CMD_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    ' Cuts the form height below the cancel button, hiding both code buttons until two different
    ' codes arrive.
    Me.Height = cmdCANCEL.Location.Y + cmdCANCEL.Height + 50
  End Sub
End Class
