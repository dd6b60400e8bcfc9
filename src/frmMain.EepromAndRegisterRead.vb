' Reads a display module's EEPROM and live registers over SerialPort1 into the form's text boxes,
' and writes the boxes back to the EEPROM. The EEPROM read walks addresses 0-147 and sends each
' byte range to a matching place: serial, lot and wafer text, register boxes, FPGA boxes, 16-bit
' VGN and gamma pairs, or calibration bytes that are only logged. EEPROMWrite sends the same
' fields back as 9-byte commands in a fixed order, waits for a reply to each, and then sends a
' save command. The register read chooses its method by the DUT string. Both click handlers
' disable the buttons while they work and call Application.DoEvents so the form keeps repainting.
' RxString and _100msCounter are cleared here but advanced elsewhere, and together they pace every
' command EEPROMWrite sends.
Option Explicit On
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Threading
Imports System.IO.Ports


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Chooses which of two background colors txtBoxChangeBackColor paints. It flips only when the
    ''' box at index RegistersCount is painted, so boxes painted before that call share one color
    ''' and the next pass uses the other.
    ''' </summary>
    Dim lastcolor As Boolean
    ''' <summary>
    ''' Sent by EEPROMWrite as the data byte for address 147.
    ''' </summary>
    Dim OledStack As Byte
    ''' <summary>
    ''' Sent by EEPROMWrite as the data byte for address 146.
    ''' </summary>
    Dim OledColor As Byte
#End Region

#Region "EEPROM Read/Write"

    ''' <summary>
    ''' Reads one address per loop pass and routes each value by address range to the serial, lot or
    ''' wafer text, the register, FPGA, VGN or gamma boxes, or the Msgs log. It then reads the
    ''' firmware version and the product ID before re-enabling the buttons.
    ''' </summary>
    Private Sub btnReadEEPROM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadEEPROM.Click
        If (IsProductSelected() = False) Then Return

        ' Holds the value of each address only as text for the Msgs log lines; nothing else reads
        ' it.
        Dim eepromValues(256) As String
        Dim RegisterString As String
        Dim address, vgnArrayIndex, gammaArrayIndex As Integer
        Dim tempByte As Byte
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        DisableBtns()
        gbx2.Enabled = True
        vgnArrayIndex = 0
        gammaArrayIndex = 0
        txtBoxArray(0).Text = "00"
        ' The lot box starts with the two-character prefix "L2" and receives six characters from
        ' addresses 5-10, giving the eight characters checkValidSerialInfo expects. EEPROMWrite
        ' skips these first two characters when it writes the lot back.
        txtNumLot.Text = "L2"
        txtNumWafer.Text = ""
        txtNumSerial.Text = ""
        ' Address layout: 0-4 serial, 5-10 lot, 11-14 wafer, 15 reserved, 16-81 register defaults,
        ' 83-84 FPGA, 85-116 VGN, 117-134 gamma, 137 month, 138 day, 139-140 year, 142-143 slope,
        ' 144-145 intercept; the other addresses in this range match no branch and are not read.
        For address = 0 To 147
            ' Address 0 gets an extra read whose result is dropped, and then the stored read
            ' follows. btnReadRegisters_Click uses the same discarded first read at index 0.
            If (address = 0) Then ReadOLEDSerial(address)
            If address < 5 Then
                ' Each of addresses 0-4 holds one character code. Chr turns it into the character
                ' appended to the serial box, and Asc turns it back into the number shown in the
                ' log.
                RegisterString = Chr(ReadOLEDSerial(address))
                txtNumSerial.Text &= RegisterString
                eepromValues(address) = Asc(RegisterString)
                Msgs.Text &= address & "  SN: " & eepromValues(address) & ",  " & RegisterString & vbCr & vbLf
            End If
            If address > 4 And address < 11 Then
                RegisterString = Chr(ReadOLEDSerial(address))
                txtNumLot.Text &= RegisterString
                eepromValues(address) = Asc(RegisterString)
                Msgs.Text &= address & "  LOT: " & eepromValues(address) & ",  " & RegisterString & vbCr & vbLf
            End If
            If address > 10 And address < 15 Then
                RegisterString = Chr(ReadOLEDSerial(address))
                txtNumWafer.Text &= RegisterString
                eepromValues(address) = Asc(RegisterString)
                Msgs.Text &= address & "  WAFER: " & eepromValues(address) & ",  " & RegisterString & vbCr & vbLf
            End If
            If address = 15 Then
                ' The reserved byte is logged only and goes to no box.
                RegisterString = ReadOLEDEEPROM(address)
                eepromValues(address) = RegisterString
                Msgs.Text &= address & "  RESV: " & eepromValues(address) & ",  " & RegisterString & vbCr & vbLf
            End If

            If address > 15 And address < 82 Then
                RegisterString = ReadOLEDEEPROM(address)
                ' Addresses 16-81 map to register boxes 0-65. For example, address 20 fills
                ' txtBoxArray(4) and is logged with DefaultRegNames(4).
                txtBoxArray(address - 16).Text = RegisterString
                txtBoxChangeBackColor(address - 16)
                eepromValues(address) = RegisterString


                Msgs.Text &= address & ": " & modDefaultRegisters.DefaultRegNames(address - 16) & ": " & RegisterString & ",  " & vbCr & vbLf
            End If

            ' Only 83 and 84 fall in this range, and address 82 matches no branch. The value lands
            ' in FPGA box address minus 81, so boxes 2 and 3, the same boxes EEPROMWrite sends
            ' back to 83-84.
            If (address > 82 And address < 85) Then
                RegisterString = ReadOLEDEEPROM(address)
                eepromValues(address) = RegisterString
                txtBoxFPGAArray(address - 81).Text = RegisterString
                Msgs.Text &= address & "  FPGA, " & RegisterString & vbCr & vbLf
            End If

            If (address > 84 And address < 117) Then
                If (address = 85) Then vgnArrayIndex = 0
                ' Each VGN value spans two addresses. The odd address holds the high byte, which
                ' is kept in tempByte until the following even address supplies the low byte. For
                ' example, a high byte of 4 at 85 and a low byte of 0 at 86 give 4*256+0 = 1024 in
                ' VGN box 0.
                If (address Mod 2 = 1) Then ' for odd numbered registers (even indexed)
                    tempByte = Hex2Dec(ReadOLEDEEPROM(address))
                    eepromValues(address) = CStr(tempByte)
                Else
                    RegisterString = ReadOLEDEEPROM(address)
                    ' Only the first eight pairs (85/86 through 99/100) reach boxes, which matches
                    ' the eight pairs EEPROMWrite sends. The pairs at 101-116 are read and logged
                    ' only.
                    If (vgnArrayIndex < 8) Then
                        txtBoxVGNArray(vgnArrayIndex).Text = CStr(tempByte * 256 + Hex2Dec(RegisterString))
                        vgnArrayIndex += 1
                    End If
                    eepromValues(address) = RegisterString
                End If
                Msgs.Text &= address & "  VGN: " & eepromValues(address) & ",  " & vbCr & vbLf
            End If

            If (address > 116 And address < 135) Then
                ' vgnArrayIndex is reused here as a position counter within the gamma block. It is
                ' reset at 117 so that even positions (117, 119, ...) give the high byte and odd
                ' positions give the low byte.
                If (address = 117) Then vgnArrayIndex = 0
                If ((vgnArrayIndex Mod 2) = 1) Then
                    RegisterString = ReadOLEDEEPROM(address)
                    ' The 18 addresses 117-134 form nine pairs, so gammaArrayIndex runs from 0 to
                    ' 8. For example, a high byte of 1 followed by a low byte of 44 gives 1*256+44
                    ' = 300.
                    txtBoxGammaArray(gammaArrayIndex).Text = CStr(tempByte * 256 + Hex2Dec(RegisterString))
                    gammaArrayIndex += 1
                    eepromValues(address) = RegisterString
                Else
                    tempByte = Hex2Dec(ReadOLEDEEPROM(address))
                    eepromValues(address) = CStr(tempByte)
                End If
                vgnArrayIndex += 1
                Msgs.Text &= address & "  GAMMA: " & eepromValues(address) & ",  " & vbCr & vbLf
            End If

            ' The date, slope and intercept bytes are converted to numbers and only logged; none
            ' of them is shown in a box. Address 141 falls between the year and slope branches and
            ' is not read.
            If (address = 137) Then
                tempByte = Hex2Dec(ReadOLEDEEPROM(address))
                eepromValues(address) = CStr(tempByte)
                Msgs.Text &= address & " MONTH: " & CStr(tempByte) & ",  " & vbCr & vbLf
            ElseIf address = 138 Then
                tempByte = Hex2Dec(ReadOLEDEEPROM(address))
                eepromValues(address) = CStr(tempByte)
                Msgs.Text &= address & "  DAY: " & CStr(tempByte) & ",  " & vbCr & vbLf
            ElseIf address > 138 And address < 141 Then
                tempByte = Hex2Dec(ReadOLEDEEPROM(address))
                eepromValues(address) = CStr(tempByte)
                Msgs.Text &= address & "  YEAR: " & CStr(tempByte) & ",  " & vbCr & vbLf
            ElseIf address > 141 And address < 144 Then
                tempByte = Hex2Dec(ReadOLEDEEPROM(address))
                eepromValues(address) = CStr(tempByte)
                Msgs.Text &= address & "  SLOPE: " & CStr(tempByte) & ",  " & vbCr & vbLf
            ElseIf address = 144 Then
                tempByte = Hex2Dec(ReadOLEDEEPROM(address))
                eepromValues(address) = CStr(tempByte)
                Msgs.Text &= address & "  INTERCEPT: " & CStr(tempByte) & ",  " & vbCr & vbLf
            ElseIf address = 145 Then
                tempByte = Hex2Dec(ReadOLEDEEPROM(address))
                eepromValues(address) = CStr(tempByte)
                Msgs.Text &= address & "  INTERCEPT: " & CStr(tempByte) & ",  " & vbCr & vbLf
            End If
            ' Letting the message loop run after every address keeps the form repainting and the
            ' new box texts visible during the 148-address walk.
            Application.DoEvents()
        Next

        ' The firmware-version click handler is called directly with Nothing arguments, which
        ' reuses its code once the EEPROM walk is done.
        FWverBtn_Click(Nothing, Nothing)
        Try
            ' Address 255 is read for the product ID. Any exception from the read, the conversion
            ' or the assignment is swallowed, so a failed ID read does not keep the handler from
            ' reaching EnableBtns.
            AssignProductIDToTextBox(Hex2Dec(ReadOLEDEEPROM(255)))
        Catch ex As Exception

        End Try


        ScanDirection = 0
        FlagFailCodeEntered = False
        EnableBtns()

    End Sub

    ''' <summary>
    ''' Each length check is independent, so a unit with several wrong fields gets one message box
    ''' per field. Nothing is returned and nothing is blocked. The lengths follow the read layout:
    ''' the lot is "L2" plus six characters, the wafer four and the serial five.
    ''' </summary>
    Private Sub checkValidSerialInfo()

        If (txtNumLot.Text.Length <> 8) Then MessageBox.Show("Lot # is incorrect, return unit to displaycheck station")

        If (txtNumWafer.Text.Length <> 4) Then MessageBox.Show("Wafer # is incorrect, return unit to displaycheck station")

        If (txtNumSerial.Text.Length <> 5) Then MessageBox.Show("Serial # is incorrect, return unit to displaycheck station")

    End Sub

    ''' <summary>
    ''' Paints one register box Aqua or GreenYellow depending on lastcolor, and switches lastcolor
    ''' for the next pass once the last index is painted.
    ''' </summary>
    Private Sub txtBoxChangeBackColor(ByVal i As Integer)
        If Not lastcolor Then
            txtBoxArray(i).BackColor = Color.Aqua
        ElseIf lastcolor Then
            txtBoxArray(i).BackColor = Color.GreenYellow
        End If
        ' The switch happens only when i equals RegistersCount. A pass that never reaches that
        ' index leaves the color unchanged for the next pass.
        If i = RegistersCount Then
            If Not lastcolor Then
                lastcolor = True
            Else
                lastcolor = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Every command is a 9-byte frame: 'C', a command letter, '1', the address, 0, the data byte,
    ''' 0, LF and CR. The frames sent are 'p' for LED mode, 'w' to write one byte at the address,
    ''' and 'q' twice to save. The order is LED mode, serial, lot, wafer, registers, FPGA, VGN,
    ''' gamma, date, color, stack, then save. Each step waits for a reply before the next starts,
    ''' and address is a Byte, which holds every address sent here.
    ''' </summary>
    Private Sub EEPROMWrite()
        Dim address As Byte
        Dim boxIndex As Byte = 0
        Dim ByteArray(9) As Byte

        If SerialPort1.IsOpen = False Then SerialPort1.Open()

        ' The text is upper-cased before its character codes are sent, so lower-case entries are
        ' stored as upper-case characters.
        txtNumSerial.Text = UCase(txtNumSerial.Text)
        txtNumLot.Text = UCase(txtNumLot.Text)
        txtNumWafer.Text = UCase(txtNumWafer.Text)
        Application.DoEvents()
        'set LED mode
        ByteArray(0) = AscW("C")
        ByteArray(1) = AscW("p")
        ByteArray(2) = AscW("1")
        ByteArray(3) = 0
        ByteArray(4) = 0
        ByteArray(5) = 0
        ByteArray(6) = 0
        ByteArray(7) = 10
        ByteArray(8) = 13

        ' Clearing RxString before each write means the wait below can only match the terminator
        ' of this command's reply, not one left over from the previous command.
        RxString = ""
        SerialPort1.Write(ByteArray, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        _100msCounter = 0
        ' Every command waits for RxString to contain "0A 0D", the hex text of the LF CR pair that
        ' ends each frame, and gives up once _100msCounter passes 12.
        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()
            ' Returning here skips every write and the save, so the module is left unchanged when
            ' the LED-mode command gets no reply; a later unanswered command stops the write there.
            If (_100msCounter > 12) Then Return
        Loop
        ' After the LED-mode reply, an extra 100 ms pause comes before the first byte write. The
        ' later commands wait only for their reply.
        System.Threading.Thread.Sleep(100)

        'UDP. Serial Information
        For address = 0 To 4

            ByteArray(0) = AscW("C")
            ByteArray(1) = AscW("w")
            ByteArray(2) = AscW("1")
            ByteArray(3) = address
            ByteArray(4) = 0
            ' Addresses 0-4 take characters 1-5 of the serial box, so the box needs at least five
            ' characters. With fewer, Mid$ returns an empty string and Asc raises an exception.
            ByteArray(5) = Asc(Mid$(txtNumSerial.Text, address + 1, 1))
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop
        Next
        'UDP. Lot Information
        For address = 5 To 10

            ByteArray(0) = AscW("C")
            ByteArray(1) = AscW("w")
            ByteArray(2) = AscW("1")
            ByteArray(3) = address
            ByteArray(4) = 0
            ' Subtracting 2 maps addresses 5-10 to characters 3-8, which skips the "L2" prefix the
            ' read adds. The lot box therefore needs eight characters.
            ByteArray(5) = Asc(Mid$(txtNumLot.Text, address - 2, 1))
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop
        Next
        'UDP. Wafer Information
        For address = 11 To 14

            ByteArray(0) = AscW("C")
            ByteArray(1) = AscW("w")
            ByteArray(2) = AscW("1")
            ByteArray(3) = address
            ByteArray(4) = 0
            ' Subtracting 10 maps addresses 11-14 to wafer characters 1-4.
            ByteArray(5) = Asc(Mid$(txtNumWafer.Text, address - 10, 1))
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop
        Next
        'UDP 16->81
        For address = 16 To 81

            ByteArray(0) = AscW("C")
            ByteArray(1) = AscW("w")
            ByteArray(2) = AscW("1")
            ByteArray(3) = address
            ByteArray(4) = 0
            ' Box i goes to address i+16, the reverse of the read mapping. Its text is turned into
            ' the byte value by Hex2Dec, the same conversion the read side uses.
            ByteArray(5) = Hex2Dec(txtBoxArray(address - 16).Text)
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop
        Next

        'FPGA boxes 2-3 -> 83-84
        boxIndex = 2
        ' FPGA boxes 2 and 3 go to addresses 83 and 84, which mirrors the address-minus-81 mapping
        ' on the read side.
        For address = 83 To 84

            ByteArray(0) = AscW("C")
            ByteArray(1) = AscW("w")
            ByteArray(2) = AscW("1")
            ByteArray(3) = address
            ByteArray(4) = 0
            ByteArray(5) = Hex2Dec(txtBoxFPGAArray(boxIndex).Text)
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop

            boxIndex += 1
        Next

        '1024-4096. Loop increments by 2...will cause the counter to jump/skip a count
        'so keep a counter for EEPROM in this for-loop
        boxIndex = 0
        ' Each step writes one pair, with the high byte at the address and the low byte at
        ' address+1. Stepping by 2 from 85 to 100 gives eight pairs, taken from VGN boxes 0-7.
        For address = 85 To 100 Step 2

            ByteArray(0) = Asc("C")
            ByteArray(1) = Asc("w")
            ByteArray(2) = Asc("1")
            ByteArray(3) = address
            ByteArray(4) = 0
            ' Val reads the box as decimal text, and Fix drops the fraction of the division. For
            ' example, 300/256 = 1.17 becomes 1 at this address, and 300 Mod 256 = 44 goes to the
            ' next one, so the read side rebuilds 1*256+44 = 300.
            ByteArray(5) = Fix(Val(txtBoxVGNArray(boxIndex).Text) / 256)
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop

            ByteArray(0) = Asc("C")
            ByteArray(1) = Asc("w")
            ByteArray(2) = Asc("1")
            ByteArray(3) = address + 1
            ByteArray(4) = 0
            ByteArray(5) = Fix(Val(txtBoxVGNArray(boxIndex).Text) Mod 256)
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop
            boxIndex += 1
        Next
        boxIndex = 0
        '17665-17687. Only up to register 134
        For address = 117 To 134 Step 2

            ' Stepping by 2 from 117 to 134 gives nine pairs (117/118 through 133/134) from gamma
            ' boxes 0-8. They are split into high and low bytes the same way as VGN.
            ByteArray(0) = AscW("C")
            ByteArray(1) = AscW("w")
            ByteArray(2) = AscW("1")
            ByteArray(3) = address
            ByteArray(4) = 0
            ByteArray(5) = Fix(Val(txtBoxGammaArray(boxIndex).Text) / 256)
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop

            ByteArray(0) = AscW("C")
            ByteArray(1) = AscW("w")
            ByteArray(2) = AscW("1")
            ByteArray(3) = address + 1
            ByteArray(4) = 0
            ByteArray(5) = Fix(Val(txtBoxGammaArray(boxIndex).Text) Mod 256)
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop
            boxIndex += 1
        Next

        'Date
        ' locaiton 137 = 5, 138 = 9, 139 = 20, 140=17,
        'Month
        ByteArray(0) = AscW("C")
        ByteArray(1) = AscW("w")
        ByteArray(2) = AscW("1")
        ByteArray(3) = 137
        ByteArray(4) = 0
        ' The date bytes come from the system date at the time of writing, not from any box on the
        ' form.
        ByteArray(5) = Month(Today)
        ByteArray(6) = 0
        ByteArray(7) = 10
        ByteArray(8) = 13

        RxString = ""
        SerialPort1.Write(ByteArray, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        _100msCounter = 0
        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()
            If (_100msCounter > 12) Then Return
        Loop

        'Day
        ByteArray(0) = AscW("C")
        ByteArray(1) = AscW("w")
        ByteArray(2) = AscW("1")
        ByteArray(3) = 138
        ByteArray(4) = 0
        ByteArray(5) = DateAndTime.Day(Today)
        ByteArray(6) = 0
        ByteArray(7) = 10
        ByteArray(8) = 13

        RxString = ""
        SerialPort1.Write(ByteArray, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        _100msCounter = 0
        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()
            If (_100msCounter > 12) Then Return
        Loop
        'Year
        ByteArray(0) = AscW("C")
        ByteArray(1) = AscW("w")
        ByteArray(2) = AscW("1")
        ByteArray(3) = 139
        ByteArray(4) = 0
        ' The year is split as text into its first two and last two digits, and each part is
        ' stored as a decimal number, so a four-digit year fills addresses 139 and 140.
        ByteArray(5) = Strings.Left(CStr(Year(Today)), 2)
        ByteArray(6) = 0
        ByteArray(7) = 10
        ByteArray(8) = 13

        RxString = ""
        SerialPort1.Write(ByteArray, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        _100msCounter = 0
        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()
            If (_100msCounter > 12) Then Return
        Loop
        'Year
        ByteArray(0) = AscW("C")
        ByteArray(1) = AscW("w")
        ByteArray(2) = AscW("1")
        ByteArray(3) = 140
        ByteArray(4) = 0
        ByteArray(5) = Strings.Right(CStr(Year(Today)), 2)
        ByteArray(6) = 0
        ByteArray(7) = 10
        ByteArray(8) = 13

        RxString = ""
        SerialPort1.Write(ByteArray, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        _100msCounter = 0
        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()
            If (_100msCounter > 12) Then Return
        Loop
        'Color
        ByteArray(0) = AscW("C")
        ByteArray(1) = AscW("w")
        ByteArray(2) = AscW("1")
        ByteArray(3) = 146
        ByteArray(4) = 0
        ' The color byte goes to address 146 and the stack byte to 147. The read loop covers both
        ' addresses but loads neither into OledColor or OledStack.
        ByteArray(5) = OledColor
        ByteArray(6) = 0
        ByteArray(7) = 10
        ByteArray(8) = 13

        RxString = ""
        SerialPort1.Write(ByteArray, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        _100msCounter = 0
        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()
            If (_100msCounter > 12) Then Return
        Loop

        'Stack
        ByteArray(0) = AscW("C")
        ByteArray(1) = AscW("w")
        ByteArray(2) = AscW("1")
        ByteArray(3) = 147
        ByteArray(4) = 0
        ByteArray(5) = OledStack
        ByteArray(6) = 0
        ByteArray(7) = 10
        ByteArray(8) = 13

        RxString = ""
        SerialPort1.Write(ByteArray, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        _100msCounter = 0
        Do While Not RxString.Contains("0A 0D")
            Application.DoEvents()
            If (_100msCounter > 12) Then Return
        Loop
        'Save EEPROM
        For address = 0 To 1
            ' The save command carries no address or data and is sent twice, each time waiting for
            ' its own reply. A timeout on either one returns with nothing further sent.
            ByteArray(0) = AscW("C")
            ByteArray(1) = AscW("q")
            ByteArray(2) = AscW("1")
            ByteArray(3) = 0
            ByteArray(4) = 0
            ByteArray(5) = 0
            ByteArray(6) = 0
            ByteArray(7) = 10
            ByteArray(8) = 13

            RxString = ""
            SerialPort1.Write(ByteArray, 0, 9)
            System.Threading.Thread.Sleep(1)
            Application.DoEvents()
            _100msCounter = 0
            Do While Not RxString.Contains("0A 0D")
                Application.DoEvents()
                If (_100msCounter > 12) Then Return
            Loop
        Next
    End Sub

#End Region

#Region "DUT Read"
    ''' <summary>
    ''' Disables the buttons and reads the device registers into the register boxes with the method
    ''' the DUT string selects. It aborts when the first three boxes all show "FF". Otherwise it
    ''' reads brightness and the firmware version, writes the correction factor, and re-enables the
    ''' buttons.
    ''' </summary>
    Private Sub btnReadRegisters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadRegisters.Click
        Dim registerLoopVariable As Integer
        If (IsProductSelected() = False) Then Return
        DisableBtns()
        ' Box 0 is cleared first so that a stale "FF" in it cannot trip the communication check
        ' below before a fresh value is read.
        txtBoxArray(0).Text = ""
        If SerialPort1.IsOpen = False Then SerialPort1.Open()
        'Sends a read query, parses the output, and puts the data into the textbox
        For registerLoopVariable = 0 To DUTRegistersCount

            ' For "REV2" and "3D", one ReadRegisterSVGA call covers the whole read, and the loop
            ' variable is pushed past DUTRegistersCount so the loop ends after this pass; "3D"
            ' also reads the version first. The other listed types read one register per index
            ' with a discarded extra read at index 0, then fill and color that box. A DUT string
            ' not listed here reads nothing.
            Select Case DUT
                Case "REV2"
                    ReadRegisterSVGA()
                    registerLoopVariable = DUTRegistersCount + 1
                Case "3D"
                    If registerLoopVariable = 0 Then ReadVersionSVGA()
                    ReadRegisterSVGA()
                    registerLoopVariable = DUTRegistersCount + 1
                Case "VGA"
                    If registerLoopVariable = 0 Then ReadRegister(registerLoopVariable)
                    txtBoxArray(registerLoopVariable).Text = ReadRegister(registerLoopVariable)
                    txtBoxChangeBackColor(registerLoopVariable)
                Case "SXGA"
                    If registerLoopVariable = 0 Then ReadRegisterSXGA(registerLoopVariable)
                    txtBoxArray(registerLoopVariable).Text = ReadRegisterSXGA(registerLoopVariable)
                    txtBoxChangeBackColor(registerLoopVariable)
                Case "WUXGA"
                    If registerLoopVariable = 0 Then ReadRegister(registerLoopVariable)
                    txtBoxArray(registerLoopVariable).Text = ReadRegister(registerLoopVariable)
                    txtBoxChangeBackColor(registerLoopVariable)
                Case "SXGA096"
                    If registerLoopVariable = 0 Then ReadRegister(registerLoopVariable)
                    txtBoxArray(registerLoopVariable).Text = ReadRegister(registerLoopVariable)
                    txtBoxChangeBackColor(registerLoopVariable)
                Case "DSVGA"
                    If registerLoopVariable = 0 Then ReadRegister(registerLoopVariable)
                    txtBoxArray(registerLoopVariable).Text = ReadRegister(registerLoopVariable)
                    txtBoxChangeBackColor(registerLoopVariable)
                Case "XGA"
                    If registerLoopVariable = 0 Then ReadRegister(registerLoopVariable)
                    txtBoxArray(registerLoopVariable).Text = ReadRegister(registerLoopVariable)
                    txtBoxChangeBackColor(registerLoopVariable)
            End Select


            ' The check runs on every pass. For per-register types it can fire as soon as box 0
            ' reads "FF", provided boxes 1 and 2 still show "FF" from an earlier read. Aborting
            ' re-enables the buttons and skips the brightness, firmware-version and
            ' correction-factor steps below.
            If txtBoxArray(0).Text = "FF" And txtBoxArray(1).Text = "FF" And txtBoxArray(2).Text = "FF" Then
                MessageBox.Show("Serial communication or device Issue, Confirm a good device is plugged in, then Check cables")
                Call EnableBtns()
                Exit Sub
            End If
            Threading.Thread.Sleep(1)
            Application.DoEvents()
        Next
        ' After a complete read, the brightness and firmware-version click handlers run directly
        ' with Nothing arguments, and then WriteCorrectionFactor runs before the buttons are
        ' re-enabled.
        btnReadBRT_Click(Nothing, Nothing)

        FWverBtn_Click(Nothing, Nothing)
        WriteCorrectionFactor()
        EnableBtns()

    End Sub
#End Region

End Class
