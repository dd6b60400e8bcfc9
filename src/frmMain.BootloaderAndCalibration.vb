Imports System.IO
Imports System.IO.Ports
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProgramFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents btnEEPROMWrite As System.Windows.Forms.Button
    Friend WithEvents txtCurrentTemp As System.Windows.Forms.TextBox
    Friend WithEvents txtCalibrationTemperature As System.Windows.Forms.TextBox
    Friend WithEvents A2Ddata As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ProductIDTextBox As System.Windows.Forms.TextBox
    Friend WithEvents WRProductIDBtn As System.Windows.Forms.Button
    Friend WithEvents WriteEepromLabel As System.Windows.Forms.Label
    Friend WithEvents ReadEepromLabel As System.Windows.Forms.Label

    Private Sub eraseFlash()
        'does erase flash
        Dim memArray(1) As Byte
        Dim i As Long
        Dim O As Integer
        Dim AddressString As String
        Dim byteLow, byteHigh As Byte
        Dim ReturnMessage As String
        Dim cmdBuffer(3) As Byte
        Dim ByteLowAboveFF As Long
        Dim SectionAddress As Integer
        Dim SectionCount As Integer

        MEM_START = &H0
        MEM_END = &H10000

        If Not SerialPort1.IsOpen Then
            SerialPort1.Open()
        End If
        SerialPort1.DiscardInBuffer()

        SectionAddress = 0
        SectionCount = 0

        'write
        For i = MEM_START To MEM_END - 1024 Step 1024
            With SerialPort1

                'convert to hex
                AddressString = Hex(i)
                ' Pads to six hex digits, so 1024 shows as "000400".
                While Len(AddressString) < 6
                    AddressString = "0" & AddressString
                End While

                'calc high and low byte
                byteLow = 0
                byteHigh = 0
                If i > &HFFFF& Then
                    SectionAddress = &H19
                    ByteLowAboveFF = i - &H10000&
                    byteHigh = ByteLowAboveFF \ &H400&
                    byteLow = ByteLowAboveFF - byteHigh * &H400&
                ElseIf i > 1023 Then
                    ' i is always a multiple of 1024 and never passes &HFC00 here. byteHigh is the
                    ' 1 KB block number, 0 to 63, and byteLow comes out 0. For example, i = &H2C00
                    ' gives byteHigh 11 and byteLow 0.
                    byteHigh = i \ 1024
                    byteLow = i - byteHigh * 1024
                Else
                    byteLow = i
                End If

                'send erase tag
                cmdBuffer(0) = &H40     'Erase
                ' The erase frame is &H40, block number, low part, 0. The same first byte is sent
                ' again alone after the 300 ms wait.
                cmdBuffer(1) = byteHigh
                cmdBuffer(2) = byteLow
                cmdBuffer(3) = 0

                'sleep to give Master time to process and send address
                Thread.Sleep(60)

                .Write(cmdBuffer, 0, 4)

                'sleep to give Master time to erase block
                Thread.Sleep(300)

                'Tell Bootload to erase
                .Write(cmdBuffer, 0, 1)      'The actual erase occurs at completion of command to the slave.

                'show on screen
                Msgs.Text = "Erasing 1024 bytes at Address: " & AddressString & vbCrLf
                Application.DoEvents()

                ' Each block takes 60 + 300 + 100 = 460 ms of sleeps, so the 64 blocks take about
                ' 29 s in total.
                Thread.Sleep(100)

            End With
        Next

        'set bootloader to EEPROM
        SetEEPROMbtldr()

        'pause for master to process bootloader command before sending bootloader
        Thread.Sleep(1000)
        ' The ack loops below stop on any received text. Bytes left over from the erase phase
        ' would end the first wait early, so the buffers are cleared after the pause and before
        ' the first bootloader row.
        SerialPort1.DiscardOutBuffer()
        SerialPort1.DiscardInBuffer()

        ' With Step 64, this loop runs for i = 0 and i = 64 only, giving two bootloader rows.
        For i = 0 To &H40 Step 64
            With SerialPort1

                'convert to hex
                ReturnMessage = Nothing
                AddressString = Hex(i)
                While Len(AddressString) < 6
                    AddressString = "0" & AddressString
                End While

                'calc high and low byte
                If i > &HFF& Then
                    byteHigh = i \ &H100&
                    byteLow = i - byteHigh * &H100&
                Else
                    byteHigh = 0
                    byteLow = i
                End If

                'send write tag
                cmdBuffer(0) = 0
                cmdBuffer(1) = byteHigh
                cmdBuffer(2) = byteLow
                cmdBuffer(3) = &H40

                .Write(cmdBuffer, 0, 4)

                Thread.Sleep(160)

                'show on screen
                Msgs.Text = "loading Bootloader at Address: " & AddressString & vbCrLf

                'send the bootloader bytes
                For O = 0 To &H40
                    memArray(0) = Btldr(i + O)
                    'write to port
                    .Write(memArray, 0, 1)
                Next

                Application.DoEvents()

                Thread.Sleep(60)


                ' ReturnMessage starts as Nothing, and in VB Nothing = "" is True, so the loop is
                ' always entered. It ends on the first non-empty ReadExisting, or after 20 ticks
                ' without one, which stops the load as failed. Any text ends the wait, but only a
                ' reply starting with "K" or "N" is reported.
                _100msCounter = 0
                Do While ReturnMessage = ""
                    Application.DoEvents()

                    'get the acknowladge
                    ReturnMessage = .ReadExisting()
                    If InStr(ReturnMessage, "K") = 1 Then
                        Msgs.Text = Msgs.Text & "   Write OK"
                    ElseIf InStr(ReturnMessage, "N") = 1 Then
                        Msgs.Text = Msgs.Text & "Write Failed" & vbCrLf
                    End If
                    Application.DoEvents()
                    If _100msCounter > 20 Then
                        Msgs.Text = Msgs.Text & "Write Failed" & vbCrLf
                        Exit Sub
                    End If

                Loop

                Thread.Sleep(60)
            End With
        Next
    End Sub

    Private Sub writeProgram()
        'does write Program
        Dim i As Long
        Dim O As Integer
        Dim ReturnMessage As String
        Dim memArray(1) As Byte
        Dim allFF As Boolean
        Dim AddressString As String
        Dim byteLow, byteHigh As Byte
        Dim cmdBuffer(3) As Byte
        Dim SectionAddress As Byte
        Dim SectionCount As Integer

        MEM_START = &H100
        MEM_END = &HFFFF

        ReturnMessage = Nothing

        SectionAddress = 0
        SectionCount = 0

        'write
        For i = MEM_START To MEM_END - 63 Step 64

            'make sure the section is being marked as used by MPLAB
            'The section aligns on 4K boundries so no additional alignment to a 128 word address is needed
            If SectionCount = 0 Then
                SectionCount = &H10
            End If
            'Next check if the first 64 bytes of the section has program in it.
            allFF = False
            ' allFF is set True when at least one byte is not &HFF. A row of only &HFF is skipped
            ' and its address is never sent.
            For O = 0 To 64
                If mem(i + O) <> &HFF Then
                    'we have at least one byte that is not &HFF so ok to load this section
                    allFF = True

                    Exit For
                End If
            Next
            If allFF = True Then

                With SerialPort1
                    Thread.Sleep(160)
                    ReturnMessage = Nothing
                    memArray(0) = 0
                    'convert to hex
                    AddressString = Hex(i)
                    While Len(AddressString) < 6
                        AddressString = "0" & AddressString
                    End While


                    'get the high and low address
                    byteHigh = 0
                    byteLow = 0
                    If i > &HFF& Then
                        ' Splits the address into its two bytes. For example, &H1A40 gives
                        ' byteHigh &H1A and byteLow &H40. The last row starts at &HFFFF - 63 =
                        ' &HFFC0, so byteHigh never exceeds &HFF.
                        byteHigh = i \ &H100
                        byteLow = i - byteHigh * &H100
                    Else
                        byteLow = i
                    End If

                    'send write tag
                    cmdBuffer(0) = SectionAddress     'Program Command
                    ' The frame is [0, high, low, &H40]. This is the same layout as the bootloader
                    ' row write in eraseFlash, since SectionAddress stays 0 here.
                    cmdBuffer(1) = byteHigh
                    cmdBuffer(2) = byteLow
                    cmdBuffer(3) = &H40

                    'sleep to give Master time to process and send address
                    .Write(cmdBuffer, 0, 4)
                    Thread.Sleep(60)

                    'show on screen
                    Msgs.Text = "Loading NEW code at Address: " & AddressString & vbCrLf

                    'write the block
                    For O = 0 To 64

                        memArray(0) = mem(i + O)

                        'write to port
                        .Write(memArray, 0, 1)
                    Next
                    Application.DoEvents()
                    Thread.Sleep(60)


                    ' ReturnMessage is reset to Nothing above, which compares equal to "" and
                    ' forces at least one read. The loop ends on a non-empty reply, or after 20
                    ' ticks of a silent target, which stops the programming as failed.
                    _100msCounter = 0
                    Do While ReturnMessage = ""
                        Application.DoEvents()

                        'get the acknowladge
                        ReturnMessage = .ReadExisting()
                        If InStr(ReturnMessage, "K") = 1 Then
                            Msgs.Text = Msgs.Text & "   Write OK"
                        ElseIf InStr(ReturnMessage, "N") = 1 Then
                            Msgs.Text = Msgs.Text & "Write Failed" & vbCrLf
                        End If
                        Application.DoEvents()
                        If _100msCounter > 20 Then
                            Msgs.Text = Msgs.Text & "Write Failed" & vbCrLf
                            Exit Sub
                        End If

                    Loop

                    Thread.Sleep(120)

                End With

            End If
            SectionCount = SectionCount - 1
        Next

    End Sub

    Private Sub Program_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Program.Click
        Dim Connected As Boolean

        Connected = False

        If cmbPort.Text = "" Then
            MsgBox("Select a Comm Port First.")
            Exit Sub
        End If

        With OpenFileDialog1
            OpenFileDialog1.Title = "Hex file to load"
            OpenFileDialog1.DefaultExt = ".hex"
            OpenFileDialog1.Filter = "Hex (*.hex)|*.hex|All Files (*.*)|*.*"

            'If Cancelled return
            If OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            If Len(OpenFileDialog1.FileName) = 0 Then
                Exit Sub
            End If

            'check the file type
            If LCase(Strings.Right(OpenFileDialog1.FileName, 4)) <> ".hex" Then
                MsgBox("Invalid file")
                Exit Sub
            End If

            ProgramFileTextBox.Text = OpenFileDialog1.FileName
            ' The file is loaded into mem before the port is touched, so a bad file stops here
            ' without sending anything to the target.
            If Not LoadHexFile(OpenFileDialog1.FileName) Then Exit Sub
        End With

        ' ConnectToBootloader closes and reopens the port itself, so this Open only keeps the port
        ' usable until then.
        If Not SerialPort1.IsOpen Then
            SerialPort1.Open()
        End If
        Connected = ConnectToBootloader()
        Application.DoEvents()

        If Connected = False Then
            'No Bootloader present
            MsgBox("You must be connected to the bootloader first")
        Else
            'writeProgram to flash
            writeProgram()
            Application.DoEvents()
            Msgs.Text = Msgs.Text & " Finished." & vbCrLf
        End If
    End Sub

    Private Function ConnectToBootloader() As Boolean
        Dim i As Integer
        Dim Connected As Boolean
        Dim BootString As String

        If SerialPort1.IsOpen = True Then
            SerialPort1.Close()
        End If
        BootString = ""

        Connected = False


        'open the communcation port
        If Not SerialPort1.IsOpen Then
            SerialPort1.Open()
        End If
        With SerialPort1

            SerialPort1.DiscardInBuffer()
            SerialPort1.DiscardOutBuffer()

            ConnectToBootloader = False
            Dim BufTimer As Single
            For i = 1 To 20
                Application.DoEvents()
                'write it to the Comm Port
                .Write("E")

                Application.DoEvents()
                BufTimer = 0

                'Let Buffer fill
                BootString = SerialPort1.ReadExisting()
                Msgs.Text = Msgs.Text & BootString & ", "
                Application.DoEvents()

                ' Each poll replaces BootString rather than appending to it, so the "A" has to
                ' arrive within a single ReadExisting chunk. One attempt polls up to 20 times at
                ' about 60 ms, roughly 1.2 s. All 20 attempts take roughly 24 s before giving up.
                Do Until (InStr(BootString, "A") <> 0) Or (BufTimer >= 20)
                    Thread.Sleep(30)
                    Application.DoEvents()

                    BootString = SerialPort1.ReadExisting
                    BufTimer = BufTimer + 1

                    Application.DoEvents()
                    Thread.Sleep(30)
                Loop
                Msgs.Text = Msgs.Text & i & vbTab

                If InStr(BootString, "A") > 0 Then
                    Connected = True
                    ConnectToBootloader = True
                    Exit For
                End If
            Next

            'make sure the Ached was valid
            If Connected = False Then
                ' On failure the port is left closed. Later commands in this form reopen it
                ' themselves.
                SerialPort1.Close()

                Msgs.Text = Msgs.Text & "Not Connected"
                ConnectToBootloader = False
            Else
                Msgs.Text = Msgs.Text & "Connected" & vbCrLf
                ConnectToBootloader = True
            End If

        End With

    End Function

    Public Function LoadHexFile(ByVal name As String) As Boolean
        Dim FileNum As Long
        Dim Text As String
        Dim address As Long
        Dim i As Long
        Dim PrevAddr As Long
        Dim C As Byte
        Dim length As Integer
        PrevAddr = 0

        'initialize the memory & set all bytes to empty
        For i = 0 To &H10000
            ' Every address not named in the file reads as &HFF, the erased value. writeProgram
            ' skips any row that holds only &HFF, so this fill decides which rows get sent. mem
            ' must have indices through &H10000, the 65th byte of the top row.
            mem(i) = &HFF
        Next i

        ' L1 reports open failures and L3 reports errors while reading lines; both leave mem
        ' partly filled and return False. The normal exit and L3 close the file.
        On Error GoTo L1

        'open file
        FileNum = FreeFile()
        'open the file for input
        FileOpen(FileNum, name, OpenMode.Input)
        On Error GoTo L1

        'read file line by line
        On Error GoTo L3
        While Not EOF(FileNum)

            'and read a line of text
            Text = LineInput(FileNum)
            ' An extended address record for a segment past the first 64 KB (config bits, EEPROM
            ' data) ends the read; segment 0000 goes on to Case 4 below.
            If InStr(Text, ":02000004", CompareMethod.Text) > 0 And Mid(Text, 10, 4) <> "0000" Then

                Exit While


                'if begins with : then Hex Data line ":100000000333034A15669635802F"
            ElseIf LSet(Text, 1) = ":" Then

                'ignore :
                Text = Mid(Text, 2)

                ' number of bytes in hex
                length = Hex2Dec(LSet(Text, 2))
                'ignore
                Text = Mid(Text, 3)

                'get the address. This is the position to write to
                'and put in a Long even though only the low 16 bits are used
                address = Val("&h" & LSet(Text, 4) & "&")
                Text = Mid(Text, 5)

                'what type of line is this
                C = Hex2Dec(LSet(Text, 2))
                Text = Mid(Text, 3)

                ' Type 1 and type 2 records both end the read. Data past them is ignored.
                Select Case C
                    Case 0 'Data Record

                        'store the length number of bytes in the address position
                        If (PrevAddr + address) < 131063 Then
                            For i = 1 To length
                                ' The checksum at the end of each record is not checked. Bytes go
                                ' in at PrevAddr + address in the order they appear on the line.
                                mem(PrevAddr + address) = Val("&h" & LSet(Text, 2))

                                'ignore so far
                                Text = Mid(Text, 3)

                                'next address
                                address = address + 1
                            Next i
                        End If
                    Case 1 'EOF
                        Exit While

                    Case 2
                        Exit While

                    Case 4 'Extended Address Record
                        If length = 2 Then
                            ' The record's two data bytes are taken in swapped order, so data
                            ' "0001" gives &H0100.
                            PrevAddr = Val("&h" & Mid(Text, 3, 2) & Mid(Text, 1, 2))

                            'see if this is an extended Address to skip over
                        End If
                End Select

            End If
        End While

        'close the file
        FileClose(FileNum)

        LoadHexFile = True
        Exit Function

