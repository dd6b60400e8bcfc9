Imports System.IO
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' All serial communication is done here.

    Private Function WriteRegisterSVGA(ByVal RegAddr As Integer, ByVal data As Integer) As String

        If (SerialTransmissionFlag = True) Then Return ""
        If (data > 255 Or data < 0) Then Return ""
        If (RegAddr > 255 Or RegAddr < 0) Then Return ""

        SerialTransmissionFlag = True
        Dim bytestosend(2) As Byte

        ' Send <G><XX>, where XX is the register address.

        bytestosend(0) = AscW("G")
        bytestosend(1) = CByte(RegAddr)     ' Address from 0x00 to 0x45
        SerialPort1.Write(bytestosend, 0, 2)

        ' Send <D><YY>, where YY is the register data.

        bytestosend(0) = AscW("D")
        bytestosend(1) = CByte(data)        ' Data
        SerialPort1.Write(bytestosend, 0, 2)

        ' Send <W>, which is the write command.

        bytestosend(0) = AscW("W")
        SerialPort1.Write(bytestosend, 0, 1)

        Application.DoEvents()
        WriteRegisterSVGA = ""

        SerialTransmissionFlag = False

    End Function

    Private Function ReadRegisterSXGA(ByVal RegAddr As Integer) As String

        If (SerialTransmissionFlag = True) Then Return ""
        If (RegAddr > 255 Or RegAddr < 0) Then Return ""

        SerialTransmissionFlag = True
        ExpectedByteCount = 3

        Dim bytestosend(1) As Byte

        'Send <O>, which is the MCS command

        bytestosend(0) = AscW("O")
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(1)

        ' Send <H><XX>, where XX is the register address.

        bytestosend(0) = AscW("H")
        bytestosend(1) = CByte(RegAddr)     ' Address from 0x00 to 0x45
        SerialPort1.Write(bytestosend, 0, 2)
        System.Threading.Thread.Sleep(1)

        ' Send <r>, which is the read command.

        bytestosend(0) = AscW("r")
        RxString = ""
        SerialPort1.Write(bytestosend, 0, 1)

        Application.DoEvents()

        ' Wait for the server to respond.

        _100msCounter = 0
        Do While (Not RxString.Contains("0A 0D"))
            System.Windows.Forms.Application.DoEvents()
            If (_100msCounter > 2) Then Return CheckSerialResponseTime() '' TIMEOUT
        Loop

        Dim tempbyte(1) As Char
        tempbyte = RxString.ToCharArray(0, 2)

        ReadRegisterSXGA = New String(tempbyte)

        SerialTransmissionFlag = False

    End Function

    Private Function ReadGammaRegisterSXGA(ByVal RegAddr As Integer) As String

        If (SerialTransmissionFlag = True) Then Return ""
        If (RegAddr > 255 Or RegAddr < 0) Then Return ""

        SerialTransmissionFlag = True
        ExpectedByteCount = 4

        Dim bytestosend(1) As Byte

        'Send <F>, which is the FPGA command

        bytestosend(0) = AscW("F")
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(1)

        'Send <O>, which is the MCS command

        bytestosend(0) = AscW("O")
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(1)

        'Send <H>, which is the register access command

        bytestosend(0) = AscW("H")
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(1)

        ' Send <XX>, where XX is the register address.

        bytestosend(0) = CByte(RegAddr)
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(1)


        ' Send <N>, which is the GammaLUT read command.

        bytestosend(0) = AscW("N")
        RxString = ""
        SerialPort1.Write(bytestosend, 0, 1)

        Application.DoEvents()

        ' Wait for the server to respond.

        _100msCounter = 0
        Do While (Not RxString.Contains("0A 0D"))
            System.Windows.Forms.Application.DoEvents()
            If (_100msCounter > 2) Then Return CheckSerialResponseTime() '' TIMEOUT
        Loop

        Dim tempbyte1(1), tempbyte2(1) As Char
        tempbyte1 = RxString.ToCharArray(0, 2)
        tempbyte2 = RxString.ToCharArray(3, 2)

        ReadGammaRegisterSXGA = Hex2Dec(New String(tempbyte1)) * 256 + Hex2Dec(New String(tempbyte2))

        SerialTransmissionFlag = False

    End Function

    Private Function ReadFPGARegisterSXGA(ByVal RegAddr As Integer) As String

        If (SerialTransmissionFlag = True) Then Return ""
        If (RegAddr > 255 Or RegAddr < 0) Then Return ""

        SerialTransmissionFlag = True
        ExpectedByteCount = 3

        Dim bytestosend(1) As Byte

        'Send <F>, which is the FPGA command

        bytestosend(0) = AscW("F")
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(1)

        'Send <F>, which is the FPGA command

        bytestosend(0) = AscW("F")
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(1)

        'Send <H>, which is the register access command

        bytestosend(0) = AscW("H")
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(1)

        ' Send <XX>, where XX is the register address.

        bytestosend(0) = CByte(RegAddr)
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(1)

        ' Send <r>, which is the register read command.

        bytestosend(0) = AscW("r")
        RxString = ""
        SerialPort1.Write(bytestosend, 0, 1)

        Application.DoEvents()

        ' Wait for the server to respond.

        _100msCounter = 0
        Do While (Not RxString.Contains("0A 0D"))
            System.Windows.Forms.Application.DoEvents()
            If (_100msCounter > 2) Then Return CheckSerialResponseTime() '' TIMEOUT
        Loop


        Dim tempbyte(1) As Char
        tempbyte = RxString.ToCharArray(0, 2)

        ReadFPGARegisterSXGA = New String(tempbyte)

        SerialTransmissionFlag = False

    End Function

    Private Function WriteRegisterSXGA(ByVal RegAddr As Integer, ByVal data As Integer) As String


        If (SerialTransmissionFlag = True) Then Return ""
        If (data > 255 Or data < 0) Then Return ""
        If (RegAddr > 255 Or RegAddr < 0) Then Return ""

        SerialTransmissionFlag = True
        ExpectedByteCount = 3

        Dim bytestosend(1) As Byte

        ' Send <O>, which is the MCS command

        bytestosend(0) = AscW("O")
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(5)

        ' Send <H><XX>, where XX is the register address.

        bytestosend(0) = AscW("H")
        bytestosend(1) = CByte(RegAddr)     ' Address from 0x00 to 0x45
        SerialPort1.Write(bytestosend, 0, 2)
        System.Threading.Thread.Sleep(5)

        ' Send <J><YY>, where YY is the register data.

        bytestosend(0) = AscW("J")
        bytestosend(1) = CByte(data)        ' Data
        SerialPort1.Write(bytestosend, 0, 2)
        System.Threading.Thread.Sleep(5)

        ' Send <W>, which is the write command.

        bytestosend(0) = AscW("W")
        SerialPort1.Write(bytestosend, 0, 1)
        System.Threading.Thread.Sleep(5)

        Application.DoEvents()
        WriteRegisterSXGA = ""

        SerialTransmissionFlag = False

    End Function


    Private Sub btnUpdateLUT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (SerialTransmissionFlag = True) Then Exit Sub

        If (IsProductSelected() = False) Then Exit Sub
        ' Receive <Q><XX><XX><XX>+<CR><LF> response only with Start_Flash_Write = 1
        ' XX is the original data from LUT, it should be same as YY below.
        ' YY is the 3 bytes of data to be written to LUT.

        SerialTransmissionFlag = True       'Disable serial data sent by ImgDown
        DisableBtns()
        ExpectedByteCount = 7               'Expect 7 bytes from serial port

        Dim bytestosend(9) As Byte

        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        ' Send <C><U><0><YY><UU><ZZ>+<CR><LF> to Start Flashing
        ' YY = Linearity Flag, UU = Color Flag, ZZ = Stack Flag


        bytestosend(0) = AscW("C")
        bytestosend(1) = AscW("U")
        bytestosend(2) = AscW("0")
        bytestosend(3) = Linear
        bytestosend(4) = OledColor
        bytestosend(5) = OledStack
        bytestosend(6) = 0
        bytestosend(7) = 10                 ' <0A>
        bytestosend(8) = 13                 ' <0D>

        RxString = ""
        SerialPort1.Write(bytestosend, 0, 9)
        Application.DoEvents()

        ' Wait for 2 seconds for the server to respond.
        _100msCounter = 0
        Do While (Not RxString.Contains("0A 0D")) 'keep waiting until a return string is received or we timeout
            System.Windows.Forms.Application.DoEvents()
            If (_100msCounter > 20) Then
                EnableBtns()
                Exit Sub
            End If
        Loop

        EnableBtns()
        SerialTransmissionFlag = False      'Re-Enable serial data sent by ImgDown
    End Sub

    Private Sub ResetPtr(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (SerialTransmissionFlag = True) Then Exit Sub

        If (IsProductSelected() = False) Then Exit Sub

        SerialTransmissionFlag = True       'Disable serial data sent by ImgDown
        DisableBtns()
        ExpectedByteCount = 7               'Expect 7 bytes from serial port

        Dim bytestosend(9) As Byte

        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        bytestosend(0) = AscW("C")
        bytestosend(1) = AscW("W")
        bytestosend(2) = AscW("0")       'Reset pointer command
        bytestosend(3) = AscW("0")      'Reset pointer command
        bytestosend(4) = 0      'Repeat count
        bytestosend(5) = 0       'count
        bytestosend(6) = 0       'count
        bytestosend(7) = 10
        bytestosend(8) = 13

        RxString = ""
        SerialPort1.Write(bytestosend, 0, 9)  'Send the write command out.
        Application.DoEvents()

        ' Wait for the server to respond.

        _100msCounter = 0
        Do While (Not RxString.Contains("0A 0D")) 'keep waiting until a return string is received or we timeout
            System.Windows.Forms.Application.DoEvents()
            If (_100msCounter > 60) Then
                Exit Sub
            End If
        Loop

        EnableBtns()
        SerialTransmissionFlag = False      'Re-Enable serial data sent by ImgDown
    End Sub

    Private Sub btnSendCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (SerialTransmissionFlag = True) Then Exit Sub

        SerialTransmissionFlag = True       'Disable serial data sent by ImgDown
        'Send Color CGrid command to Laser Dowm video generator for setting the SVGA EVM to Color CGrid

        Dim bytesToSend(8) As Char

        bytesToSend(0) = "C"c
        bytesToSend(1) = "R"c
        bytesToSend(2) = "O"c
        bytesToSend(3) = Chr(5)
        bytesToSend(4) = Chr(0)
        bytesToSend(5) = Chr(0)
        bytesToSend(6) = Chr(0)
        bytesToSend(7) = Chr(0)
        bytesToSend(8) = Chr(0)

        ' Send <C><R><O><05>+<CR><LF> to set SVGA EVM to CGrid
        SerialPort1.Write(New String(bytesToSend))

        ' Send done, re-enable serial data sent by ImgDown
        SerialTransmissionFlag = False
    End Sub

    Private Sub btnProdWUXGA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnProdWUXGA.Click
        DUT = "WUXGA"
        SetupProduct()
        PollAvailableSerialPorts()

        If (cmbPort.Text = "") Then
            MessageBox.Show("Please select a Comm Port.")
        End If

    End Sub

    Private Sub setProdSXGA096()
        DUT = "SXGA096"
        SetupProduct()
        PollAvailableSerialPorts()

        If (cmbPort.Text = "") Then
            MessageBox.Show("Please select a Comm Port.")
        End If

    End Sub

    Private Sub setProdWUXGA()
        DUT = "WUXGA"
        SetupProduct()
        PollAvailableSerialPorts()

        If (cmbPort.Text = "") Then
            MessageBox.Show("Please select a Comm Port.")
        End If

    End Sub

    Private Sub setProdDSVGA()
        DUT = "DSVGA"
        SetupProduct()
        PollAvailableSerialPorts()

        If (cmbPort.Text = "") Then
            MessageBox.Show("Please select a Comm Port.")
        End If

    End Sub

    Private Sub btnProdXGA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProdXGA.Click
        DUT = "XGA"
        SetupProduct()
        PollAvailableSerialPorts()

        If (cmbPort.Text = "") Then
            MessageBox.Show("Please select a Comm Port.")
        End If

    End Sub

    Private Sub btnProdDSVGA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProdDSVGA.Click
        DUT = "DSVGA"
        SetupProduct()
        PollAvailableSerialPorts()

        If (cmbPort.Text = "") Then
            MessageBox.Show("Please select a Comm Port.")
        End If

    End Sub
    Private Sub btnProdSXGA096_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProdSXGA096.Click
        DUT = "SXGA096"
        SetupProduct()
        PollAvailableSerialPorts()

        If (cmbPort.Text = "") Then
            MessageBox.Show("Please select a Comm Port.")
        End If

    End Sub

    Private Sub SetupControlsForTesting()

        btnReadEEPROM.Enabled = True

        btnProdRev2.BackColor = Color.FromKnownColor(KnownColor.Control)
        btnProd3D.BackColor = Color.FromKnownColor(KnownColor.Control)
        btnProdVGA.BackColor = Color.FromKnownColor(KnownColor.Control)
        btnProdSXGA.BackColor = Color.FromKnownColor(KnownColor.Control)
        btnProdWUXGA.BackColor = Color.FromKnownColor(KnownColor.Control)
        btnProdXGA.BackColor = Color.FromKnownColor(KnownColor.Control)
        btnProdSXGA096.BackColor = Color.FromKnownColor(KnownColor.Control)
        btnProdDSVGA.BackColor = Color.FromKnownColor(KnownColor.Control)

    End Sub

    Private Sub SetupProduct()

        Dim x As Integer
        SetupControlsForTesting()

        If (SerialPort1.IsOpen = True) Then SerialPort1.Close()

        If (DUT = "XGA") Then
            btnProdXGA.BackColor = Color.LawnGreen
            ExpectedByteCount = 7

            btnReadEEPROM.Text = "Setup"
            DUTRegistersCount = 60
            cmbNumWafer.Visible = False
            txtNumWafer.Visible = True
            scrlBRT1.Minimum = 0           'Scroll bar for IDRF
            scrlBRT1.Maximum = 208           'Scroll bar for IDRF
            scrlBRT2.Minimum = 0          'Scroll bar for DIMCTL
            scrlBRT2.Maximum = 127        'Scroll bar for DIMCTL
            lblScrll1.Text = "IDRF"
            lblScrl2.Text = "DIMCTL"

        ElseIf (DUT = "SXGA096") Then
            btnProdSXGA096.BackColor = Color.LawnGreen
            ExpectedByteCount = 7
            btnReadEEPROM.Text = "Read"
            DUTRegistersCount = 66
            cmbNumWafer.Visible = False
            txtNumWafer.Visible = True
            scrlBRT1.Minimum = 0           'Scroll bar for IDRF
            scrlBRT1.Maximum = 245           'Scroll bar for IDRF
            scrlBRT2.Minimum = 0          'Scroll bar for DIMCTL
            scrlBRT2.Maximum = 127        'Scroll bar for DIMCTL
            lblScrll1.Text = "IDRF"
            lblScrl2.Text = "DIMCTL"

        ElseIf (DUT = "DSVGA") Then
            btnProdDSVGA.BackColor = Color.LawnGreen
            ExpectedByteCount = 7
            btnReadEEPROM.Text = "Read"
            DUTRegistersCount = 59
            cmbNumWafer.Visible = False
            txtNumWafer.Visible = True
            scrlBRT1.Minimum = 0           'Scroll bar for IDRF
            scrlBRT1.Maximum = 180         'Scroll bars for IDRF
            scrlBRT2.Minimum = 0           'Scroll bar for DIMCTL
            scrlBRT2.Maximum = 127         'Scroll bars for DIMCTL
            lblScrll1.Text = "IDRF"
            lblScrl2.Text = "DIMCTL"

        ElseIf (DUT = "WUXGA") Then
            btnProdWUXGA.BackColor = Color.LawnGreen
            ExpectedByteCount = 7
            btnReadEEPROM.Text = "Read"
            DUTRegistersCount = 57
            cmbNumWafer.Visible = False
            txtNumWafer.Visible = True
            scrlBRT1.Minimum = 0           'Scroll bar for IDRF
            scrlBRT1.Maximum = 180         'Scroll bars for IDRF
            scrlBRT2.Minimum = 0           'Scroll bar for DIMCTL
            scrlBRT2.Maximum = 127         'Scroll bars for DIMCTL
            lblScrll1.Text = "IDRF"
            lblScrl2.Text = "DIMCTL"

        End If

        ClearRegisterNames()

        'Reset default registers
        ClearDefaultRegValues()

        For x = 0 To DUTRegistersCount
            txtBoxArray(x).Text = DefaultRegs(x)
            txtBoxArray(x).BackColor = System.Drawing.Color.GreenYellow
            Application.DoEvents()
        Next x

        SetDefaultRegistersNames(DUT)
        SetupRegNames()


        'load default file

        btnOpenDefaultsFile_Click(Nothing, Nothing)

        ScanDirection = 0


    End Sub

    Private Sub EnableBtns()

        'Enable generic buttons
        btnReadRegisters.Enabled = True
        btnVGNRead.Enabled = True
        btnWriteRegisters.Enabled = True
        btnProdXGA.Enabled = True
        btnProdWUXGA.Enabled = True
        btnProdSXGA.Enabled = True               'SXGA related button
        btnProd3D.Enabled = True
        btnProdVGA.Enabled = True
        btnProdRev2.Enabled = True
        btnProdSXGA096.Enabled = True
        btnProdDSVGA.Enabled = True
        btnReadEEPROM.Enabled = True
        A2DReadbtn.Enabled = True
        gbx2.Enabled = True
        CalibrateBtn.Enabled = True
        cmdReadBtn.Enabled = True
        btnReadBRT.Enabled = True
        btnOpenFile.Enabled = True
        btnWriteFile.Enabled = True
        btnGammaRead.Enabled = True
        btnFPGARead.Enabled = True
        btnGammaWrite.Enabled = True
        btnFPGAWrite.Enabled = True
        btnSetSystemGamma.Enabled = True

        btnFPGARead.Enabled = True
        btnFPGAWrite.Enabled = True
        btnGammaRead.Enabled = True
        btnFPGAWrite.Enabled = True
        btnGammaRead.Enabled = True

        scrlBRT1.Enabled = True
        scrlBRT2.Enabled = True
        btnReadRedGamma.Enabled = True
        btnWriteRedGamma.Enabled = True
        btnReadBlueGamma.Enabled = True
        btnWriteBlueGamma.Enabled = True
        ReadBlueLUT.Enabled = True
        ReadRedLUT.Enabled = True
        ReadGreenLUT.Enabled = True


    End Sub

    Private Sub DisableBtns()
        'Disable generic buttons
        btnReadRegisters.Enabled = False
        btnVGNRead.Enabled = False
        btnWriteRegisters.Enabled = False
        btnProdDSVGA.Enabled = False
        btnReadEEPROM.Enabled = False
        CalibrateBtn.Enabled = False
        cmdReadBtn.Enabled = False
        gbx2.Enabled = False
        btnWriteRegisters.Enabled = False
        btnProdXGA.Enabled = False
        btnReadEEPROM.Enabled = False
        A2DReadbtn.Enabled = False
        btnSetSystemGamma.Enabled = False
        btnReadBRT.Enabled = False
        btnOpenFile.Enabled = False
        btnWriteFile.Enabled = False
        btnGammaRead.Enabled = False
        btnGammaWrite.Enabled = False
        btnSetSystemGamma.Enabled = False
        btnFPGARead.Enabled = False
        btnFPGAWrite.Enabled = False
        btnGammaRead.Enabled = False

        scrlBRT1.Enabled = False
        scrlBRT2.Enabled = False
        btnReadRedGamma.Enabled = False
        btnWriteRedGamma.Enabled = False
        btnReadBlueGamma.Enabled = False
        btnWriteBlueGamma.Enabled = False
        ReadBlueLUT.Enabled = False
        ReadRedLUT.Enabled = False
        ReadGreenLUT.Enabled = False
    End Sub

    Private Sub btnForceEnableBtns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        EnableBtns()    'Enable buttons
    End Sub

    Private Function IsProductSelected() As Boolean
        If (DUT = "") Then
            MessageBox.Show("Select Product to be Tested.")
            Return False
        End If

        Return True
    End Function

    Private Sub btnDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (IsProductSelected() = False) Then Exit Sub

        SetDefaultRegisterValues(DUT)

        'Update register values with defaults

        For x = 0 To DUTRegistersCount
            txtBoxArray(x).Text = DefaultRegs(x)
            Application.DoEvents()
        Next x
    End Sub

    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If (IsProductSelected() = False) Then Exit Sub

        DisableBtns()
        txtNumSerial.Text = ""
        EnableBtns()
    End Sub

    Private Sub SetupRegNames()

        If (IsProductSelected() = False) Then Exit Sub

        Dim x As Integer
        For x = 0 To RegistersCount
            lblArray(x).Text += DefaultRegNames(x)
            Application.DoEvents()
        Next x
    End Sub

    Private Sub tmr100ms_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmr100ms.Tick
        'Serial port timeout counters inc every 100ms
        If (_100msCounter < 1000) Then
            _100msCounter += 1
            Application.DoEvents()
        End If
        If (_100msCounter1 < 1000) Then _100msCounter1 += 1

    End Sub

    Private Sub btnFPGARead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFPGARead.Click
        If (IsProductSelected() = False) Then Exit Sub

        Dim x As Integer

        DisableBtns()
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        ' First read with FPGA setup command (for VGA only)
        For x = 0 To 5
            Select Case DUT
                Case "REV2"

                Case "3D"

                Case "VGA"
                    If (x = 0) Then ReadRegister(x)
                    txtBoxFPGAArray(x).Text = ReadFPGARegister(x)

                Case "SXGA"
                    If (x = 0) Then ReadFPGARegisterSXGA(x)
                    txtBoxFPGAArray(x).Text = ReadFPGARegisterSXGA(x)
                Case "WUXGA"
                    If (x = 0) Then ReadRegister(x)
                    txtBoxFPGAArray(x).Text = ReadFPGARegister(x)

                Case "SXGA096"
                    If (x = 0) Then ReadRegister(x)
                    txtBoxFPGAArray(x).Text = ReadFPGARegister(x)

                Case "XGA"
                    If (x = 0) Then ReadRegister(x)
                    txtBoxFPGAArray(x).Text = ReadFPGARegister(x)

            End Select
            Thread.Sleep(1)          ' windows is able to multitask on single CPU

            Application.DoEvents()
        Next x

        EnableBtns()
    End Sub

    Private Sub btnFPGAWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFPGAWrite.Click
        If (IsProductSelected() = False) Then Exit Sub

        Dim x As Integer

        DisableBtns()
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        For x = 0 To 5
            Select Case DUT
                Case "REV2"

                Case "3D"

                Case "VGA"
                    WriteFPGARegister(x, Hex2Dec(txtBoxFPGAArray(x).Text))

                Case "SXGA"

                Case "SXGA096"
                    WriteFPGARegister(x, Hex2Dec(txtBoxFPGAArray(x).Text))

                Case "WUXGA"
                    WriteFPGARegister(x, Hex2Dec(txtBoxFPGAArray(x).Text))

            End Select
            Thread.Sleep(1)          ' windows is able to multitask on single CPU

            Application.DoEvents()
        Next x

        EnableBtns()
    End Sub

    Private Sub btnVGNRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVGNRead.Click
        If (IsProductSelected() = False) Then Exit Sub
        DisableBtns()
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()
        Dim x As Integer
        Dim response As String
        txtBoxVGNArray(0).Text = "0"

        WriteRegister(&HD, 0)
        For x = 0 To 7
            WriteRegister(&HD, x)
            Thread.Sleep(100)
            Application.DoEvents()
            If (x = 0) Then
                ReadVGNRegister(x)
                Thread.Sleep(100)
            End If
            response = ReadVGNRegister(x)
            txtBoxVGNArray(x).Text = Val(response)
            Thread.Sleep(1)          ' windows is able to multitask on single CPU
            Application.DoEvents()
        Next x

        EnableBtns()
    End Sub

    Private Sub btnGammaRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGammaRead.Click
        If (IsProductSelected() = False) Then Exit Sub

        Dim x As Integer

        DisableBtns()
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        ' First read with green command
        For x = 0 To 8
            If (x = 0) Then ReadRegister(x)
            txtBoxGammaArray(x).Text = ReadGammaRegister(x, 2)
            ReadSystemGamma()
            Thread.Sleep(1)          ' windows is able to multitask on single CPU
            Application.DoEvents()
        Next x

        EnableBtns()
    End Sub

    Private Sub btnReadRedGamma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadRedGamma.Click
        If (IsProductSelected() = False) Then Exit Sub

        Dim x As Integer

        DisableBtns()
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        For x = 0 To 8
            If (x = 0) Then ReadRegister(x)
            RedGammaArray(x).Text = ReadGammaRegister(x, 4)
            ReadSystemGamma()
            Thread.Sleep(1)          ' windows is able to multitask on single CPU
            Application.DoEvents()
        Next x

        EnableBtns()
    End Sub

    Private Sub btnReadBlueGamma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReadBlueGamma.Click
        If (IsProductSelected() = False) Then Exit Sub

        Dim x As Byte

        DisableBtns()
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        For x = 0 To 8
            If (x = 0) Then ReadRegister(x)
            BlueGammaArray(x).Text = ReadGammaRegister(x, 1)
            ReadSystemGamma()
            Thread.Sleep(1)          ' windows is able to multitask on single CPU
            Application.DoEvents()
        Next x

        EnableBtns()
    End Sub

    Private Sub btnGammaWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGammaWrite.Click
        If (IsProductSelected() = False) Then Exit Sub

        Dim x As Byte
        Dim MSB, LSB As Byte

        DisableBtns()
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        For x = 0 To 8 Step 1
            MSB = Fix(Val(txtBoxGammaArray(x).Text) / 256)
            LSB = Val(txtBoxGammaArray(x).Text) - (MSB * 256)
            WriteGammaRegister(x, MSB, LSB, 2)
            If (x = 8) Then Thread.Sleep(100)
            Thread.Sleep(1)          ' windows is able to multitask on single CPU
            Application.DoEvents()
        Next x

        EnableBtns()
    End Sub

    Private Sub btnWriteRedGamma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteRedGamma.Click
        If (IsProductSelected() = False) Then Exit Sub

        Dim x As Byte
        Dim MSB, LSB As Byte

        DisableBtns()
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        For x = 0 To 8 Step 1
            MSB = Fix(Val(RedGammaArray(x).Text) / 256)
            LSB = Val(RedGammaArray(x).Text) - (MSB * 256)
            WriteGammaRegister(x, MSB, LSB, 4)
            If (x = 8) Then Thread.Sleep(100)
            Thread.Sleep(1)          ' windows is able to multitask on single CPU
            Application.DoEvents()
        Next x

        EnableBtns()
    End Sub

    Private Sub btnWriteBlueGamma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnWriteBlueGamma.Click
        If (IsProductSelected() = False) Then Exit Sub

        Dim x As Integer
        Dim MSB, LSB As Byte

        DisableBtns()
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()

        For x = 0 To 8 Step 1
            MSB = Fix(Val(BlueGammaArray(x).Text) / 256)
            LSB = Val(BlueGammaArray(x).Text) - (MSB * 256)
            WriteGammaRegister(x, MSB, LSB, 1)
            If (x = 8) Then Thread.Sleep(100)
            Thread.Sleep(1)          ' windows is able to multitask on single CPU
            Application.DoEvents()
        Next x

        EnableBtns()
    End Sub

    Private Sub btnSetSystemGamma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetSystemGamma.Click
        If (SerialPort1.IsOpen = False) Then SerialPort1.Open()
        WriteSystemGamma()
        btnUpdateLUT_Click(Nothing, Nothing)
        btnReadRedGamma_Click(Nothing, Nothing)
        btnGammaRead_Click(Nothing, Nothing)
        btnReadBlueGamma_Click(Nothing, Nothing)
    End Sub
    Private Sub btnPCVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If (IsProductSelected() = False) Then Exit Sub
        If (DUT = "REV2") Or (DUT = "3D") Then
            SetSVGAPCVideo()
        End If
    End Sub
End Class
