Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The wait loops reset this to zero just after sending and compare it with a tick limit, so a
    ''' limit of 2 gives up on the third tick.
    ''' </summary>
    Private _100msCounter As Integer                      'Global counter. Updated at 100ms intervals on the timer 1.

    Private Sub btnWriteRegisters_Click(sender As Object, e As System.EventArgs) Handles btnWriteRegisters.Click

        Dim regCount As Integer                 'Registers count
        Dim RegistersArray() As String

        If IsProductSelected() = False Then Exit Sub
        DisableBtns()
        ' One slot per register, 0 To DUTRegistersCount inclusive.
        ReDim RegistersArray(0 To DUTRegistersCount)
        If SerialPort1.IsOpen = False Then SerialPort1.Open()  'open serial port
        ' Drops bytes still queued from an earlier transfer so they do not go out ahead of this
        ' batch.
        SerialPort1.DiscardOutBuffer()  'Empty the output buffer
        ' The register address equals the text box index. Each write waits for its reply before
        ' the next begins; a write that finds SerialTransmissionFlag still set returns "" and that
        ' register is not sent.
        For regCount = 0 To DUTRegistersCount
            ' The upper-cased text is written back before parsing, so the box shows the same text
            ' that is converted.
            txtBoxArray(regCount).Text = UCase(txtBoxArray(regCount).Text)
            ' A DUT value matching none of these cases writes nothing and leaves the box colours
            ' unchanged.
            Select Case DUT
                Case "REV2"
                    RegistersArray(regCount) = WriteRegisterSVGA(regCount, Hex2Dec(txtBoxArray(regCount).Text))
                    txtBoxChangeBackColor(regCount)

                Case "3D"
                    RegistersArray(regCount) = WriteRegisterSVGA(regCount, Hex2Dec(txtBoxArray(regCount).Text))
                    txtBoxChangeBackColor(regCount)

                Case "VGA"

                    RegistersArray(regCount) = WriteRegister(regCount, Hex2Dec(txtBoxArray(regCount).Text))
                    txtBoxChangeBackColor(regCount)
                Case "SXGA"

                    RegistersArray(regCount) = WriteRegisterSXGA(regCount, Hex2Dec(txtBoxArray(regCount).Text))
                    txtBoxChangeBackColor(regCount)
                Case "WUXGA"
                    RegistersArray(regCount) = WriteRegister(regCount, Hex2Dec(txtBoxArray(regCount).Text))
                    txtBoxChangeBackColor(regCount)
                Case "XGA"

                    RegistersArray(regCount) = WriteRegister(regCount, Hex2Dec(txtBoxArray(regCount).Text))
                    txtBoxChangeBackColor(regCount)
                Case "SXGA096"

                    RegistersArray(regCount) = WriteRegister(regCount, Hex2Dec(txtBoxArray(regCount).Text))
                    txtBoxChangeBackColor(regCount)
                Case "DSVGA"

                    RegistersArray(regCount) = WriteRegister(regCount, Hex2Dec(txtBoxArray(regCount).Text))
                    txtBoxChangeBackColor(regCount)
            End Select
        Next
        EnableBtns()
    End Sub

    Private Sub btnEEPROMWrite_Click(sender As Object, e As System.EventArgs) Handles btnEEPROMWrite.Click

        If IsProductSelected() = False Then Exit Sub
        DisableBtns()
        ' Only WUXGA, SXGA096 and DSVGA run EEPROMWrite; every other model just disables and
        ' re-enables the buttons.
        Select Case DUT
            Case "REV2"
                'Not used
            Case "3D"
                'Not used
            Case "VGA"

            Case "SXGA"
                'Not used
            Case "WUXGA"

                EEPROMWrite()

            Case "XGA"
                'Not used

            Case "SXGA096"
                EEPROMWrite()


            Case "DSVGA"
                EEPROMWrite()

        End Select
        ' Pending window messages are pumped once more while the buttons are still disabled,
        ' before EnableBtns.
        Threading.Thread.Sleep(1)
        Application.DoEvents()
        EnableBtns()
    End Sub


    ''' <summary>
    ''' Returns "FF" when the last wait ran past two ticks and "00" otherwise, and always clears
    ''' SerialTransmissionFlag. Every caller reaches it only after its own limit (2 or 20) was
    ''' exceeded, so from these calls it returns "FF".
    ''' </summary>
    Private Function CheckSerialResponseTime() As String

        If (_100msCounter > 2) Then
            SerialTransmissionFlag = False
            Return "FF"
        End If
        SerialTransmissionFlag = False
        Return "00"
    End Function
    ''' <summary>
    ''' Sends a nine-byte frame with the address in byte 3 and waits for reply text containing "0A
    ''' 0D". The reply is hex text with three characters per byte (two digits and a space), so
    ''' offset 6 is the third byte and offset 9 the fourth. Returns the third byte's two digits; ""
    ''' if busy or the address is outside 0..&amp;HFF; "FF" after three ticks without a complete
    ''' reply.
    ''' </summary>
    Private Function ReadRegister(ByVal RegAddr As Integer) As String

        Dim txByte1(9) As Byte

        If SerialTransmissionFlag = True Then Return ""
        ' The address goes into a single Byte of the frame, so a value above &HFF would overflow
        ' on assignment.
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        ExpectedByteCount = 7
        txByte1(0) = &H43
        txByte1(1) = &H52
        txByte1(2) = &H30
        txByte1(3) = RegAddr
        txByte1(4) = &H0
        txByte1(5) = &H0
        txByte1(6) = &H0
        txByte1(7) = &HA
        txByte1(8) = &HD
        ' Only elements 0 to 8 are sent; the array has ten elements.
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        ' Resetting the counter here makes the timeout count from this send, not from an earlier
        ' transfer.
        _100msCounter = 0

        ' Nothing in this method fills RxString after clearing it, so the loop only ends because
        ' DoEvents lets the handler that appends received data run.
        Do While Not RxString.Contains("0A 0D")

            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()

            End If
        Loop
        Dim MSB(1) As Char
        ' Needs at least eight characters in RxString; a shorter reply that still contains "0A 0D"
        ' makes ToCharArray throw ArgumentOutOfRangeException.
        MSB = RxString.ToCharArray(6, 2)
        ReadRegister = New String(MSB)
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' Same wait and three-tick timeout as ReadRegister with different command bytes; only the
    ''' third reply byte is returned.
    ''' </summary>
    Private Function ReadRegisterXGA(ByVal RegAddr As Integer) As String

        Dim txByte1(9) As Byte

        If SerialTransmissionFlag = True Then Return ""
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        ExpectedByteCount = 7
        txByte1(0) = 67
        txByte1(1) = 82
        txByte1(2) = 49
        txByte1(3) = RegAddr
        txByte1(4) = 0
        txByte1(5) = 0
        txByte1(6) = &H53
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")


            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()
            End If
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(6, 2)
        ReadRegisterXGA = New String(MSB)
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' Returns the third reply byte as two hex digits.
    ''' </summary>
    Private Function ReadFPGARegister(ByVal RegAddr As Integer) As String

        Dim txByte1(9) As Byte

        If SerialTransmissionFlag = True Then Return ""
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        txByte1(0) = &H43
        txByte1(1) = &H47
        txByte1(2) = &H46
        txByte1(3) = RegAddr
        txByte1(4) = &H0
        txByte1(5) = &H0
        txByte1(6) = &H0
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()
            End If
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(6, 2)
        ReadFPGARegister = New String(MSB)
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' Builds one value from two reply bytes: the pair at offset 6 is multiplied by 256, so it is
    ''' the high byte, and the pair at offset 9 is the low byte.
    ''' </summary>
    Private Function ReadVGNRegister(ByVal RegAddr As Integer) As String

        Dim txByte1(9) As Byte

        If SerialTransmissionFlag = True Then Return ""
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        txByte1(0) = &H43
        txByte1(1) = &H41 'Commands
        txByte1(2) = &H4F
        txByte1(3) = RegAddr
        txByte1(4) = &H0
        txByte1(5) = &H0
        txByte1(6) = &H0
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()
            End If
        Loop
        Dim MSB(1) As Char
        Dim LSB(1) As Char
        MSB = RxString.ToCharArray(6, 2)
        LSB = RxString.ToCharArray(9, 2)
        ReadVGNRegister = Hex2Dec(New String(LSB)) + Hex2Dec(New String(MSB)) * 256
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' The table number goes in byte 4 beside the address. The byte order is the reverse of
    ''' ReadVGNRegister: offset 6 is the low byte and offset 9, times 256, the high byte.
    ''' </summary>
    Private Function ReadGammaRegister(ByVal RegAddr As Integer, tbl As Byte) As String
        Dim txByte1(9) As Byte

        If SerialTransmissionFlag = True Then Return ""
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        txByte1(0) = &H43
        txByte1(1) = &H4E
        txByte1(2) = &H4F
        txByte1(3) = RegAddr
        txByte1(4) = tbl
        txByte1(5) = &H0
        txByte1(6) = &H0
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()
            End If
        Loop
        Dim MSB(1) As Char
        Dim LSB(1) As Char

        MSB = RxString.ToCharArray(6, 2)
        LSB = RxString.ToCharArray(9, 2)

        ReadGammaRegister = Hex2Dec(New String(MSB)) + Hex2Dec(New String(LSB)) * 256
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' Shows the third reply byte divided by 100, so a stored value of 220 displays as 2.2. On
    ''' timeout the box keeps its old text.
    ''' </summary>
    Private Sub ReadSystemGamma()
        Dim txByte1(9) As Byte

        If SerialTransmissionFlag = True Then Exit Sub
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        txByte1(0) = &H43
        txByte1(1) = &H73  'Commands
        txByte1(2) = &H4F  'Commands
        txByte1(3) = &H0
        txByte1(4) = &H0
        txByte1(5) = &H0
        txByte1(6) = &H0
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                SerialTransmissionFlag = False
                Exit Sub
            End If
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(6, 2)
        txtSystemGamma.Text = Hex2Dec(New String(MSB)) / 100
        SerialTransmissionFlag = False
    End Sub

    ''' <summary>
    ''' Sends the gamma in the text box scaled by 100, so "2.2" becomes 220 in byte 4 of the frame.
    ''' </summary>
    Private Sub WriteSystemGamma()
        Dim txByte1(9) As Byte
        Dim dataVal As Integer

        If SerialTransmissionFlag = True Then Exit Sub
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        dataVal = Val(txtSystemGamma.Text) * 100
        ' Clamping to 10-250 keeps the value inside the Byte it is written to; anything over 255
        ' or below 0 would overflow on assignment. The box and message are updated so the user sees
        ' the value actually sent.
        If dataVal > 250 Then
            dataVal = 250
            txtSystemGamma.Text = "2.5"
            txtSoftMesg.Text = "System Gamma between (0.1 - 2.5)"
        ElseIf dataVal < 10 Then
            dataVal = 10
            txtSystemGamma.Text = "0.1"
            txtSoftMesg.Text = "System Gamma between (0.1 - 2.5)"
        End If
        txByte1(0) = &H43
        txByte1(1) = &H6E
        txByte1(2) = &H4F
        txByte1(3) = &H0
        txByte1(4) = dataVal
        txByte1(5) = &H0
        txByte1(6) = &H0
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                SerialTransmissionFlag = False
                Exit Sub
            End If

            EnableBtns()
        Loop
        SerialTransmissionFlag = False
    End Sub
    ''' <summary>
    ''' EEPROM reads wait up to 20 ticks, ten times longer than the register reads, before returning
    ''' "FF".
    ''' </summary>
    Private Function ReadOLEDEEPROM(ByVal RegAddr As Integer) As String

        Dim txByte1(9) As Byte

        If SerialTransmissionFlag = True Then Return ""
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()

        txByte1(0) = &H43
        txByte1(1) = &H72  'Commands
        txByte1(2) = &H31
        txByte1(3) = RegAddr
        txByte1(4) = &H0
        txByte1(5) = &H0
        txByte1(6) = &H49
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)

        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 20 Then
                Return CheckSerialResponseTime()
            End If
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(6, 2)

        ReadOLEDEEPROM = New String(MSB)
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' Sends four separate single bytes, with a 1 ms pause after each of the first three, instead
    ''' of one nine-byte frame. The answer is the first two characters of the reply. The port is not
    ''' opened here, so SerialPort1 must already be open.
    ''' </summary>
    Private Function ReadOLEDEEPROMSXGA(ByVal RegAddr As Integer) As String

        Dim txByte1(1) As Byte

        If SerialTransmissionFlag = True Then Return ""
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True
        ExpectedByteCount = 3
        txByte1(0) = 101
        SerialPort1.Write(txByte1, 0, 1)
        Threading.Thread.Sleep(1)
        txByte1(0) = 72
        SerialPort1.Write(txByte1, 0, 1)
        Threading.Thread.Sleep(1)
        txByte1(0) = RegAddr
        SerialPort1.Write(txByte1, 0, 1)
        Threading.Thread.Sleep(1)
        txByte1(0) = 114
        RxString = ""
        SerialPort1.Write(txByte1, 0, 1)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()
            End If
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(0, 2)
        ReadOLEDEEPROMSXGA = New String(MSB)
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' Same frame and 20-tick wait as ReadOLEDEEPROM, but returns the third reply byte as a number
    ''' instead of hex text.
    ''' </summary>
    Private Function ReadOLEDSerial(ByVal RegAddr As Integer) As Byte

        Dim txByte1(9) As Byte

        If SerialTransmissionFlag = True Then Return 0
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()

        txByte1(0) = &H43
        txByte1(1) = &H72  'Commands
        txByte1(2) = &H31
        txByte1(3) = RegAddr
        txByte1(4) = &H0
        txByte1(5) = &H0
        txByte1(6) = &H49
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)

        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 20 Then
                Return Hex2Dec(CheckSerialResponseTime())
            End If
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(6, 2)

        ReadOLEDSerial = Hex2Dec(New String(MSB))
        SerialTransmissionFlag = False
    End Function
    ''' <summary>
    ''' Numeric counterpart of ReadOLEDEEPROMSXGA: same byte sequence, and the port must already be
    ''' open.
    ''' </summary>
    Private Function ReadOLEDSerialSXGA(ByVal RegAddr As Integer) As Byte

        Dim txByte1(1) As Byte

        If SerialTransmissionFlag = True Then Return 0
        If RegAddr > &HFF Or RegAddr < 0 Then Return 0
        SerialTransmissionFlag = True
        ExpectedByteCount = 3
        txByte1(0) = 101
        SerialPort1.Write(txByte1, 0, 1)
        Threading.Thread.Sleep(1)
        txByte1(0) = 72
        SerialPort1.Write(txByte1, 0, 1)
        Threading.Thread.Sleep(1)
        txByte1(0) = RegAddr
        SerialPort1.Write(txByte1, 0, 1)
        Threading.Thread.Sleep(1)
        txByte1(0) = 114
        RxString = ""
        SerialPort1.Write(txByte1, 0, 1)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return Hex2Dec(CheckSerialResponseTime())
            End If
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(0, 2)
        ReadOLEDSerialSXGA = Hex2Dec(New String(MSB))
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' Both address and data must lie in 0..&amp;HFF, or "" is returned with nothing sent. The
    ''' returned text is the reply's fourth byte (offset 9), not the third as in the reads.
    ''' </summary>
    Private Function WriteRegister(ByVal RegAddr As Integer, ByVal data As Integer) As String

        Dim txByte1(9) As Byte

        If SerialTransmissionFlag = True Then Return ""
        If data > &HFF Or data < 0 Then Return ""
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True

        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        txByte1(0) = &H43
        txByte1(1) = &H57  'Commands
        txByte1(2) = &H4F  'Commands
        txByte1(3) = RegAddr
        txByte1(4) = data
        txByte1(5) = &H0
        txByte1(6) = &H0
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()

        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")

            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            System.Threading.Thread.Sleep(10)
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()
            End If
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(9, 2)
        WriteRegister = New String(MSB)
        SerialTransmissionFlag = False
    End Function
    ''' <summary>
    ''' Uses different command bytes from WriteRegister and gives up after three ticks with "FF".
    ''' </summary>
    Private Function WriteRegisterXGA(ByVal RegAddr As Integer, ByVal data As Integer) As String

        Dim txByte1(9) As Byte
        If SerialTransmissionFlag = True Then Return ""
        If data > &HFF Or data < 0 Then Return ""
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        txByte1(0) = &H43
        txByte1(1) = &H57
        txByte1(2) = &H31
        txByte1(3) = RegAddr
        txByte1(4) = data
        txByte1(5) = &H0
        txByte1(6) = &H53
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()
            End If
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(9, 2)
        WriteRegisterXGA = New String(MSB)
        SerialTransmissionFlag = False
    End Function
    ''' <summary>
    ''' Returns the reply's third byte; after three ticks without a reply it returns "FF".
    ''' </summary>
    Private Function WriteFPGARegister(ByVal RegAddr As Integer, ByVal data As Integer) As String

        Dim txByte1(9) As Byte
        If SerialTransmissionFlag = True Then Return ""
        If data > &HFF Or data < 0 Then Return ""
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        txByte1(0) = &H43  'Command
        txByte1(1) = &H48  'Command
        txByte1(2) = &H4F  'Command
        txByte1(3) = RegAddr
        txByte1(4) = data
        txByte1(5) = &H0
        txByte1(6) = &H0
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()
            End If
        Loop

        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(6, 2)
        WriteFPGARegister = New String(MSB)
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' All four parameters are Bytes, so an Integer argument above 255 throws OverflowException at
    ''' the call site, before any check here runs. data1 goes in byte 4, data2 in byte 5 and the
    ''' table in byte 6.
    ''' </summary>
    Private Function WriteGammaRegister(ByVal RegAddr As Byte, ByVal data1 As Byte, ByVal data2 As Byte, tbl As Byte) As String

        Dim txByte1(9) As Byte
        If SerialTransmissionFlag = True Then Return ""
        If data1 > &HFF Then Return ""
        If data2 > &HFF Then Return ""
        If RegAddr > &HFF Or RegAddr < 0 Then Return ""
        SerialTransmissionFlag = True

        ExpectedByteCount = 7
        If SerialPort1.IsOpen = False Then SerialPort1.Open()

        txByte1(0) = 67
        txByte1(1) = 75  'Commands
        txByte1(2) = 79  'Commands
        txByte1(3) = RegAddr
        txByte1(4) = data1
        txByte1(5) = data2
        txByte1(6) = tbl
        txByte1(7) = &HA
        txByte1(8) = &HD
        RxString = ""
        SerialPort1.Write(txByte1, 0, 9)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 2 Then
                Return CheckSerialResponseTime()
            End If
        Loop

        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(6, 2)

        WriteGammaRegister = New String(MSB)
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' Sends a one-byte command, waits 40 ms, then sends the value byte. No reply is read; the
    ''' fixed 100 ms pause is the only spacing before the next transfer. VBH must be 0..255 or the
    ''' Byte assignment overflows.
    ''' </summary>
    Private Sub SetVBHSVGA(VBH As Integer)

        Dim txByte1(1) As Byte
        If SerialTransmissionFlag = True Then Exit Sub
        SerialTransmissionFlag = True

        ExpectedByteCount = 3
        txByte1(0) = &H55
        SerialPort1.Write(txByte1, 0, 1)
        System.Threading.Thread.Sleep(40)
        txByte1(0) = VBH
        SerialPort1.Write(txByte1, 0, 1)
        System.Threading.Thread.Sleep(1)

        Application.DoEvents()
        System.Threading.Thread.Sleep(100)

        SerialTransmissionFlag = False

    End Sub
    ''' <summary>
    ''' Same two-byte sequence as SetVBHSVGA with a different command byte; VCOM must also fit in
    ''' 0..255.
    ''' </summary>
    Private Sub SetVCOMSVGA(VCOM As Integer)

        Dim txByte1(1) As Byte
        If SerialTransmissionFlag = True Then Exit Sub
        SerialTransmissionFlag = True

        ExpectedByteCount = 3
        txByte1(0) = &H43
        SerialPort1.Write(txByte1, 0, 1)
        System.Threading.Thread.Sleep(40)
        txByte1(0) = VCOM
        SerialPort1.Write(txByte1, 0, 1)
        System.Threading.Thread.Sleep(1)

        Application.DoEvents()
        System.Threading.Thread.Sleep(100)

        SerialTransmissionFlag = False

    End Sub
    ''' <summary>
    ''' Switches the input with one command byte and reads no reply. SerialTransmissionFlag stays
    ''' set through both pauses and the DoEvents between them, so no other transfer sends meanwhile.
    ''' </summary>
    Private Sub SetSVGAComposite()


        Dim txByte1(1) As Byte

        If SerialTransmissionFlag = True Then Exit Sub
        SerialTransmissionFlag = True
        ExpectedByteCount = 3
        txByte1(0) = &H63
        SerialPort1.Write(txByte1, 0, 1)
        System.Threading.Thread.Sleep(40)

        Application.DoEvents()
        System.Threading.Thread.Sleep(100)

        SerialTransmissionFlag = False

    End Sub
    ''' <summary>
    ''' Same sequence as SetSVGAComposite with a different command byte.
    ''' </summary>
    Private Sub SetSVGAPCVideo()


        Dim txByte1(1) As Byte
        If SerialTransmissionFlag = True Then Exit Sub
        SerialTransmissionFlag = True
        ExpectedByteCount = 3
        txByte1(0) = &H70
        SerialPort1.Write(txByte1, 0, 1)
        System.Threading.Thread.Sleep(40)

        Application.DoEvents()
        System.Threading.Thread.Sleep(100)

        SerialTransmissionFlag = False

    End Sub
    ''' <summary>
    ''' Takes two values from one reply: the byte at offset 0 into VBH and the byte at offset 3 into
    ''' VCOM. After 35 ticks without a reply both ByRef arguments keep what the caller passed in.
    ''' </summary>
    Private Sub ReadBRTSVGA(ByRef VBH As String, ByRef VCOM As String)

        Dim txByte1(1) As Byte
        If SerialTransmissionFlag = True Then Exit Sub
        SerialTransmissionFlag = True
        ExpectedByteCount = 4
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        txByte1(0) = &H53
        RxString = ""
        SerialPort1.Write(txByte1, 0, 1)
        System.Threading.Thread.Sleep(1)

        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()
            If _100msCounter > 35 Then

                SerialTransmissionFlag = False
                Exit Sub
            End If
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
        Loop
        Dim MSB(1) As Char
        MSB = RxString.ToCharArray(0, 2)
        VBH = New String(MSB)
        MSB = RxString.ToCharArray(3, 2)
        VCOM = New String(MSB)
        SerialTransmissionFlag = False
    End Sub
    ''' <summary>
    ''' Returns the first two reply characters, or "" when busy or after 35 ticks without a reply.
    ''' </summary>
    Private Function ReadVersionSVGA() As String

        Dim txByte1(1) As Byte

        If SerialTransmissionFlag = True Then Return ""
        SerialTransmissionFlag = True
        ExpectedByteCount = 3

        txByte1(0) = &H56
        RxString = ""
        SerialPort1.Write(txByte1, 0, 1)

        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()
            If _100msCounter > 35 Then
                SerialTransmissionFlag = False
                Return ""
            End If
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
        Loop
        Dim MSB(1) As Char
        Dim macroid As String
        macroid = ""
        If RxString <> "" Then
            MSB = RxString.ToCharArray(0, 2)
            macroid = New String(MSB)
        End If
        ReadVersionSVGA = macroid
        SerialTransmissionFlag = False
    End Function

    ''' <summary>
    ''' The whole register set comes back in one reply, three characters per register, so it must
    ''' hold at least 3 * DUTRegistersCount + 2 characters. With DUTRegistersCount = 8 the last read
    ''' starts at offset 24 and needs 26 characters, or ToCharArray throws.
    ''' </summary>
    Private Sub ReadRegisterSVGA()  'Send the command "R" to the SVGA target to receive all the register's values at once

        Dim txByte1(1) As Byte
        Dim regVal As String
        Dim indx As Integer
        Dim n As Integer


        If SerialTransmissionFlag = True Then Exit Sub
        SerialTransmissionFlag = True
        ExpectedByteCount = 29
        txByte1(0) = 82

        RxString = ""
        SerialPort1.Write(txByte1, 0, 1)
        Application.DoEvents()
        _100msCounter = 0

        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()  'Force the system to "do the events". This means that the latest event will be executed at this point. In this 
            'case this event is triggered by the timer. So the switch condition should be updated while the loop is still running because 
            'you are giving the opportunity to the Property Get to report the latest updated value.
            If _100msCounter > 35 Then 'on timeout set dummy "XX" to all register boxes
                For n = 0 To DUTRegistersCount
                    txtBoxArray(n).Text = "XX"
                    txtBoxChangeBackColor(n)
                Next
                SerialTransmissionFlag = False
                Exit Sub

            End If
        Loop
        Dim charArrayVal(1) As Char
        indx = 0

        For n = 0 To DUTRegistersCount

            'Format the response from hexa to string and place it to the appropiate register text box
            charArrayVal = RxString.ToCharArray(indx, 2)  'In response the +3 comes for every burst:   burst(0)=high buye , burst(1)=low byte , burst(2)=space
            regVal = New String(charArrayVal)

            ' A register reported as "FF" is displayed as "00", so "FF" never appears in the boxes
            ' after this read.
            If regVal = "FF" Then regVal = "00"
            txtBoxArray(n).Text = regVal
            txtBoxChangeBackColor(n)
            indx = indx + 3
            ' Pumps events after each box so the form can repaint while the boxes fill.
            Application.DoEvents()
        Next n
        SerialTransmissionFlag = False

    End Sub

End Class
