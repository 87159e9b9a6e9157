Partial Public Class ClsDMXface


#Region "Password"
    ''' <summary>
    ''' Sends the password of a locked unit ("V" answered "PASSWD"). "OK" unlocks it for this
    ''' connection; "PASSWD" means a wrong password and returns PASSWORD_REQUIRED, the unit stays
    ''' locked.
    ''' </summary>
    Function SEND_PASSWORD(ByVal PASSWORD As String) As COMM_ERRORS
        If OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim MyRXstring As String = ""
        Dim RET As COMM_ERRORS = MyCOMM.SEND("g" & Chr(0) & PASSWORD, MyRXstring, 200, MyBUSADDRESS)
        If RET <> COMM_ERRORS.OK Then Return RET
        If Mid(MyRXstring, 1, 6) = "PASSWD" Then Return COMM_ERRORS.PASSWORD_REQUIRED
        If Mid(MyRXstring, 1, 2) <> "OK" Then Return COMM_ERRORS.Non_Expected_Data_Received
        Return COMM_ERRORS.OK
    End Function

    ''' <summary>
    ''' Sets a new password on the unit (from 5.16); an empty one removes the password.
    ''' </summary>
    Function SAVE_PASSWORD(ByVal NEWpassword As String) As COMM_ERRORS
        If OfflineMode = True Then Return COMM_ERRORS.OK
        If IsNothing(MyCOMM) Then Return COMM_ERRORS.Invalid_Index
        Dim MyRXstring As String = ""
        Dim RET As COMM_ERRORS = MyCOMM.SEND("g" & Chr(1) & NEWpassword, MyRXstring, 200, MyBUSADDRESS)
        If RET <> COMM_ERRORS.OK Then Return RET
        If Mid(MyRXstring, 1, 6) = "PASSWD" Then Return COMM_ERRORS.PASSWORD_REQUIRED
        If Mid(MyRXstring, 1, 2) <> "OK" Then Return COMM_ERRORS.Non_Expected_Data_Received
        Return COMM_ERRORS.OK
    End Function
#End Region

End Class
