''' <summary>
''' Attaches one or more copies of a named device from refPATCH's device list to the DMX patch. On
''' load it finds the device index, proposes a start channel from LASTpatchedCHANNEL (asking
''' refPATCH for a free one when that is zero or less) and suggests a numbered name. Adding clamps
''' count and start, checks for overlap, patches consecutive channel blocks and raises PATCH_DONE.
''' refPATCH and DEVICEname must be set before the form loads.
''' </summary>
Public Class FrmDMXPATCH_ADDDEV

   Public refPATCH As ClsDMXlibrary
   Public DEVICEname As String            'the DMX device to be attached
   Private DEVICEidx As Integer
   Private ALREADY_ATTACHED As Integer = 0

   Public Event PATCH_DONE()

   Private Sub FrmDMXPATCH_ADDDEV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

      If Not IsNothing(Me.refPATCH) AndAlso DEVICEname <> "" Then
         Me.lbINFO.Text = ""
         DEVICEidx = refPATCH.GetDEVICElistINDEXbyNAME(DEVICEname)
         Me.lbHEADER.Text = "Add device " & DEVICEname & " to DMX patch"

         ' init values
         If refPATCH.LASTpatchedCHANNEL <= 0 Then
            refPATCH.LASTpatchedCHANNEL = refPATCH.GetFreeDMXchannel(refPATCH.DEVICElist(DEVICEidx).CHANNELfunction.Count)
         End If
         Me.txtDMX.Text = refPATCH.LASTpatchedCHANNEL.ToString

         ' Existing instances plus one gives the suggested suffix, e.g. two already patched gives
         ' "-3".
         ALREADY_ATTACHED = refPATCH.CountOFdevicesINpatch(DEVICEname) + 1
         Me.txtNAME.Text = DEVICEname & "-" & ALREADY_ATTACHED.ToString
      End If
   End Sub

   Private Sub CmdCANCEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCANCEL.Click
      Me.Dispose()
   End Sub


   Private Sub CmdADDtoPATCH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdADDtoPATCH.Click
      Dim ANZ As Integer
      Dim NAMEofDEVICE As String
      Dim ST_DMXaddr As Integer

      ANZ = CInt(Math.Max(1, Math.Min(512, Val(txtCOUNT.Text))))
      If ANZ < 1 Then ANZ = 1
      If ANZ > 512 Then ANZ = 512
      txtCOUNT.Text = ANZ.ToString

      ST_DMXaddr = CInt(Math.Max(1, Math.Min(512, Val(txtDMX.Text))))
      If ST_DMXaddr < 1 Then ST_DMXaddr = 1
      ' Capping keeps the whole block within 512: a 6-channel device can start at 507 at most,
      ' using 507 to 512.
      If ST_DMXaddr > 513 - refPATCH.DEVICElist(DEVICEidx).CHANNELfunction.Count Then ST_DMXaddr = 513 - refPATCH.DEVICElist(DEVICEidx).CHANNELfunction.Count
      Me.txtDMX.Text = ST_DMXaddr.ToString

      If refPATCH.CheckDEVICEtoPATCH(DEVICEidx, ST_DMXaddr, ANZ) = DMXlibSTATES.DMXchannelOVERLAPS Then
         Me.lbINFO.Text = "Not attachable, DMX channels overlap"
         Me.lbINFO.ForeColor = Color.Red
      Else

         ' Each copy starts right after the previous one's channels, e.g. three 4-channel copies
         ' from 10 land at 10, 14 and 18, leaving LASTpatchedCHANNEL at 22.
         For i As Integer = 1 To ANZ

            ' we have to set a name first of all!!
            NAMEofDEVICE = txtNAME.Text
            If ANZ > 1 Then
               NAMEofDEVICE += "-" & ALREADY_ATTACHED
            End If


            ' now we can attach it!
            refPATCH.AddDEVICEtoPATCH(DEVICEidx, ST_DMXaddr, NAMEofDEVICE)

            ST_DMXaddr += refPATCH.DEVICElist(DEVICEidx).CHANNELfunction.Count
            refPATCH.LASTpatchedCHANNEL = ST_DMXaddr
            ALREADY_ATTACHED += 1

         Next
         Me.lbINFO.Text = "Patch done!"
         Me.lbINFO.ForeColor = Color.Black

         txtDMX.Text = refPATCH.LASTpatchedCHANNEL.ToString()

         RaiseEvent PATCH_DONE()

      End If
   End Sub

   Private Sub TxtNAME_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNAME.TextChanged
      ' Editing the name restarts the suffix counter at 1.
      ALREADY_ATTACHED = 1
   End Sub
End Class