L1:                                'file open errors go here...
        MsgBox("Error opening '" & name & "' for input")
        Exit Function
L3:
        MsgBox("Error loading hex file")
        FileClose(FileNum)

    End Function

    Private Sub CalibrateBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CalibrateBtn.Click

        'This routine lights OFF the display then lights it UP
        'after waiting a sec to allow the temp related a2d value
        'to settle. Calculates offset value to write to register 21.

        If Not IsNumeric(txtCalibrationTemperature.Text) Then
            MessageBox.Show("Enter the calibration temperature in degrees C.")
            Exit Sub
        End If
        DisableBtns()
        Dim OffsetValue As Double
        Dim i As Integer
        Dim RectifiedOffsetValue As String
        Dim SavedReg2 As String

        ' Register 2 is forced to "A0" for the calibration and written back from this copy at the
        ' end.
        SavedReg2 = txtBoxArray(2).Text

        txtSoftMesg.Text = "Calibrating Temperature Sensor. Please Wait." & vbCrLf
        txtSoftMesg.Text = txtSoftMesg.Text + "Turning OFF Display." & vbCrLf

        'turn the display off & then back on to get PWM figure
        txtBoxArray(2).Text = "A0"
        txtBoxArray(20).Text = "17"
        txtBoxArray(21).Text = "00"
        txtBoxArray(22).Text = "10"

        'write registers to make the changes effective
        For i = 0 To DUTRegistersCount - 1
            ' Every register 0 to DUTRegistersCount - 1 is rewritten from its text box, not only 2,
            ' 20, 21 and 22.
            WriteRegister(i, Hex2Dec(txtBoxArray(i).Text))
        Next i

        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(4000) 'allow for settlement of temp related a2d

        'read the registers
        For i = 0 To DUTRegistersCount - 1

            txtBoxArray(i).Text = ""
            txtBoxArray(i).Text = ReadRegister(i)
        Next i
        System.Threading.Thread.Sleep(3000) 'allow for settlement of reads
        System.Windows.Forms.Application.DoEvents()
        txtSoftMesg.Text = txtSoftMesg.Text + "Reading Temperature Register." & vbCrLf
        ' The return value of this read is discarded. The offset below is computed from
        ' txtBoxArray(23), which the loop above filled, so DUTRegistersCount must be at least 24.
        ReadRegister(23)

        ' The offset is 1.82 * calibration temperature + 109 - register 23. For example, 25 °C
        ' with a reading of 150 gives 45.5 + 109 - 150 = 4.5, and CInt rounds that half to even,
        ' giving 4.
        ' Calculating offset value
        OffsetValue = 1.82 * CInt(txtCalibrationTemperature.Text) + 109 - Hex2Dec(txtBoxArray(23).Text)

        'set stuff back to default (i.e. turn the display ON)
        For i = 0 To DUTRegistersCount - 1
            txtBoxArray(i).Text = ""
            txtBoxArray(i).Text = ReadRegister(i)
        Next i
        txtSoftMesg.Text = "Calculating Temperature Offset Value." & vbCrLf

        ' A negative offset makes Hex return eight digits, for example -4 gives "FFFFFFFC".
        ' Padding only covers the one-digit case.
        RectifiedOffsetValue = Hex(CInt(OffsetValue))
        If Len(RectifiedOffsetValue) = 1 Then
            RectifiedOffsetValue = "0" + RectifiedOffsetValue
        End If
        txtBoxArray(21).Text = RectifiedOffsetValue
        txtBoxArray(22).Text = "10"

        'write registers to make the changes effective
        For i = 0 To DUTRegistersCount - 1
            WriteRegister(i, Hex2Dec(txtBoxArray(i).Text))
        Next i
        System.Windows.Forms.Application.DoEvents()
        txtSoftMesg.Text = txtSoftMesg.Text + "Updating Temperature Registers." & vbCrLf
        System.Threading.Thread.Sleep(3000) 'allow for settlement of reads


        'read the registers
        For i = 0 To DUTRegistersCount - 1

            txtBoxArray(i).Text = ""
            txtBoxArray(i).Text = ReadRegister(i)
        Next i


        ' Maps register 23 from 0 to 255 onto -60 to 80. For example, &H80 = 128 gives 128 * 140 /
        ' 255 - 60 ≈ 10.27.
        txtCurrentTemp.Text = Format(((Hex2Dec(txtBoxArray(23).Text)) * 140 / 255) - 60, "##.##")

        ' Restores the register 2 value saved before calibration, after the offset has been
        ' written.
        WriteRegister(2, Hex2Dec(SavedReg2))

        txtSoftMesg.Text = "Temperature Sensor Calibration Complete." & vbCrLf
        EnableBtns()
    End Sub

    Private Sub cmdReadBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReadBtn.Click
        Dim i As Integer
        txtCurrentTemp.Text = ""

        'read the registers
        For i = 0 To DUTRegistersCount - 1

            txtBoxArray(i).Text = ReadRegister(i)
        Next i

        txtCurrentTemp.Text = Format(((Hex2Dec(txtBoxArray(23).Text)) * 140 / 255) - 60, "##.##")
    End Sub

    Private Sub A2DReadbtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles A2DReadbtn.Click


        'lets write to the COM Port
        SerialTransmissionFlag = True
        ExpectedByteCount = 7
        'open the communcation port
        If Not SerialPort1.IsOpen Then
            SerialPort1.Open()
        End If
        Dim TxByteBuffer(9) As Byte
        TxByteBuffer(0) = &H43
        TxByteBuffer(1) = &H41
        TxByteBuffer(2) = &H4F
        TxByteBuffer(3) = &H0
        TxByteBuffer(4) = &H0
        TxByteBuffer(5) = &H0
        TxByteBuffer(6) = &H0
        TxByteBuffer(7) = &HA
        TxByteBuffer(8) = &HD
        RxString = ""
        SerialPort1.Write(TxByteBuffer, 0, 9)
        Application.DoEvents()

        _100msCounter = 0
        Do

            ' RxString is cleared above and is never filled in this method. The loop ends when
            ' other code, run through DoEvents, appends the "0A 0D" terminator, or after three
            ' ticks without it, leaving the box as it was.
            If (RxString.Contains("0A 0D")) Then
                Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
            If _100msCounter > 2 Then
                SerialTransmissionFlag = False
                Exit Sub
            End If

        Loop

        'Convert rxbyte array to 2 LSB Hex value
        '@25 DEC, LSB A2Ddata = 50, 2nd LSB A2Ddata = 0, raw hex value

        'split rxbyte array into usable string
        Dim charBuffer(1) As Char
        Dim charBuffer2(1) As Char
        ' With RxString written as space-separated hex pairs like "0A 0D", index 6 starts the
        ' third pair and index 9 the fourth. A reply shorter than 11 characters makes ToCharArray
        ' throw. The result is fourth + third * 256, so "01" and "2C" give 44 + 256 = 300.

        'first two characters
        charBuffer = RxString.ToCharArray(6, 2)
        'next two characters
        charBuffer2 = RxString.ToCharArray(9, 2)

        'convert values to decimal
        A2Ddata.Text = (Hex2Dec(New String(charBuffer2)) + (Hex2Dec(New String(charBuffer)) * 256))

        SerialTransmissionFlag = False

    End Sub

    Private Sub LoadDefaultGamma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'applies the new LUT in default register values

        SetDefaultLUT("SXGA096")

        'write the default Registers to the DUT
        SetLUT()

    End Sub

    Private Sub EraseBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EraseBtn.Click
        eraseFlash()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        SerialTransmissionFlag = True        'By setting this flag, the normal serial event handler is disabled


        ExpectedByteCount = 7
        'open the communcation port
        If Not SerialPort1.IsOpen Then
            SerialPort1.Open()
        End If
        Dim TxByteBuffer(9) As Byte
        TxByteBuffer(0) = &H43
        TxByteBuffer(1) = &H39
        TxByteBuffer(2) = &H4F
        TxByteBuffer(3) = &H0
        TxByteBuffer(4) = &H0
        TxByteBuffer(5) = &H0
        TxByteBuffer(6) = &H0
        TxByteBuffer(7) = &HA
        TxByteBuffer(8) = &HD
        RxString = ""
        SerialPort1.Write(TxByteBuffer, 0, 9)
        Application.DoEvents()

        _100msCounter = 0
        Do

            If (RxString.Contains("0A 0D")) Then
                Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
            If _100msCounter > 2 Then
                SerialTransmissionFlag = False
                Exit Sub
            End If

        Loop

        SerialTransmissionFlag = False

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim i As Integer

        For i = 0 To 25

            WriteRegister(44, i)
            txtBoxChangeBackColor(44)
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(10)

            Dim AddressLowString As String = ReadRegister(45)
            txtBoxChangeBackColor(45)
            System.Threading.Thread.Sleep(10)
            Dim AddressHighString As String = ReadRegister(46)
            txtBoxChangeBackColor(46)
            System.Windows.Forms.Application.DoEvents()
            ' Register 46 is the high byte and 45 the low byte. For example, "01" and "2C" give
            ' 300.
            Dim GammaValue As Integer = Hex2Dec(AddressHighString) * 256 + Hex2Dec(AddressLowString)


            txtSoftMesg.Text = txtSoftMesg.Text + CStr(GammaValue) + vbCrLf
        Next i
    End Sub

    Private Sub FixLut()

        Dim i As Integer
        Dim templittle As Integer

        ' Register 44 selects the entry, and registers 45 and 46 carry its two bytes. All three
        ' are zeroed before and after the table so the last entry written is not left selected.
        WriteRegister(44, 0)
        txtBoxChangeBackColor(44)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(10)
        WriteRegister(45, 0)
        txtBoxChangeBackColor(45)
        System.Threading.Thread.Sleep(10)
        WriteRegister(46, 0)
        txtBoxChangeBackColor(46)
        System.Windows.Forms.Application.DoEvents()

        For i = 1 To 255
            WriteRegister(44, i)
            txtBoxChangeBackColor(44)
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(10)

            ' The division is floating point and CInt-style rounding goes to even. So i = 128
            ' gives 1.5 rounded to 2, i = 42 gives 0.49 rounded to 0, and i = 255 gives 2.99
            ' rounded to 3.
            templittle = i * 3 / 256
            WriteRegister(45, i)
            txtBoxChangeBackColor(45)
            System.Threading.Thread.Sleep(10)
            WriteRegister(46, templittle)
            txtBoxChangeBackColor(46)
            System.Windows.Forms.Application.DoEvents()
        Next i

        WriteRegister(44, 0)
        txtBoxChangeBackColor(44)
        System.Windows.Forms.Application.DoEvents()
        System.Threading.Thread.Sleep(10)
        WriteRegister(45, 0)
        txtBoxChangeBackColor(45)
        System.Threading.Thread.Sleep(10)
        WriteRegister(46, 0)
        txtBoxChangeBackColor(46)

        System.Windows.Forms.Application.DoEvents()
        WriteRegister(47, &HF)
        txtBoxChangeBackColor(47)
        System.Threading.Thread.Sleep(10)

    End Sub

    Private Sub FWverBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        SerialTransmissionFlag = True        'By setting this flag, the normal serial event handler is disabled


        ExpectedByteCount = 7
        'open the communcation port
        If Not SerialPort1.IsOpen Then
            SerialPort1.Open()
        End If
        Dim TxByteBuffer(9) As Byte
        TxByteBuffer(0) = &H43
        TxByteBuffer(1) = &H45
        TxByteBuffer(2) = &H4F
        TxByteBuffer(3) = &H0
        TxByteBuffer(4) = &H0
        TxByteBuffer(5) = &H0
        TxByteBuffer(6) = &H0
        TxByteBuffer(7) = &HA
        TxByteBuffer(8) = &HD
        RxString = ""
        SerialPort1.Write(TxByteBuffer, 0, 9)
        Application.DoEvents()

        _100msCounter = 0
        Do

            If (RxString.Contains("0A 0D")) Then
                Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
            If _100msCounter > 2 Then
                SerialTransmissionFlag = False
                Exit Sub
            End If

        Loop

        Dim charBuffer2(1) As Char
        Dim versionDigits As String
        charBuffer2 = RxString.ToCharArray(6, 2)
        'string for the for first value
        versionDigits = New String(charBuffer2)

        ' Shows the two hex digits of the third reply byte as "digit.digit", so "12" becomes
        ' "1.2".
        FWver.Text = Mid(versionDigits, 1, 1) + "." + Mid(versionDigits, 2, 1)

        SerialTransmissionFlag = False

    End Sub

    Private Sub GammaCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GammaCombo.SelectedIndexChanged
        Dim i As Integer


        SerialTransmissionFlag = True        'By setting this flag, the normal serial event handler is disabled
        ExpectedByteCount = 7
        'open the communcation port
        If Not SerialPort1.IsOpen Then
            SerialPort1.Open()
        End If
        ' SelectedItem is converted to Integer, and storing it into a Byte throws
        ' OverflowException outside 0 to 255.
        i = Me.GammaCombo.SelectedItem
        Dim TxByteBuffer(9) As Byte
        TxByteBuffer(0) = &H43
        TxByteBuffer(1) = &H67
        TxByteBuffer(2) = i
        TxByteBuffer(3) = &H0
        TxByteBuffer(4) = &H0
        TxByteBuffer(5) = &H0
        TxByteBuffer(6) = &H0
        TxByteBuffer(7) = &HA
        TxByteBuffer(8) = &HD
        RxString = ""
        SerialPort1.Write(TxByteBuffer, 0, 9)
        Application.DoEvents()

        _100msCounter = 0
        Do

            If (RxString.Contains("0A 0D")) Then
                Exit Do
            End If
            System.Windows.Forms.Application.DoEvents()
            If _100msCounter > 2 Then
                SerialTransmissionFlag = False
                Exit Sub
            End If

        Loop

        SerialTransmissionFlag = False
    End Sub

    Private Sub btnOLED_EE_R_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOLED_EE_R.Click
        'This function is used for testing the EEPROM function available on the OLED 
        'It is a simple read.
        Dim addr_val As String
        Dim addr As Integer
        Dim addrH As Integer
        Dim addrL As Integer
        Dim reg_val As String


        addr_val = TextBox1.Text

        'Command will be C r 1 [low address] [high address] 0 I
        ExpectedByteCount = 7

        'Determine lowbyte and high byte for address
        addr = Int32.Parse(addr_val)
        ' The address box is parsed as decimal, and Int32.Parse throws on non-numeric text. Only
        ' the low 16 bits are sent, so 300 gives addrH 1 and addrL &H2C.
        addrH = (addr And &HFF00) >> 8
        addrL = addr And &HFF


        'open the communcation port
        If Not SerialPort1.IsOpen Then
            SerialPort1.Open()
        End If

        Dim cmdBuffer(9) As Byte

        cmdBuffer(0) = &H43
        cmdBuffer(1) = &H72
        cmdBuffer(2) = &H31
        cmdBuffer(3) = addrL
        cmdBuffer(4) = addrH
        cmdBuffer(5) = &H0
        cmdBuffer(6) = &H49
        cmdBuffer(7) = &HA
        cmdBuffer(8) = &HD

        RxString = ""
        SerialPort1.Write(cmdBuffer, 0, 9)

        _100msCounter = 0
        Do

            If (RxString.Contains("0A 0D")) Then
                Exit Do
            End If

        Loop

        'Response data will be C 1 [low byte] [high byte] 0 F data
        'D__ is echo, Data is 8 bit, Data = Hex DDDD converted to decimal 2 char 

        'split rxbyte array into usable string
        Dim charBuffer(1) As Char


        'first two characters
        charBuffer = RxString.ToCharArray(6, 2)
        'string for the for first value
        reg_val = New String(charBuffer)

        ' The third reply byte is shown in decimal.
        Label20.Text = Hex2Dec(reg_val)

    End Sub

    Private Sub btnOLED_EE_W_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOLED_EE_W.Click
        Dim addr_val As String
        Dim write_byte As String
        Dim addr As Integer
        Dim addrH As Integer
        Dim addrL As Integer
        Dim data_val As String

        addr_val = TextBox1.Text
        write_byte = TextBox3.Text


        'Command will be C w 1 [low address] [high address] [data] 0
        ExpectedByteCount = 7

        'Determine lowbyte and high byte for address
        addr = Int32.Parse(addr_val)
        addrH = (addr And &HFF00) >> 8
        addrL = addr And &HFF


        'open the communcation port
        If Not SerialPort1.IsOpen Then
            SerialPort1.Open()
        End If

        RxString = ""
        _100msCounter = 0

        Dim cmdBuffer(9) As Byte
        cmdBuffer(0) = &H43
        cmdBuffer(1) = &H70
        cmdBuffer(2) = &H31
        cmdBuffer(3) = &H0
        cmdBuffer(4) = &H0
        cmdBuffer(5) = &H0
        cmdBuffer(6) = &H0
        cmdBuffer(7) = &HA
        cmdBuffer(8) = &HD

        SerialPort1.Write(cmdBuffer, 0, 9)
        ' No terminator is awaited for these frames. Each one gets a fixed 500 ms before the next
        ' step.
        System.Threading.Thread.Sleep(500)
        System.Windows.Forms.Application.DoEvents()

        RxString = ""
        _100msCounter = 0

        cmdBuffer(0) = &H43
        cmdBuffer(1) = &H77
        cmdBuffer(2) = &H31
        cmdBuffer(3) = addrL
        cmdBuffer(4) = addrH
        ' The data box text is converted to Byte as a decimal number. Text above 255 or
        ' non-numeric text throws here.
        cmdBuffer(5) = write_byte
        cmdBuffer(6) = &H0
        cmdBuffer(7) = &HA
        cmdBuffer(8) = &HD

        SerialPort1.Write(cmdBuffer, 0, 9)
        System.Threading.Thread.Sleep(500)
        System.Windows.Forms.Application.DoEvents()


        'split rxbyte array into usable string
        Dim charBuffer(1) As Char

        'take the returned data characters
        If RxString <> "" Then
            ' RxString was cleared just before the write frame, so any text here arrived during
            ' the 500 ms wait. The fourth pair is read, and a reply shorter than 11 characters
            ' throws.
            charBuffer = RxString.ToCharArray(9, 2)
            'string for the returned value
            data_val = New String(charBuffer)
            'Display the value returned after the write
            Label21.Text = data_val
        Else
            Label21.Text = "Error"
        End If

        System.Windows.Forms.Application.DoEvents()

        'In order to maintain control over the register to be written have to do this
        'double write.  It does not have an effect on the written value.
        RxString = ""
        _100msCounter = 0

        cmdBuffer(0) = &H43
        cmdBuffer(1) = &H71
        cmdBuffer(2) = &H31
        cmdBuffer(3) = &H0
        cmdBuffer(4) = &H0
        cmdBuffer(5) = &H0
        cmdBuffer(6) = &H0
        cmdBuffer(7) = &HA
        cmdBuffer(8) = &HD

        SerialPort1.Write(cmdBuffer, 0, 9)
        System.Threading.Thread.Sleep(500)
        System.Windows.Forms.Application.DoEvents()
    End Sub


    Private Sub AssignProductIDToTextBox(ByVal eepromProdID As Byte)
        Dim prodStack As String = "X"
        Dim prodColor As String = "X"
        Dim prodCover As String = "X"

        DecodeProductID(eepromProdID, prodStack, prodColor, prodCover)

        ProductIDTextBox.Text = String.Format("SXGA096 {0} {1} {2}", prodStack, prodColor, prodCover)

    End Sub

    Private Sub DecodeProductID(ByVal prodIntID As Byte, ByRef rtnStack As String, ByRef rtnColor As String, ByRef rtnCover As String)
        ' Bits 0 to 2 select the stack, bits 3 to 5 the color, and bits 6 and 7 the cover.
        ' Unlisted codes stay "X". For example, &H4A gives XLS, MW, FO.
        Dim tempBitVal As Byte
        Dim prodStack As String = "X"
        Dim prodColor As String = "X"
        Dim prodCover As String = "X"

        'get STACK
        tempBitVal = prodIntID And &H7
        If (tempBitVal = 0) Then
            prodStack = "XL"
        ElseIf (tempBitVal = 1) Then
            prodStack = "XLE"
        ElseIf (tempBitVal = 2) Then
            prodStack = "XLS"
        ElseIf (tempBitVal = 3) Then
            prodStack = "XLT"
        ElseIf (tempBitVal = 4) Then
            prodStack = "ULT"
        End If

        'get COLOR
        tempBitVal = (prodIntID And &H38) >> 3
        ' Color code 0 depends on the stack, so the stack must be decoded first.
        If (tempBitVal = 0 And prodStack = "ULT") Then
            prodColor = "DP"
        ElseIf (tempBitVal = 0) Then
            prodColor = "CF"
        ElseIf (tempBitVal = 1) Then
            prodColor = "MW"
        ElseIf (tempBitVal = 2) Then
            prodColor = "MR"
        ElseIf (tempBitVal = 3) Then
            prodColor = "MG"
        ElseIf (tempBitVal = 4) Then
            prodColor = "MB"
        End If


        'get COVER
        tempBitVal = (prodIntID And &HC0) >> 6
        ' Cover code 3 has no name and stays "X".
        If (tempBitVal = 0) Then
            prodCover = "GL"
        ElseIf (tempBitVal = 1) Then
            prodCover = "FO"
        ElseIf (tempBitVal = 2) Then
            prodCover = "RP"
        End If

        rtnStack = prodStack
        rtnColor = prodColor
        rtnCover = prodCover
    End Sub


    Private Sub WriteCorrectionFactor()
        'This sub writes the correction factor to the PIC LUT and eeprom

        ' Both early exits come before DisableBtns, so no path leaves the buttons disabled.
        If OpenCorrectionFactorFile() = False Then
            'No need to notify here...handled in the open function
            Exit Sub
        End If

        If IsProductSelected() = False Then
            Exit Sub
        End If

        'Before we act, disable the buttons.
        DisableBtns()

        'Write CF Registers
        WriteCFRegister()

        System.Threading.Thread.Sleep(1)
        System.Windows.Forms.Application.DoEvents()

        'enable the buttons
        EnableBtns()


    End Sub

    Private Function OpenCorrectionFactorFile() As Boolean
        Dim FullPath As String = ""
        Dim ReadBuffer As String = ""

        'Get the full path of the default file
        FullPath = System.Windows.Forms.Application.StartupPath & "\" & "CorrectionFactor.txt"

        ' Returns False only when the file is missing. A file that is present but shorter than 18
        ' lines throws in the loop below instead.
        If (System.IO.File.Exists(FullPath) = False) Then
            'File not found!  Use default values (hope thats what we want)
            MessageBox.Show("CorrectionFactor file does not exist. Default values will be used for CF.")
            OpenCorrectionFactorFile = False
            Exit Function
        End If

        OpenDefaultsFile(FullPath, ReadBuffer)

        'As we add more registers, these will be unique per display...

        'Go ahead and parse the array
        Dim SplitCFArray() As String
        Dim j As Integer

        ' The split is on CR alone, so with CRLF line ends every line after the first begins with
        ' LF, and Trim removes it.
        SplitCFArray = ReadBuffer.Split(CChar(vbCr))

        ' Exactly 18 values are kept, entries 0 to 17, and CFArray must hold at least that many.
        For j = 0 To 17
            CFArray(j) = SplitCFArray(j).Trim()
            System.Threading.Thread.Sleep(1)
            System.Windows.Forms.Application.DoEvents()
        Next
        Return True
    End Function


    Private Sub WriteCFRegister()

        Dim regCntr As Integer = 0
        Dim msgCntr As Integer = 0
        Dim cmdBuffer(9) As Byte

        If Not SerialPort1.IsOpen = True Then
            SerialPort1.Open()
        End If


        regCntr = 0
        msgCntr = 0
        ' Sends nine frames, msgCntr 0 to 8. Each carries the pair CFArray(2n) and CFArray(2n+1),
        ' so all 18 values are used. Each value must convert to 0 to 255 to fit its byte.
        Do

            cmdBuffer(0) = &H43
            cmdBuffer(1) = &H61
            cmdBuffer(2) = &H30

            cmdBuffer(3) = msgCntr
            cmdBuffer(4) = Hex2Dec(CFArray(regCntr))
            cmdBuffer(5) = Hex2Dec(CFArray(regCntr + 1))

            cmdBuffer(6) = &H0
            cmdBuffer(7) = &HA
            cmdBuffer(8) = &HD

            RxString = ""
            SerialPort1.Write(cmdBuffer, 0, 9)
            System.Threading.Thread.Sleep(1)
            System.Windows.Forms.Application.DoEvents()

            _100msCounter = 0
            Do

                If (RxString.Contains("0A 0D")) Then
                    Exit Do
                End If
                System.Windows.Forms.Application.DoEvents()
                If _100msCounter > 2 Then Exit Sub

            Loop

            regCntr = regCntr + 2
            msgCntr = msgCntr + 1

        Loop While msgCntr <= 8

    End Sub

    Private Sub FWver_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FWver.TextChanged
        ' The comparison is exact and case-sensitive. The version reader writes "x.y", so this
        ' text only appears when it is typed into the box.
        If FWver.Text = "devtools" Then
            btnEEPROMWrite.Visible = True
            WRProductIDBtn.Visible = True
            ReadEepromLabel.Visible = True
            WriteEepromLabel.Visible = True
        Else
            btnEEPROMWrite.Visible = False
            WRProductIDBtn.Visible = False
            ReadEepromLabel.Visible = False
            WriteEepromLabel.Visible = False
        End If


    End Sub


End Class
