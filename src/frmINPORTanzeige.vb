' Shows a running log of the device's digital inputs and bus ports as they change. A timer polls
' the device and compares each port with a snapshot kept in BUFFER. Each change adds a timestamped
' ON or OFF line to the top of the text box. The window position is saved to the settings once the
' form has been shown.
#Region " U S I N G "

Imports System
Imports System.ComponentModel.Design
Imports System.Resources
Imports Microsoft.VisualBasic

#End Region

Public Class frmINPORTanzeige

    Dim START As Boolean = True
    ''' <summary>
    ''' Input ports fill slots 0 to 23 and bus ports start at slot 24, so the layout only works
    ''' while there are no more than 24 input ports.
    ''' </summary>
    Dim BUFFER(56) As Integer
    Dim isSHOWN As Boolean = False


    Private Sub FrmINPORTanzeige_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SET_WINDOW_LOCATION(Me, My.Settings.frmLOCATION_BUS_INPORT)
        Timer1.Enabled = True
    End Sub 'FrmINPORTanzeige_Load


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        DMXface.GET_STATUSandPORTS(0)

        ' The first tick only takes a snapshot, so the states present at start are not logged as
        ' changes.
        If START Then
            For x = 0 To DMXface.INPORT.Length - 1
                BUFFER(x) = DMXface.INPORT(x).DIGITAL
            Next
            For x = 0 To DMXface.BUSPORT.Length - 1
                BUFFER(24 + x) = DMXface.BUSPORT(x).DIGITAL
            Next
            START = False
            Exit Sub
        End If

        ' Bus ports are checked before inputs. Because each line is added at the top, input
        ' changes from the same tick appear above bus port changes.
        For x = 0 To DMXface.BUSPORT.Length - 1
            If BUFFER(24 + x) <> DMXface.BUSPORT(x).DIGITAL Then
                If DMXface.BUSPORT(x).DIGITAL > 0 Then
                    TextBox1.Text = System.DateTime.Now.ToString("T") & " " & OBJECTtoTEXT(&H8800 + x, False, "", False) & " is ON" & vbNewLine & TextBox1.Text
                Else
                    TextBox1.Text = System.DateTime.Now.ToString("T") & " " & OBJECTtoTEXT(&H8800 + x, False, "", False) & " is OFF" & vbNewLine & TextBox1.Text
                End If
                BUFFER(24 + x) = DMXface.BUSPORT(x).DIGITAL
            End If
        Next


        For x = 0 To DMXface.INPORT.Length - 1
            If BUFFER(x) <> DMXface.INPORT(x).DIGITAL Then
                If DMXface.INPORT(x).DIGITAL > 0 Then
                    TextBox1.Text = System.DateTime.Now.ToString("T") & " " & OBJECTtoTEXT(&H8000 + x, False, "", False) & " is ON" & vbNewLine & TextBox1.Text
                Else
                    TextBox1.Text = System.DateTime.Now.ToString("T") & " " & OBJECTtoTEXT(&H8000 + x, False, "", False) & " is OFF" & vbNewLine & TextBox1.Text
                End If
                BUFFER(x) = DMXface.INPORT(x).DIGITAL
            End If
        Next

        ' New lines go at the top, so trimming to 1000 characters drops the oldest text.
        TextBox1.Text = Mid(TextBox1.Text, 1, 1000)
    End Sub 'Timer1_Tick

    Private Sub FrmINPORTanzeige_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Stops polling so no further ticks query the device after the window closes.
        Timer1.Enabled = False
    End Sub 'FrmINPORTanzeige_FormClosing

    Private Sub FrmINPORTanzeige_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        isSHOWN = True
    End Sub 'FrmINPORTanzeige_Shown

    Private Sub FrmINPORTanzeige_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.LocationChanged
        ' Before Shown, moves made by SET_WINDOW_LOCATION during Load are not saved back to the
        ' settings.
        If isSHOWN Then My.Settings.frmLOCATION_BUS_INPORT = Me.Location
    End Sub 'FrmINPORTanzeige_LocationChanged

    Private Sub CmdCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click
        ' Only the text is cleared; the snapshot stays, so only later changes are logged.
        TextBox1.Text = ""
    End Sub
End Class
