' Drives a display device over a serial port and shows its registers in grids of labels and text
' boxes that are built at run time. On load, the form disables its buttons, lists the serial
' ports, sizes and lays out the register, gamma, FPGA and VGN grids, selects the "SXGA096" device
' type and fills the gamma boxes from the default LUT. InitDisplayEepromStartup then opens the
' port, reads the device's serial, lot and wafer characters and reads the registers that suit the
' selected device type. Incoming bytes are turned into hex text in RxString by the DataReceived
' handler, and ReceivedText moves that text onto the UI thread. The control arrays must be built
' before any routine indexes them, and RxString is shared between the serial thread and the form.
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Filled by PollAvailableSerialPorts with the names returned by SerialPort.GetPortNames, and
    ''' then copied into cmbPort.
    ''' </summary>
    Dim portNames As Array

    ''' <summary>
    ''' The control arrays are created by the Setup routines, and each index is the address shown in
    ''' its label. For example, txtBoxArray(18) sits beside the label "12h: ".
    ''' </summary>
    Private lblArray() As Label
    Private lblFPGAArray() As Label
    Private lblGammaArray() As Label
    Private lblVGNArray() As Label

    Private txtBoxVGNArray() As TextBox
    Private txtBoxArray() As TextBox
    Private txtBoxFPGAArray() As TextBox
    Private txtBoxGammaArray() As TextBox

    Private RedGammaArray() As TextBox

    Private BlueGammaArray() As TextBox

    ''' <summary>
    ''' Seven bytes, at indices 0 to 6.
    ''' </summary>
    Private RxArray As Byte() = New Byte(6) {}
    ''' <summary>
    ''' Written by SerialPort1_DataReceived as uppercase hex. Each byte is two digits followed by a
    ''' space, so the bytes 10 and 255 become "0A FF ".
    ''' </summary>
    Private RxString As String
    ''' <summary>
    ''' Threshold for SerialPort1_DataReceived: bytes stay in the port buffer until BytesToRead
    ''' reaches this count.
    ''' </summary>
    Private ExpectedByteCount As Integer

    ''' <summary>
    ''' Chooses the branch that InitDisplayEepromStartup takes to read registers, and is set to
    ''' "SXGA096" on load.
    ''' </summary>
    Private DUT As String
    Private DUTRegistersCount As Integer
    ''' <summary>
    ''' Highest register index, not a count. It must be set before SetupRegistersControls runs,
    ''' because the ReDim there uses it. A value of 66 gives 67 labels and 67 boxes.
    ''' </summary>
    Private RegistersCount As Integer
    Private SerialTransmissionFlag As Boolean
    Private ScanDirection As Integer

    Private FlagFailCodeEntered As Boolean

    Private LotCheckFlag As Boolean = False

    Private DeviceSerialMode As String = "I"
    Private defaultFailcode As String = ""
    Private Linear As Byte

    ''' <summary>
    ''' Eighteen entries, at indices 0 to 17.
    ''' </summary>
    Private CFArray(17) As String

    ''' <summary>
    ''' 65537 bytes, because VB array bounds are inclusive.
    ''' </summary>
    Public mem(65536) As Byte
    Private mes_Stack = ""
    Private mes_Color = ""
    Private mes_Lid = ""

    Private EEpromFullProductID As Byte = 0
    Private CurrentDisplayEepromSize = ""

    Friend WithEvents Msgs As System.Windows.Forms.TextBox
    Friend WithEvents PanelVGN As System.Windows.Forms.Panel
    Friend WithEvents GammaCombo As System.Windows.Forms.ComboBox

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The order matters here. RegistersCount must be set before SetupRegistersControls, and every
    ''' grid must exist before SetLUT writes into the gamma boxes. The form is shown first, so the
    ''' controls appear while DoEvents runs inside the setup loops.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Width = 977

        DisableBtns()

        PollAvailableSerialPorts()

        Me.Show()

        RegistersCount = 66

        SetupRegistersControls()
        SetupGammaRegistersControls()
        SetupFPGARegistersControls()
        SetupVGNControls()

        SerialTransmissionFlag = False

        DUT = "SXGA096"

        CreateDefaultsFolder()

        Call setProdSXGA096()

        ' The gamma selector offers the values 0 to 4.
        GammaCombo.Items.Add(0)
        GammaCombo.Items.Add(1)
        GammaCombo.Items.Add(2)
        GammaCombo.Items.Add(3)
        GammaCombo.Items.Add(4)

        SetLUT()
        Linear = 0

    End Sub

    Private Sub InitializeFormValues()

        WriteCorrectionFactor()
        InitDisplayEepromStartup()

    End Sub

    ''' <summary>
    ''' Reads the device identity and registers after a product has been chosen, with the buttons
    ''' disabled for the whole read. Characters 0 to 4 are appended to the serial box, characters 5
    ''' to 10 (six of them) to the lot box after its "L2" prefix, and characters 11 to 14 (four of
    ''' them) to the wafer box. Each character is also logged with its character code.
    ''' </summary>
    Private Sub InitDisplayEepromStartup()

        If IsProductSelected() = False Then
            Exit Sub
        End If

        Dim OLEDID As String

        Dim SerialArray As String() = New String(256) {}
        Dim cA As Integer

        If SerialPort1.IsOpen = False Then
            SerialPort1.Open()
        End If

        DisableBtns()

        ' This group stays usable even though DisableBtns has just run.
        gbx2.Enabled = True

        'Set LOT Numeric Code
        txtNumLot.Text = "L2"

        'Set Wafer Numeric Code
        txtNumWafer.Text = ""

        'Set Serial Numeric Code
        txtNumSerial.Text = ""

        ' Only indices 0 to 14 match a branch, and every other pass changes nothing.
        For cA = 0 To 147

            If cA = 0 Then
                OLEDID = Chr(ReadOLEDSerial(cA))
            End If

            If cA < 5 Then
                OLEDID = Chr(ReadOLEDSerial(cA))
                txtNumSerial.Text += OLEDID
                SerialArray(cA) = Asc(OLEDID)
                ' For example, if index 2 reads "A", the log line is "2  SN: 65,  A".
                Msgs.Text = Msgs.Text & cA & "  SN: " & SerialArray(cA) & ",  " & OLEDID & vbNewLine
            End If

            If cA > 4 And cA < 11 Then
                OLEDID = Chr(ReadOLEDSerial(cA))
                txtNumLot.Text += OLEDID
                SerialArray(cA) = Asc(OLEDID)
                Msgs.Text = Msgs.Text & cA & "  LOT: " & SerialArray(cA) & ",  " & OLEDID & vbNewLine
            End If

            If cA > 10 And cA < 15 Then
                OLEDID = Chr(ReadOLEDSerial(cA))
                txtNumWafer.Text += OLEDID
                SerialArray(cA) = Asc(OLEDID)
                Msgs.Text = Msgs.Text & cA & "  WAFER: " & SerialArray(cA) & ",  " & OLEDID & vbNewLine
            End If

        Next

        ' The product ID comes from EEPROM address 255. If any exception is thrown, it is dropped
        ' and the product box keeps its earlier content.
        Try
            AssignProductIDToTextBox(Hex2Dec(ReadOLEDEEPROM(255)))
        Catch ex As Exception

        End Try

        ' Resetting cA to 0 makes the single-register branches below read and colour register 0.
        cA = 0

        Select Case DUT
            ' For REV2 and 3D, cA finishes one past DUTRegistersCount.
            Case "REV2" 'No Major Regresters in REV2

                ReadRegisterSVGA()
                cA = DUTRegistersCount + 1

            Case "3D" '3D major resister

                If cA = 0 Then ReadVersionSVGA()
                ReadRegisterSVGA()
                cA = DUTRegistersCount + 1

            Case "VGA" 'No Major Resister in VGA

                If cA = 0 Then ReadRegister(cA)
                txtBoxArray(cA).Text = ReadRegister(cA)
                txtBoxChangeBackColor(cA)

            Case "SXGA" 'No Major Resister in SXGA

                If cA = 0 Then ReadRegisterSXGA(cA)
                txtBoxArray(cA).Text = ReadRegisterSXGA(cA)
                txtBoxChangeBackColor(cA)

            Case "WUXGA" 'No Major Resister in WUXGA

                If cA = 0 Then ReadRegister(cA)
                txtBoxArray(cA).Text = ReadRegister(cA)
                txtBoxChangeBackColor(cA)

            ' For SXGA096, only registers 18 and 21 are read, which are the rows labelled 12h and
            ' 15h.
            Case "SXGA096" 'Major Registers at Page 18

                If cA = 0 Then ReadRegister(cA)
                txtBoxArray(18).Text = ReadRegister(18)
                txtBoxChangeBackColor(18)
                txtBoxArray(21).Text = ReadRegister(21)
                txtBoxChangeBackColor(21)

            Case "DSVGA"

                If cA = 0 Then ReadRegister(cA)
                txtBoxArray(cA).Text = ReadRegister(cA)
                txtBoxChangeBackColor(cA)

            Case "XGA"

                If cA = 0 Then ReadRegister(cA)
                txtBoxArray(cA).Text = ReadRegister(cA)
                txtBoxChangeBackColor(cA)

        End Select

        ' Runs the firmware-version button handler directly, so the version is read as part of
        ' startup.
        FWverBtn_Click(Nothing, Nothing)

        ' All three boxes are unchanged only when no identity character was appended, and that is
        ' taken as a sign of a communication or device problem.
        If txtNumLot.Text = "L2" And txtNumWafer.Text = "" And txtNumSerial.Text = "" Then
            MessageBox.Show("Error retrieving initial lot, wafer or serial. Possible serial communication or device Issue, Confirm a good device is plugged in, then check cables")
        End If

        ScanDirection = 0
        FlagFailCodeEntered = False

        EnableBtns()

    End Sub

    ''' <summary>
    ''' Reads 26 words by writing each index 0 to 25 into register 44, then reading the low byte
    ''' from register 45 and the high byte from register 46. The word is MSB * 256 + LSB. For
    ''' example, if Hex2Dec gives 1 and 44, the word is 300. Each word is appended as a line to
    ''' txtSoftMesg, and DoEvents lets the colour changes repaint.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim I, SerialHexMSB, SerialHexLSB As Integer

        Dim SerialIntArray() As Integer = New Integer(255) {}

        For I = 0 To 25

            WriteRegister(44, I)
            txtBoxChangeBackColor(44)
            Application.DoEvents()

            SerialHexLSB = Hex2Dec(ReadRegister(45))
            txtBoxChangeBackColor(45)

            SerialHexMSB = Hex2Dec(ReadRegister(46))
            txtBoxChangeBackColor(46)

            SerialIntArray(I) = SerialHexMSB * 256 + SerialHexLSB

            txtSoftMesg.Text = txtSoftMesg.Text & SerialIntArray(I) & vbCrLf

            Application.DoEvents()

        Next

    End Sub

    ''' <summary>
    ''' Copies the nine default LUT entries into the gamma, red and blue boxes, and all three get
    ''' the same value. A three-character entry is split up: its first character times 256, plus
    ''' Hex2Dec of its last two characters. Because Text is a String, the + relies on VB's implicit
    ''' numeric conversion. For "2AB", the box first holds 512, and if Hex2Dec("AB") gives 171, it
    ''' then holds 683. Any other entry is passed to Hex2Dec whole.
    ''' </summary>
    Private Sub SetLUT()

        If IsProductSelected() = False Then
            Exit Sub
        End If

        SetDefaultLUT(0)

        For I = 0 To 8
            If Len(DefaultLUT(I)) = 3 Then
                txtBoxGammaArray(I).Text = LSet(DefaultLUT(I), 1) * 256
                txtBoxGammaArray(I).Text = txtBoxGammaArray(I).Text + Hex2Dec(Mid(DefaultLUT(I), 2, 2))
                RedGammaArray(I).Text = txtBoxGammaArray(I).Text
                BlueGammaArray(I).Text = txtBoxGammaArray(I).Text

            Else
                txtBoxGammaArray(I).Text = Hex2Dec(DefaultLUT(I))
                RedGammaArray(I).Text = txtBoxGammaArray(I).Text
                BlueGammaArray(I).Text = txtBoxGammaArray(I).Text

            End If
            Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Passes a 50-character buffer filled with spaces to the two-argument GetUserName and returns
    ''' the text before the first null character. If the buffer has no null character, IndexOf
    ''' returns -1 and Substring throws.
    ''' </summary>
    Private Function GetUserName() As String
        Dim buffer As String
        buffer = New String(CChar(" "), 50)
        GetUserName(buffer, 50)
        Return buffer.Substring(0, buffer.IndexOf(CChar(vbNullChar)))
    End Function

    ''' <summary>
    ''' If there are no ports, GetPortNames returns an empty array, UBound is -1 and the loop adds
    ''' nothing.
    ''' </summary>
    Private Sub PollAvailableSerialPorts()

        Me.cmbPort.Items.Clear()
        portNames = IO.Ports.SerialPort.GetPortNames()

        For n = 0 To UBound(portNames, 1)
            Me.cmbPort.Items.Add(portNames(n))
        Next

    End Sub

    ''' <summary>
    ''' Configures the port as 8 data bits, no parity and one stop bit, then opens it. The port and
    ''' baud text boxes are updated only after Open succeeds, so a failed open leaves them showing
    ''' the earlier port.
    ''' </summary>
    Private Sub SerialPortInit(ByVal PortNum As String, ByVal BaudRate As String)

        SerialPort1.PortName = PortNum
        SerialPort1.BaudRate = BaudRate
        SerialPort1.Parity = System.IO.Ports.Parity.None
        SerialPort1.StopBits = System.IO.Ports.StopBits.One
        SerialPort1.DataBits = 8
        SerialPort1.Open()

        txtCurrentComPort.Text = PortNum
        txtCurrentBaudRate.Text = BaudRate

    End Sub

    ''' <summary>
    ''' Restores each register label to its hex address. A leading zero keeps it two digits wide, so
    ''' 10 shows "0Ah: " and 18 shows "12h: ".
    ''' </summary>
    Private Sub ClearRegisterNames()

        For I = 0 To RegistersCount
            lblArray(I).Text = ""

            If I < 16 Then
                lblArray(I).Text = "0" & I.ToString("X") & "h: "
            Else
                lblArray(I).Text = I.ToString("X") & "h: "
            End If
            Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Stacks rows 20 pixels apart, starting at Top 8. A new column starts once Top passes 420,
    ''' which first happens after 21 rows (8 + 21*20 = 428). The 67 registers therefore fill columns
    ''' of 21, 21, 21 and 4. Label columns sit at Left 0, 120, 240 and 360 (90 + 30), and box
    ''' columns at 90, 210 and so on (25 + 95), so each box sits just right of its label.
    ''' </summary>
    Private Sub SetupRegistersControls()

        Dim I As Integer
        Dim Left As Integer = 0
        Dim Top As Integer = 8

        ReDim lblArray(RegistersCount)
        For I = 0 To RegistersCount
            lblArray(I) = New Label
            lblArray(I).BorderStyle = BorderStyle.Fixed3D
            lblArray(I).Width = 90
            lblArray(I).Height = 20

            If I < 16 Then
                lblArray(I).Text = "0" & I.ToString("X") & "h: "
            Else
                lblArray(I).Text = I.ToString("X") & "h: "
            End If

            If Top > 420 Then
                Top = 8
                Left += lblArray(I).Width + 30
            End If

            lblArray(I).Top = Top
            lblArray(I).Left = Left
            Top += lblArray(I).Height
            PanelRegisters.Controls.Add(lblArray(I))
            Application.DoEvents()
        Next


        Left = 90
        Top = 8

        ReDim txtBoxArray(RegistersCount)
        For I = 0 To RegistersCount
            txtBoxArray(I) = New TextBox
            txtBoxArray(I).Width = 25
            txtBoxArray(I).Height = 24
            txtBoxArray(I).BackColor = Color.Aqua
            txtBoxArray(I).Text = "00"

            If Top > 420 Then
                Top = 8
                Left += txtBoxArray(I).Width + 95
            End If

            txtBoxArray(I).Top = Top
            txtBoxArray(I).Left = Left
            ' The box column advances by the label height rather than its own, so each box keeps
            ' to its label's row.
            Top += lblArray(I).Height
            PanelRegisters.Controls.Add(txtBoxArray(I))
            Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Six FPGA registers, 00h to 05h, which fit in a single column.
    ''' </summary>
    Private Sub SetupFPGARegistersControls()

        Dim I As Integer
        Dim Left As Integer = 0
        Dim Top As Integer = 8

        Dim FPGARegisterCount As Integer = 5

        ReDim lblFPGAArray(FPGARegisterCount)
        For I = 0 To FPGARegisterCount
            lblFPGAArray(I) = New Label
            lblFPGAArray(I).BorderStyle = BorderStyle.Fixed3D
            lblFPGAArray(I).Width = 90
            lblFPGAArray(I).Height = 20

            If I < 16 Then
                lblFPGAArray(I).Text = "0" & I.ToString("X") & "h: "
            Else
                lblFPGAArray(I).Text = I.ToString("X") & "h: "
            End If

            If Top > 420 Then
                Top = 8
                Left += lblFPGAArray(I).Width + 30
            End If

            lblFPGAArray(I).Top = Top
            lblFPGAArray(I).Left = Left
            Top += lblFPGAArray(I).Height
            PanelFPGA.Controls.Add(lblFPGAArray(I))
            Application.DoEvents()
        Next

        Left = 90
        Top = 8

        ReDim txtBoxFPGAArray(FPGARegisterCount)
        For I = 0 To FPGARegisterCount
            txtBoxFPGAArray(I) = New TextBox
            txtBoxFPGAArray(I).Width = 25
            txtBoxFPGAArray(I).Height = 24
            txtBoxFPGAArray(I).Text = "00"

            If Top > 420 Then
                Top = 8
                Left += txtBoxFPGAArray(I).Width + 95
            End If

            txtBoxFPGAArray(I).Top = Top
            txtBoxFPGAArray(I).Left = Left
            Top += txtBoxFPGAArray(I).Height
            PanelFPGA.Controls.Add(txtBoxFPGAArray(I))
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' The arrays have nine slots, but only indices 0 to 7 get controls, so index 8 stays Nothing.
    ''' The boxes are 55 pixels wide, which leaves room for wider values than in the register grid.
    ''' </summary>
    Private Sub SetupVGNControls()

        Dim I As Integer
        Dim Left As Integer = 0
        Dim Top As Integer = 8
        Dim VgnRegisterCount As Int32 = 8


        ReDim lblVGNArray(VgnRegisterCount)
        For I = 0 To VgnRegisterCount - 1
            lblVGNArray(I) = New Label
            lblVGNArray(I).BorderStyle = BorderStyle.Fixed3D
            lblVGNArray(I).Width = 60
            lblVGNArray(I).Height = 20

            If I < 16 Then
                lblVGNArray(I).Text = "0" & I.ToString("X") & "h: "
            Else
                lblVGNArray(I).Text = I.ToString("X") & "h: "
            End If

            If Top > 420 Then
                Top = 8
                Left += lblVGNArray(I).Width + 30
            End If

            lblVGNArray(I).Top = Top
            lblVGNArray(I).Left = Left
            Top += lblVGNArray(I).Height
            PanelVGN.Controls.Add(lblVGNArray(I))
            Application.DoEvents()
        Next

        Left = 65
        Top = 8

        ReDim txtBoxVGNArray(VgnRegisterCount)
        For I = 0 To VgnRegisterCount - 1
            txtBoxVGNArray(I) = New TextBox
            txtBoxVGNArray(I).Width = 55
            txtBoxVGNArray(I).Height = 24
            txtBoxVGNArray(I).Text = "00"

            If Top > 420 Then
                Top = 8
                Left += txtBoxVGNArray(I).Width + 65
            End If

            txtBoxVGNArray(I).Top = Top
            txtBoxVGNArray(I).Left = Left
            Top += txtBoxVGNArray(I).Height
            PanelVGN.Controls.Add(txtBoxVGNArray(I))
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Builds nine gamma rows, each labelled with a single hex digit. Each row has three boxes 35
    ''' pixels wide: red at Left 90, the main box at 130 and blue at 170. These are the same indices
    ''' that SetLUT fills.
    ''' </summary>
    Private Sub SetupGammaRegistersControls()

        Dim I As Integer
        Dim GammaCount As Integer = 8
        Dim Left As Integer = 0
        Dim Top As Integer = 8

        ReDim lblGammaArray(GammaCount)
        For I = 0 To GammaCount
            lblGammaArray(I) = New Label
            lblGammaArray(I).BorderStyle = BorderStyle.Fixed3D
            lblGammaArray(I).Width = 90
            lblGammaArray(I).Height = 20
            lblGammaArray(I).Text = I.ToString("X")

            If Top > 420 Then
                Top = 8
                Left += lblGammaArray(I).Width + 30
            End If

            lblGammaArray(I).Top = Top
            lblGammaArray(I).Left = Left
            Top += lblGammaArray(I).Height
            PanelGamma.Controls.Add(lblGammaArray(I))
            Application.DoEvents()
        Next

        Left = 130
        Top = 8

        ReDim txtBoxGammaArray(GammaCount)
        For I = 0 To GammaCount
            txtBoxGammaArray(I) = New TextBox
            txtBoxGammaArray(I).Width = 35
            txtBoxGammaArray(I).Height = 24
            txtBoxGammaArray(I).Text = "00"

            If Top > 420 Then
                Top = 8
                Left += txtBoxGammaArray(I).Width + 95
            End If

            txtBoxGammaArray(I).Top = Top
            txtBoxGammaArray(I).Left = Left
            Top += txtBoxGammaArray(I).Height
            PanelGamma.Controls.Add(txtBoxGammaArray(I))
            Application.DoEvents()
        Next

        Left = 90
        Top = 8

        ReDim RedGammaArray(GammaCount)
        For I = 0 To GammaCount
            RedGammaArray(I) = New TextBox
            RedGammaArray(I).Width = 35
            RedGammaArray(I).Height = 24
            RedGammaArray(I).Text = "00"

            If Top > 420 Then
                Top = 8
                Left += RedGammaArray(I).Width + 95
            End If

            RedGammaArray(I).Top = Top
            RedGammaArray(I).Left = Left
            Top += RedGammaArray(I).Height
            PanelGamma.Controls.Add(RedGammaArray(I))
            Application.DoEvents()
        Next

        Left = 170
        Top = 8

        ReDim BlueGammaArray(GammaCount)
        For I = 0 To GammaCount
            BlueGammaArray(I) = New TextBox
            BlueGammaArray(I).Width = 35
            BlueGammaArray(I).Height = 24
            BlueGammaArray(I).Text = "00"

            If Top > 420 Then
                Top = 8
                Left += BlueGammaArray(I).Width + 95
            End If

            BlueGammaArray(I).Top = Top
            BlueGammaArray(I).Left = Left
            Top += BlueGammaArray(I).Height
            PanelGamma.Controls.Add(BlueGammaArray(I))
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' SerialPort raises this event on a secondary thread. If fewer than ExpectedByteCount bytes
    ''' are waiting, nothing is read, and the next event sees the larger total. Otherwise every
    ''' waiting byte is taken at once. Convert.ToString gives lowercase hex, which is padded to two
    ''' digits, followed by a space and finally uppercased.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived

        Dim RxLength As Integer = SerialPort1.BytesToRead

        If RxLength >= ExpectedByteCount Then

            Dim RxBuffer(RxLength - 1) As Byte
            SerialPort1.Read(RxBuffer, 0, RxLength)

            Dim sb As StringBuilder = New StringBuilder(RxBuffer.Length * 4)

            For Each b As Byte In RxBuffer
                sb.Append(Convert.ToString(b, 16).PadLeft(2, "0"c).PadRight(3, " "c))
                Application.DoEvents()
            Next
            RxString = sb.ToString().ToUpper()

        End If

    End Sub

    Private Sub ReceivedByte(ByVal text As String)
        rtbReceived.Text = text
    End Sub

    ' This method demonstrates a pattern for making thread-safe
    ' calls on a Windows Forms control. 
    '
    ' If the calling thread is different than the thread that
    ' created the TextBox control, this method creates a
    ' SetTextCallback and calls itself asynchronously using the
    ' Invoke method.
    '
    ' If the calling thread is the same as the thread that created
    ' the TextBox control, the Text property is set directly. 

    Private Sub ReceivedText(ByVal [text] As String)

        ' When called off the UI thread, the method calls itself back through Invoke. On the UI
        ' thread it shows RxString, and the text argument only travels through that Invoke.
        If Me.rtbReceived.InvokeRequired Then

            Dim d As New SetTextCallback(AddressOf ReceivedText)
            Me.Invoke(d, New Object() {[text]})

        Else

            rtbReceived.Text = RxString

        End If

    End Sub


    ''' <summary>
    ''' The name is changed only while the port is closed, since SerialPort rejects a new PortName
    ''' on an open port.
    ''' </summary>
    Private Sub cmbPort_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If SerialPort1.IsOpen = False Then
            SerialPort1.PortName = cmbPort.Text
        Else
            MsgBox("Valid only if port is Closed", MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

End Class
