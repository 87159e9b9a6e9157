''' <summary>
''' Provides a form for viewing and editing one Modbus request held in a UShort sequence array,
''' where every Modbus byte takes two entries: a flag entry (0 means a literal value) followed by
''' the value entry. ShowModBusStatement decodes that array into the address, function code,
''' register start, count and write-data fields, and on its first call keeps the array as LOCALREF.
''' CompileData parses the fields back, checks them with TextToData and StringToWriteData, and
''' rewrites LOCALREF in place. After that the compile button redisplays the result and raises
''' NewDataCreated. Changing the function code combo or the decimal/hex choice redraws the fields
''' from LOCALREF, and EnableCombo stops the form's own updates from re-entering that redraw.
''' </summary>
Public Class FrmModBus
    Private FunctionCode As MODBUS_FUNCTION_CODES = 0
    Private LOCALREF() As UShort = Nothing
    Private EnableCombo As Boolean = False
    Private ComboFunctionCodes() As MODBUS_FUNCTION_CODES

    Public Event NewDataCreated()


    Private Sub CmbFunctionCode_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbFunctionCode.SelectedIndexChanged
        If EnableCombo Then
            ShowModBusStatement(LOCALREF, True)
        End If


    End Sub

    Private Sub CmdCompile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCompile.Click
        If CompileData(LOCALREF) Then
            ShowModBusStatement(LOCALREF)
            RaiseEvent NewDataCreated()

            Me.CmdCompile.Text = "Sending data to editor"
            Me.Timer1.Interval = 1000
            Me.Timer1.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        CmdCompile.Text = "Compile"
        Timer1.Enabled = False
    End Sub

    Private Sub RbDezimal_Click(sender As Object, e As EventArgs) Handles RbDezimal.Click
        RbHEX.Checked = Not (RbDezimal.Checked)
        FunctionCodesToCombo()
        ShowModBusStatement(LOCALREF)
    End Sub

    Private Sub RbHEX_Click(sender As Object, e As EventArgs) Handles RbHEX.Click
        RbDezimal.Checked = Not (RbHEX.Checked)
        FunctionCodesToCombo()
        ShowModBusStatement(LOCALREF)
    End Sub


    Public Sub ShowModBusStatement(ByRef SequenzDaten() As UShort, Optional ByVal NewFunctionCode As Boolean = False)
        EnableCombo = False
        If IsNothing(LOCALREF) Then
            LOCALREF = SequenzDaten
            FunctionCodesToCombo()
        End If
        CmbADDRESS.Text = ModBusDataToText(SequenzDaten, 0, MODBUS_VALUES.VALUE_BYTE)
        If Not NewFunctionCode Then
            FunctionCode = LOCALREF(3)
        Else
            TextToData(CmbFunctionCode.Text, FunctionCode, MODBUS_VALUES.VALUE_BYTE)
        End If
        If Int(FunctionCode) < 0 Then FunctionCode = MODBUS_FUNCTION_CODES._Not_implemented_0
        CmbFunctionCode.Text = FunctionCodesText(FunctionCode, RbHEX.Checked)
        CmbRegisterStart.Text = ModBusDataToText(SequenzDaten, 2, MODBUS_VALUES.VALUE_WORD)

        Select Case FunctionCode
            Case MODBUS_FUNCTION_CODES.Read_Coils, MODBUS_FUNCTION_CODES.Read_Discrete_Inputs, MODBUS_FUNCTION_CODES.Read_Holding_RW_Registers, MODBUS_FUNCTION_CODES.Read_Input_RO_Registers
                TxtNoOfRegisters.Enabled = True : TxtNoOfBytes.Enabled = False : TxtWriteData.Enabled = False
                TxtNoOfRegisters.Text = ModBusDataToText(SequenzDaten, 4, MODBUS_VALUES.VALUE_WORD)
                TxtNoOfBytes.Text = ""
                TxtWriteData.Text = ""
            Case MODBUS_FUNCTION_CODES.Write_Single_Coil, MODBUS_FUNCTION_CODES.Write_Single_Holding_Register
                TxtNoOfRegisters.Enabled = False : TxtNoOfBytes.Enabled = False : TxtWriteData.Enabled = True
                TxtNoOfRegisters.Text = ""
                TxtNoOfBytes.Text = ""
                TxtWriteData.Text = WriteDataToString(LOCALREF, 4, 2, RbHEX.Checked)
            Case MODBUS_FUNCTION_CODES.Write_Multiple_Coils, MODBUS_FUNCTION_CODES.Write_Multiple_Holding_Registers
                TxtNoOfRegisters.Enabled = False : TxtNoOfBytes.Enabled = False : TxtWriteData.Enabled = True
                TxtNoOfRegisters.Text = ModBusDataToText(SequenzDaten, 4, MODBUS_VALUES.VALUE_WORD)
                Dim Value As Integer
                TxtNoOfBytes.Text = ModBusDataToText(SequenzDaten, 6, MODBUS_VALUES.VALUE_BYTE, Value)
                TxtWriteData.Text = WriteDataToString(LOCALREF, 7, Value, RbHEX.Checked)
            Case Else
                TxtNoOfRegisters.Enabled = True : TxtNoOfBytes.Enabled = True : TxtWriteData.Enabled = True
        End Select

        EnableCombo = True
    End Sub

    Private Function CompileData(ByRef DATA() As UShort) As Boolean
        Dim Address As Integer
        If Not TextToData(CmbADDRESS.Text, Address, MODBUS_VALUES.VALUE_BYTE) Then
            MsgBox("Invalid address") : Return False
        End If
        If Not TextToData(CmbFunctionCode.Text, FunctionCode, MODBUS_VALUES.VALUE_BYTE) Then
            MsgBox("Invalid function code") : Return False
        End If

        Dim RegisterStart As Integer
        If Not TextToData(CmbRegisterStart.Text, RegisterStart, MODBUS_VALUES.VALUE_WORD) Then
            MsgBox("Invalid register start") : Return False
        End If


        Dim NoOfRegister As Integer = 0
        Dim DataString() As Byte = {}
        Select Case FunctionCode
            Case MODBUS_FUNCTION_CODES.Read_Coils, MODBUS_FUNCTION_CODES.Read_Discrete_Inputs, MODBUS_FUNCTION_CODES.Read_Holding_RW_Registers, MODBUS_FUNCTION_CODES.Read_Input_RO_Registers
                If Not TextToData(TxtNoOfRegisters.Text, NoOfRegister, MODBUS_VALUES.VALUE_WORD) Then
                    MsgBox("Invalid register count") : Return False
                Else
                    TxtNoOfRegisters.Text = NoOfRegister.ToString
                End If
                TxtWriteData.Text = ""
                TxtNoOfBytes.Text = ""

            Case MODBUS_FUNCTION_CODES.Write_Single_Coil, MODBUS_FUNCTION_CODES.Write_Single_Holding_Register
                TxtNoOfRegisters.Text = ""
                TxtNoOfBytes.Text = ""
                If Not StringToWriteData(TxtWriteData.Text, DataString, RbHEX.Checked, 2, 2) Then
                    MsgBox("Invalid write data format or missing data (Format 0x or decimal sparated by semicolon)") : Return False
                End If
            Case MODBUS_FUNCTION_CODES.Write_Multiple_Coils, MODBUS_FUNCTION_CODES.Write_Multiple_Holding_Registers
                If Not StringToWriteData(TxtWriteData.Text, DataString, RbHEX.Checked, 2, 32) Then
                    MsgBox("Invalid write data format or missing data (Format 0x or decimal sparated by semicolon)") : Return False
                End If
        End Select

        For A = 0 To DATA.Length - 1 : DATA(A) = &HFFFF : Next
        DATA(0) = 0
        DATA(1) = Address
        DATA(2) = 0
        DATA(3) = FunctionCode
        DATA(4) = 0
        DATA(5) = RegisterStart >> 8
        DATA(6) = 0
        DATA(7) = RegisterStart And &HFF

        Select Case FunctionCode
            Case MODBUS_FUNCTION_CODES.Read_Coils, MODBUS_FUNCTION_CODES.Read_Discrete_Inputs, MODBUS_FUNCTION_CODES.Read_Holding_RW_Registers, MODBUS_FUNCTION_CODES.Read_Input_RO_Registers
                DATA(8) = 0
                DATA(9) = NoOfRegister >> 8
                DATA(10) = 0
                DATA(11) = NoOfRegister And &HFF
                DATA(12) = 40
                DATA(13) = 0
            Case MODBUS_FUNCTION_CODES.Write_Single_Coil, MODBUS_FUNCTION_CODES.Write_Single_Holding_Register
                DATA(8) = 0
                DATA(9) = DataString(0)
                DATA(10) = 0
                DATA(11) = DataString(1)
                DATA(12) = 40
                DATA(13) = 0
            Case MODBUS_FUNCTION_CODES.Write_Multiple_Coils, MODBUS_FUNCTION_CODES.Write_Multiple_Holding_Registers
                DATA(8) = 0
                DATA(9) = (DataString.Length / 2) >> 8
                DATA(10) = 0
                DATA(11) = (DataString.Length / 2) And &HFF
                DATA(12) = 0
                DATA(13) = DataString.Length And &HFF
                Dim Pos As Integer = 14
                For A = 0 To DataString.Length - 1
                    DATA(Pos) = 0
                    DATA(Pos + 1) = DataString(A)
                    Pos += 2
                Next
                DATA(Pos) = 40
                DATA(Pos + 1) = 0

            Case Else
                MsgBox("Function Code not implemented") : Return False
        End Select

        Return True
    End Function

    ''' <summary>
    ''' Convert a ModBus address, function code, ... to text
    ''' </summary>
    ''' <param name="ModBusPosition">ModBus data position</param>
    ''' <param name="DataFormat">Data format</param>
    ''' <param name="DataValue">Optional: Returns the value (WORD or INT)</param>
    Public Function ModBusDataToText(ByRef SEQUENZ() As UShort, ByVal ModBusPosition As Integer, ByVal DataFormat As MODBUS_VALUES, Optional ByRef DataValue As UInteger = Nothing) As String
        Dim RealPosition As Integer = ModBusPosition * 2
        Dim Steps As Integer = 1
        Try
            Dim MBData As UInteger = SEQUENZ(RealPosition + 1)
            If DataFormat = MODBUS_VALUES.VALUE_WORD Or DataFormat = MODBUS_VALUES.VALUE_INT Then
                MBData = (MBData << 8) + SEQUENZ(RealPosition + 3)
                Steps = 2
            End If
            If DataFormat = MODBUS_VALUES.VALUE_INT Then
                MBData = (MBData << 8) + SEQUENZ(RealPosition + 5)
                MBData = (MBData << 8) + SEQUENZ(RealPosition + 7)
                Steps = 4
            End If

            If Not IsNothing(DataValue) Then DataValue = MBData

            If SEQUENZ(RealPosition) = 0 Then
                If RbDezimal.Checked Then Return MBData.ToString
                Return "0x" & Hex(MBData).PadLeft(Steps * 2, "0")
            Else
                Return "Dynamic creation-" & CType(SEQUENZ(RealPosition), SEQcommands).ToString
            End If
        Catch
            Return "not readable"
        End Try
    End Function

    ''' <summary>
    ''' Convert Text to data
    ''' </summary>
    ''' <param name="DATA">Input data</param>
    ''' <param name="RETURNdata">Converted data (UInteger)</param>
    ''' <param name="DataFormat">Data format (to check the range)</param>
    ''' <returns>format ok?</returns>
    Private Function TextToData(ByRef DATA As String, ByRef RETURNdata As UInteger, ByVal DataFormat As MODBUS_VALUES) As Boolean
        DATA = DATA.Trim
        Dim Pos As Integer = InStr(DATA, " ")
        If Pos Then DATA = Mid(DATA, 1, Pos - 1)
        DATA = DATA.ToUpper
        DATA = Replace(DATA, "0X", "&H")
        Dim Value As Long
        Try
            Value = CUInt(DATA)
        Catch
            Return False
        End Try
        If Value < 0 Then Return False
        Select Case DataFormat
            Case MODBUS_VALUES.VALUE_BYTE : If Value > 255 Then Return False : Exit Select
            Case MODBUS_VALUES.VALUE_WORD : If Value > &HFFFF Then Return False : Exit Select
            Case MODBUS_VALUES.VALUE_INT : If Value > -1 Then Return False : Exit Select
            Case Else : If Value > 255 Then Return False
        End Select
        RETURNdata = Value And &HFFFFFFFF
        Return True
    End Function

    Private Sub FunctionCodesToCombo()
        CmbFunctionCode.Items.Clear()
        For A = 0 To 31
            Dim Text As String = FunctionCodesText(A, RbHEX.Checked, False)
            If Text <> "" Then CmbFunctionCode.Items.Add(Text)
        Next
    End Sub

    Private Function FunctionCodesText(ByVal FunctionCode As Integer, Optional ByVal FormatHEX As Boolean = False, Optional ByVal ShowUndefined As Boolean = True) As String
        Dim CODE As MODBUS_FUNCTION_CODES = FunctionCode
        Dim Text As String = CODE.ToString
        Dim CodeText As String
        If FormatHEX Then
            CodeText = "0x" & Hex(FunctionCode).PadLeft(2, "0")
        Else
            CodeText = FunctionCode.ToString
        End If
        If Not IsNumeric(Text) And Text(0) <> "_" Then
            Return CodeText & " " & Replace(Text, "_", " ")
        ElseIf ShowUndefined Then
            Return CodeText
        End If

        Return ""
    End Function

    Private Function WriteDataToString(ByRef DATA() As UShort, ByVal ModbusPosition As Integer, ByVal NumberOfBytes As Integer, Optional ByVal FormatHEX As Boolean = False) As String
        Dim Output As String = ""
        Dim Pos As Integer = ModbusPosition * 2 + 1

        For A = 0 To NumberOfBytes - 1 Step 2

            If Output <> "" Then Output &= ", "
            If FormatHEX Then
                Output &= "0x" & Hex(((DATA(Pos) << 8) + DATA(Pos + 2))).PadLeft(4, "0")
            Else
                Output &= ((DATA(Pos) << 8) + DATA(Pos + 2)).ToString
            End If
            Pos = Pos + 4
        Next
        Return Output
    End Function


    Public Function StringToWriteData(ByRef TEXT As String, ByRef OUTPUT() As Byte, ByVal FormatHex As Boolean, ByVal Mininum_Length As Integer, ByVal Maximum_Length As Integer) As Boolean
        Dim Words() As String
        Words = Replace(Replace(TEXT.Trim.ToUpper, ";", ","), "0X", "&H").Split(",")
        ReDim OUTPUT(-1)
        'Convert data ... WORD / INTEGER / BYTE
        For A As Integer = 0 To Words.Length - 1
            Dim Value As UInteger
            Try
                Value = CUInt(Words(A))
                If Value < 0 Then Return False
            Catch
                Return False
            End Try
            If Value And &HFFFF0000 Then
                ReDim Preserve OUTPUT(OUTPUT.Length - 1 + 2)
                OUTPUT(OUTPUT.Length - 2) = (Value >> 24) And &HFF
                OUTPUT(OUTPUT.Length - 1) = (Value >> 16) And &HFF
            End If
            ReDim Preserve OUTPUT(OUTPUT.Length - 1 + 2)

            OUTPUT(OUTPUT.Length - 2) = (Value >> 8) And &HFF
            OUTPUT(OUTPUT.Length - 1) = Value And &HFF
        Next
        TEXT = ""
        If OUTPUT.Length < Mininum_Length Then Return False
        If OUTPUT.Length > Maximum_Length Then
            ReDim Preserve OUTPUT(Maximum_Length - 1)
        End If

        For A = 0 To OUTPUT.Count - 1 Step 2
            If TEXT <> "" Then TEXT &= ", "
            Dim Value As Integer = OUTPUT(A)
            Value = (Value << 8) + OUTPUT(A + 1)
            If FormatHex Then
                TEXT &= "0x" & Hex(Value).PadLeft(4, "0")
            Else
                TEXT &= Value.ToString
            End If
        Next
        Return True
    End Function



    Public Enum MODBUS_FUNCTION_CODES
        _Not_implemented_0 = 0
        Read_Coils = 1
        Read_Discrete_Inputs = 2
        Read_Holding_RW_Registers = 3
        Read_Input_RO_Registers = 4

        Write_Single_Coil = 5
        Write_Single_Holding_Register = 6
        _Read_Exception_Status = 7
        _Diagnostic = 8
        _Not_implemented_9 = 9

        _Not_implemented_10 = 10
        _Not_implemented_11 = 11
        _Not_implemented_12 = 12
        _Not_implemented_13 = 13
        _Not_implemented_14 = 14

        Write_Multiple_Coils = 15
        Write_Multiple_Holding_Registers = 16

    End Enum

    Public Enum MODBUS_VALUES
        VALUE_BYTE = 0
        VALUE_WORD = 1
        VALUE_INT = 2
    End Enum
End Class
