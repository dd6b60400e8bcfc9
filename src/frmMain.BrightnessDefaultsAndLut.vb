' Drives a display panel over a serial port, choosing registers by the DUT product string. The
' brightness and Vcom scroll bars write one register each and read it back into the register grid,
' and btnReadBRT reads both into the bars. Register text boxes can be saved to, or loaded from, a
' per-product text file in the startup folder. A LUT loader sends 256 file values as high/low byte
' pairs for one colour table, copies selected entries into gamma boxes, then sends nine gamma
' values. AccessingSerialPort keeps the brightness handlers from overlapping, and
' SerialTransmissionFlag does the same for the LUT frame writers.
Imports System.IO.Ports.SerialPort
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Supplies the LUT file path chosen in OpenFileLUT.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As OpenFileDialog

    'Global variables


    Dim MEM_START, MEM_END As Long

    ''' <summary>
    ''' Set True while a brightness/Vcom handler talks to the device and cleared when it finishes;
    ''' handlers check it on entry and exit without sending if it is already set.
    ''' </summary>
    Dim AccessingSerialPort As Boolean


#Region "Brightness/Vcom"

    ''' <summary>
    ''' Writes the brightness slider value to the product's brightness register, then reads the
    ''' register back into its grid box. Each product keeps brightness in a different register, one
    ''' above its Vcom register.
    ''' </summary>
    Private Sub scrlBRT2_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles scrlBRT2.Scroll

        ' WinForms raises EndScroll after every scroll action, so skipping it avoids a second
        ' write of the same value.
        If (e.Type = ScrollEventType.EndScroll) Then Exit Sub
        ' ThumbTrack fires continuously while dragging; skipping it means a drag writes once, on
        ' the ThumbPosition event at release.
        If (e.Type = ScrollEventType.ThumbTrack) Then Exit Sub


        If AccessingSerialPort = True Then Exit Sub
        If IsProductSelected() = False Then Exit Sub

        Dim value As Integer
        value = e.NewValue

        AccessingSerialPort = True

        ' A DUT not listed here sends nothing, but txtBRT2 below still shows the slider value.
        Select Case DUT

            Case "REV2"
                ' On REV2 and 3D the brightness scale is inverted, e.g. slider 200 sends 55; value
                ' is reassigned, so txtBRT2 below shows the sent value, not the slider position.
                value = 255 - value
                SetVBHSVGA(value)
            Case "3D"
                value = 255 - value
                SetVBHSVGA(value)

            Case "VGA"
                ' The read-back goes into the matching grid box, so the grid shows what the device
                ' returned rather than what was sent.
                WriteRegister(16, value)
                txtBoxArray(16).Text = ReadRegister(16)

            Case "SXGA"
                WriteRegisterSXGA(16, value)
                txtBoxArray(16).Text = ReadRegisterSXGA(16)

            Case "WUXGA"
                WriteRegister(20, value)
                txtBoxArray(20).Text = ReadRegister(20)

            Case "XGA"
                WriteRegister(27, value)
                txtBoxArray(27).Text = ReadRegister(27)

            Case "SXGA096"

                WriteRegister(19, value)
                txtBoxArray(19).Text = ReadRegister(19)

            Case "DSVGA"
                WriteRegister(21, value)
                txtBoxArray(21).Text = ReadRegister(21)

        End Select
        ' Runs for every product, including REV2 and 3D, where value has already been inverted.
        txtBRT2.Text = value


        AccessingSerialPort = False


    End Sub

    ''' <summary>
    ''' Vcom counterpart of scrlBRT2_Scroll, using each product's register one below its brightness
    ''' register (for example 15 and 16 on VGA). Unlike brightness, REV2 and 3D send the slider
    ''' value without inversion.
    ''' </summary>
    Private Sub scrlBRT1_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles scrlBRT1.Scroll

        If (e.Type = ScrollEventType.EndScroll) Then Exit Sub
        If (e.Type = ScrollEventType.ThumbTrack) Then Exit Sub


        If AccessingSerialPort = True Then Exit Sub
        If IsProductSelected() = False Then Exit Sub

        Dim value As Integer
        value = e.NewValue

        AccessingSerialPort = True

        Select Case DUT

            Case "REV2"
                SetVCOMSVGA(value)

            Case "3D"
                SetVCOMSVGA(value)

            Case "VGA"
                WriteRegister(15, value)
                txtBoxArray(15).Text = ReadRegister(15)

            Case "SXGA"
                WriteRegisterSXGA(15, value)
                txtBoxArray(15).Text = ReadRegisterSXGA(15)

            Case "WUXGA"
                WriteRegister(19, value)
                txtBoxArray(19).Text = ReadRegister(19)

            Case "XGA"
                WriteRegister(26, value)
                txtBoxArray(26).Text = ReadRegister(26)

            Case "SXGA096"

                WriteRegister(18, value)
                txtBoxArray(18).Text = ReadRegister(18)

            Case "DSVGA"
                WriteRegister(20, value)
                txtBoxArray(20).Text = ReadRegister(20)
        End Select

        txtBRT1.Text = value

        AccessingSerialPort = False


    End Sub


    ''' <summary>
    ''' Reads the Vcom and brightness registers for the selected product, refreshes their grid
    ''' boxes, and moves both scroll bars to match.
    ''' </summary>
    Private Sub btnReadBRT_Click(sender As Object, e As EventArgs) Handles btnReadBRT.Click
        If AccessingSerialPort = True Then Exit Sub
        If IsProductSelected() = False Then Exit Sub

        Dim strResponse As String = ""

        Dim hexString As String = ""

        Dim Vcom As Integer
        Dim Vbh As Integer

        AccessingSerialPort = True


        Select Case DUT

            Case "REV2"
                ' ReadBRTSVGA fills both strings by reference: strResponse becomes Vcom and
                ' hexString becomes brightness.
                ReadBRTSVGA(hexString, strResponse)
                Vcom = Hex2Dec(strResponse)
                Vbh = Hex2Dec(hexString)

            Case "3D"
                ReadBRTSVGA(hexString, strResponse)
                Vcom = Hex2Dec(strResponse)
                Vbh = Hex2Dec(hexString)


            Case "VGA"
                txtBoxArray(15).Text = ReadRegister(15)
                txtBoxArray(16).Text = ReadRegister(16)
                Vcom = Hex2Dec(txtBoxArray(15).Text)
                Vbh = Hex2Dec(txtBoxArray(16).Text)

            Case "SXGA"
                txtBoxArray(15).Text = ReadRegisterSXGA(15)
                txtBoxArray(16).Text = ReadRegisterSXGA(16)
                Vcom = Hex2Dec(txtBoxArray(15).Text)
                Vbh = Hex2Dec(txtBoxArray(16).Text)

            Case "WUXGA"
                txtBoxArray(19).Text = ReadRegister(19)
                txtBoxArray(20).Text = ReadRegister(20)
                Vcom = Hex2Dec(txtBoxArray(19).Text)
                Vbh = Hex2Dec(txtBoxArray(20).Text)

            Case "SXGA096"
                txtBoxArray(18).Text = ReadRegister(18)
                txtBoxArray(19).Text = ReadRegister(19)
                Vcom = Hex2Dec(txtBoxArray(18).Text)
                Vbh = Hex2Dec(txtBoxArray(19).Text)

            Case "XGA"
                txtBoxArray(26).Text = ReadRegister(26)
                txtBoxArray(27).Text = ReadRegister(27)
                Vcom = Hex2Dec(txtBoxArray(26).Text)
                Vbh = Hex2Dec(txtBoxArray(27).Text)


            Case "DSVGA"
                txtBoxArray(20).Text = ReadRegister(20)
                txtBoxArray(21).Text = ReadRegister(21)
                Vcom = Hex2Dec(txtBoxArray(20).Text)
                Vbh = Hex2Dec(txtBoxArray(21).Text)

        End Select

        ' Controls change only when both readings fall in 0..254. For example, a Vcom reading of
        ' 255 leaves both bars and both text boxes as they were.
        If (Vcom < 255 And Vcom >= 0) And (Vbh < 255 And Vbh >= 0) Then
            scrlBRT1.Value = Vcom
            If DUT = "REV2" Or DUT = "3D" Then
                ' Undoes the inversion in scrlBRT2_Scroll: a register value of 55 puts the bar at
                ' 200, while txtBRT2 shows 55.
                scrlBRT2.Value = 255 - Vbh
            Else
                scrlBRT2.Value = Vbh
            End If
            txtBRT1.Text = Vcom
            txtBRT2.Text = Vbh
        End If

        AccessingSerialPort = False


    End Sub


#End Region

#Region "Initialize Test Screen"

    ''' <summary>
    ''' Toggles ScanDirection between 0 and 1 and writes the matching scan registers, with the
    ''' buttons disabled during the write.
    ''' </summary>
    Private Sub btnFlip_Click(sender As Object, e As EventArgs)

        If IsProductSelected() = False Then Exit Sub

        DisableBtns()


        ' REV2 and 3D write registers 10 and 9, with a different register 10 value per product;
        ' every other product writes register 2 as 3 (direction 1) or 0 (direction 0).
        If ScanDirection = 0 Then


            ScanDirection = 1


            Select Case DUT

                Case "REV2"
                    WriteRegisterSVGA(10, Hex2Dec("1C"))
                    WriteRegisterSVGA(9, Hex2Dec("60"))
                Case "3D"
                    WriteRegisterSVGA(10, Hex2Dec("1A"))
                    WriteRegisterSVGA(9, Hex2Dec("60"))
                Case "VGA"
                    WriteRegister(2, Hex2Dec("03"))
                Case "SXGA"
                    WriteRegisterSXGA(2, Hex2Dec("03"))
                Case "WUXGA"
                    WriteRegister(2, Hex2Dec("03"))
                Case "XGA"
                    WriteRegister(2, Hex2Dec("03"))
                Case "SXGA096"
                    WriteRegister(2, Hex2Dec("03"))
                Case "DSVGA"
                    WriteRegister(2, Hex2Dec("03"))
            End Select

        Else


            ScanDirection = 0


            Select Case DUT
                Case "REV2"
                    WriteRegisterSVGA(10, Hex2Dec("14"))
                    WriteRegisterSVGA(9, Hex2Dec("40"))
                Case "3D"
                    WriteRegisterSVGA(10, Hex2Dec("12"))
                    WriteRegisterSVGA(9, Hex2Dec("40"))

                Case "VGA"
                    WriteRegister(2, Hex2Dec("00"))
                Case "SXGA"
                    WriteRegisterSXGA(2, Hex2Dec("00"))
                Case "WUXGA"
                    WriteRegister(2, Hex2Dec("00"))
                Case "XGA"
                    WriteRegister(2, Hex2Dec("00"))
                Case "SXGA096"
                    WriteRegister(2, Hex2Dec("00"))


                Case "DSVGA"
                    WriteRegister(2, Hex2Dec("00"))


            End Select
        End If

        ' Lets queued UI messages run before the buttons are re-enabled.
        Thread.Sleep(1)
        Application.DoEvents()


        EnableBtns()

    End Sub


#End Region


    ''' <summary>
    ''' Exposes the selected product string to other code.
    ''' </summary>
    Public Function GetDUT() As String

        GetDUT = DUT

    End Function


    ''' <summary>
    ''' Stores the serial mode as the single letter "I"; the SPI handler below stores "S".
    ''' </summary>
    Private Sub radioSerialModeI2C_CheckedChanged(sender As Object, e As EventArgs)
        DeviceSerialMode = "I"
    End Sub

    Private Sub radioSerialModeSPI_CheckedChanged(sender As Object, e As EventArgs)
        DeviceSerialMode = "S"
    End Sub

    ''' <summary>
    ''' Makes sure the startup folder, where the &lt;DUT&gt;.txt defaults files live, exists.
    ''' </summary>
    Private Sub CreateDefaultsFolder()
        Dim strAppPath As String = ""

        strAppPath = Application.StartupPath & "\"

        Dim MyDirInfo As New System.IO.DirectoryInfo(strAppPath)

        'Check whether is exists or not
        If Not MyDirInfo.Exists Then

            'Creates new folder if not 
            MyDirInfo.Create()
        End If

    End Sub


    ''' <summary>
    ''' Loads &lt;DUT&gt;.txt from the startup folder into grid boxes 0 to RegistersCount, one value
    ''' per line. If the file is missing, it shows a message and loads the built-in defaults through
    ''' btnDefaults_Click instead.
    ''' </summary>
    Private Sub btnOpenDefaultsFile_Click(sender As Object, e As EventArgs) Handles btnOpenFile.Click

        Dim strPath As String
        strPath = Application.StartupPath & "\" & DUT & ".txt"

        If IO.File.Exists(strPath) = False Then
            MessageBox.Show("Defaults file does not exist. Save to file for a custom set of default values.")
            btnDefaults_Click(Nothing, Nothing)
            Exit Sub
        End If

        Dim strRegisters As String = ""

        OpenDefaultsFile(strPath, strRegisters)

        ' Splitting on CR alone leaves each LF at the start of the next piece, and Trim removes
        ' it. The file needs at least RegistersCount + 1 lines.
        Dim d() As String = strRegisters.Split(CChar(vbCr))

        Dim i As Integer = 0
        For i = 0 To RegistersCount

            txtBoxArray(i).Text = d(i).Trim

            Thread.Sleep(1)
            Application.DoEvents()
        Next


    End Sub


    ''' <summary>
    ''' After a Yes/No confirmation, writes grid boxes 0 to RegistersCount to &lt;DUT&gt;.txt, each
    ''' followed by CrLf, which is the layout btnOpenDefaultsFile_Click reads back.
    ''' </summary>
    Private Sub btnWriteDefaultsFile_Click(sender As Object, e As EventArgs) Handles btnWriteFile.Click

        Dim answer As DialogResult
        answer = MessageBox.Show("Are you sure about changing default registers?", "Important Question", MessageBoxButtons.YesNo)

        If answer = DialogResult.No Then
            Exit Sub
        End If

        Dim strPath As String
        strPath = Application.StartupPath & "\" & DUT & ".txt"


        Dim strRegisters As String = ""

        Dim i As Integer = 0
        For i = 0 To RegistersCount
            strRegisters = strRegisters & txtBoxArray(i).Text & vbCrLf
            Thread.Sleep(1)
            Application.DoEvents()
        Next

        SaveDefaultsFile(strPath, strRegisters)

    End Sub


    ''' <summary>
    ''' SXGA runs at 38400 baud and every other product at 9600. The port is then left closed, and
    ''' later writers open it on demand.
    ''' </summary>
    Private Sub cmbPort_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cmbPort.SelectedIndexChanged

        If DUT = "SXGA" Then
            SerialPortInit(cmbPort.Text, "38400")
        Else
            SerialPortInit(cmbPort.Text, "9600")
        End If
        If SerialPort1.IsOpen Then SerialPort1.Close()
        InitializeFormValues()
        EnableBtns()

    End Sub

    Private Sub setAddress(I As Long)

        Dim sAdd As String
        Dim Add_LByte As Byte
        Dim Add_MByte As Byte
        Dim Add_HByte As Byte
        Dim add(1) As Byte
        ' The six-digit zero-padded hex text is only used for the status message.
        sAdd = Hex(I)
        Do Until Len(sAdd) >= 6
            sAdd = "0" & sAdd
        Loop

        With SerialPort1
            Add_HByte = 0


            ' Clears stale bytes in both directions so the address bytes are not mixed with
            ' earlier traffic.
            SerialPort1.DiscardOutBuffer()
            SerialPort1.DiscardInBuffer()

            If (I > 255) Then
                ' Example: I = 4660 gives Add_MByte = 18 and leaves I = 52, which becomes the low
                ' byte.
                Add_MByte = I \ 256
                I = I - (Add_MByte * 256)
            Else
                Add_MByte = 0
            End If

            If (I > 0) Then
                Add_LByte = CByte(I)
            Else

                Add_LByte = 0
            End If

            add(0) = Add_HByte
            SerialPort1.Write(add, 0, 1)

            add(0) = Add_MByte
            SerialPort1.Write(add, 0, 1)

            add(0) = Add_LByte
            SerialPort1.Write(add, 0, 1)

            add(0) = 64
            SerialPort1.Write(add, 0, 1)

            Msgs.Text = "Address: " & sAdd
        End With


    End Sub
    ''' <summary>
    ''' color is the table ID sent with every frame; the callers pass 1 for blue, 2 for green and 4
    ''' for red. The chosen file must hold at least 256 integer lines, each 0..65535, because each
    ''' value is split into a high and a low byte.
    ''' </summary>
    Private Sub OpenFileLUT(ByVal color As Byte)

        Dim result As DialogResult
        ' gammaBox and fin select which LUT entries are copied to gamma boxes: fin doubles after
        ' each copy, so entries 1, 3, 7, 15, 31, 63, 127 and 255 fill boxes 1 to 8.
        Dim gammaBox As Integer = 1 'We dont start with 0
        Dim fin As Integer = 2
        Dim Path As String = ""
        Dim GC As Integer
        Dim Rd_HByte, Rd_LByte As Byte

        ' Holds 257 slots, but only indices 0 to 255 are filled.
        Dim arr(256) As Integer
        result = OpenFileDialog1.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            Path = OpenFileDialog1.FileName
            Dim Registers As String = ""

            OpenLUTFile(Path, Registers)

            ' Like the defaults file, lines are split on CR, and Trim below removes the LF.
            Dim ar() As String = Registers.Split(CChar(vbCr))

            If SerialPort1.IsOpen = False Then
                SerialPort1.Open()
            End If

            For I As Integer = 0 To 255
                arr(I) = CInt(ar(I).Trim)

                ' Example: 1000 gives a high byte of 3 and a low byte of 232.
                Rd_HByte = CByte(arr(I) \ 256)
                Rd_LByte = CByte(arr(I) - (Rd_HByte * 256))
                ' The entry index is the LUT address. The reply is not checked, and the 5 ms pause
                ' spaces consecutive frames.
                WriteLUTvalue(CByte(I), Rd_LByte, Rd_HByte, color)
                Thread.Sleep(5)

                ' Appends a per-entry log line showing the index and both bytes.
                txtSoftMesg.Text = txtSoftMesg.Text & "I = " & I.ToString & "HByte = " & Rd_HByte.ToString & "LByte = " & Rd_LByte.ToString & vbCrLf

                ' Only matches at the doubling points described for fin; the raw trimmed line
                ' text, not the parsed number, goes into the box.
                If I = fin - 1 Then
                    If color = 1 Then
                        BlueGammaArray(gammaBox).Text = ar(I).Trim
                    Else
                        If color = 2 Then
                            txtBoxGammaArray(gammaBox).Text = ar(I).Trim
                        Else
                            If color = 4 Then
                                RedGammaArray(gammaBox).Text = ar(I).Trim
                            End If
                        End If
                    End If


                    Thread.Sleep(5)
                    fin = fin * 2
                    gammaBox = gammaBox + 1

                End If

                Application.DoEvents()

            Next
            Thread.Sleep(20)

            ' This sends gamma boxes 0 to 8, so box 0 goes out with whatever it already shows; CInt
            ' throws if a box holds non-numeric text.
            For I As Integer = 0 To 8
                If color = 1 Then
                    GC = CInt(BlueGammaArray(I).Text)
                    Rd_HByte = CByte(GC \ 256)
                    Rd_LByte = CByte(GC - (Rd_HByte * 256))
                    WriteLUT_GC(CByte(I), Rd_LByte, Rd_HByte, color)
                Else
                    If color = 2 Then
                        GC = CInt(txtBoxGammaArray(I).Text)
                        Rd_HByte = CByte(GC \ 256)
                        Rd_LByte = CByte(GC - (Rd_HByte * 256))
                        WriteLUT_GC(CByte(I), Rd_LByte, Rd_HByte, color)
                    Else
                        If color = 4 Then
                            GC = CInt(RedGammaArray(I).Text)
                            Rd_HByte = CByte(GC \ 256)
                            Rd_LByte = CByte(GC - (Rd_HByte * 256))
                            WriteLUT_GC(CByte(I), Rd_LByte, Rd_HByte, color)

                        End If
                    End If
                End If
            Next

            Thread.Sleep(20)

            EnableBtns()

        ElseIf result = Windows.Forms.DialogResult.Cancel Then
            ' Any result other than OK or Cancel does nothing.
            MsgBox("User clicked Cancel button")
        End If

        ' The cursor is restored on both paths, but EnableBtns runs only after a successful load.
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sends one gamma value as a nine-byte frame: three fixed header bytes, the address, high
    ''' byte, low byte, table ID, then LF and CR. Its second header byte differs from the one in
    ''' WriteLUTvalue. It returns the reply character at index 6, or the result of
    ''' CheckSerialResponseTime if no reply arrives in time.
    ''' </summary>
    Private Function WriteLUT_GC(ByVal RegAddr As Byte, ByVal dataL As Byte, ByVal dataH As Byte, ByVal tbl As Byte) As String
        'LUT reg structure:  |add(0 to FF)|data(Hbyte)|data(Lbyte)|ID(R/G/B color)|
        If SerialTransmissionFlag = True Then Return ""
        If dataL > 255 Then Return ""
        If dataH > 255 Then Return ""

        If RegAddr > 255 Or RegAddr < 0 Then
            Return ""
        End If

        ' Held True until a complete reply arrives; a second call made while it is set returns ""
        ' without sending.
        SerialTransmissionFlag = True
        ExpectedByteCount = 7

        If SerialPort1.IsOpen = False Then
            SerialPort1.Open()
        End If

        Dim cmdBuffer(9) As Byte

        cmdBuffer(0) = &H43
        cmdBuffer(1) = &H4B
        cmdBuffer(2) = &H4F
        cmdBuffer(3) = RegAddr  'where are we writting LUT
        cmdBuffer(4) = dataH
        cmdBuffer(5) = dataL
        cmdBuffer(6) = tbl    'tbl to wich we wrtiting
        cmdBuffer(7) = &HA
        cmdBuffer(8) = &HD


        ' Clearing RxString first means the wait below only sees bytes received after this frame.
        RxString = "" 'clears string
        SerialPort1.Write(cmdBuffer, 0, 9)

        Application.DoEvents()


        _100msCounter = 0
        ' RxString holds received bytes as spaced hex text, so "0A 0D" marks the end of a reply.
        ' DoEvents lets RxString and _100msCounter change while the loop spins.
        Do While RxString.Contains("0A 0D") = False 'wait till CR & LF

            Application.DoEvents()
            ' Gives up once _100msCounter passes 2.
            If _100msCounter > 2 Then
                WriteLUT_GC = CheckSerialResponseTime()
                Exit Function
            End If
        Loop

        Dim OutString(1) As Char
        ' Takes the single character at index 6 of RxString; the array declared above is replaced
        ' by this result.
        OutString = RxString.ToCharArray(6, 1)
        WriteLUT_GC = New String(OutString)

        'clean up before exting
        SerialTransmissionFlag = False

    End Function

    ''' <summary>
    ''' Loads a LUT file into table 1.
    ''' </summary>
    Private Sub ReadBlueLUT_Click(sender As Object, e As EventArgs) Handles ReadBlueLUT.Click


        OpenFileLUT(1)

    End Sub

    ''' <summary>
    ''' Loads a LUT file into table 2.
    ''' </summary>
    Private Sub ReadGreenLUT_Click(sender As Object, e As EventArgs) Handles ReadGreenLUT.Click


        OpenFileLUT(2)


    End Sub

    ''' <summary>
    ''' Loads a LUT file into table 4.
    ''' </summary>
    Private Sub ReadRedLUT_Click(sender As Object, e As EventArgs) Handles ReadRedLUT.Click


        OpenFileLUT(4)



    End Sub

    ''' <summary>
    ''' Sends one of the 256 LUT entries. It uses the same frame, busy flag, reply wait and return
    ''' value as WriteLUT_GC; only the second header byte differs.
    ''' </summary>
    Private Function WriteLUTvalue(ByVal RegAddr As Byte, ByVal dataL As Byte, ByVal dataH As Byte, ByVal tbl As Byte) As String
        'LUT reg structure:  |add(0 to FF)|data(Hbyte)|data(Lbyte)|ID(R/G/B color)|
        'tbl=1 Blue, tbl=2 Green, tbl = 4 Red 
        If SerialTransmissionFlag = True Then Return ""
        If dataL > 255 Then Return ""
        If dataH > 255 Then Return ""

        If RegAddr > 255 Or RegAddr < 0 Then
            Return ""
        End If

        SerialTransmissionFlag = True
        ExpectedByteCount = 7

        If SerialPort1.IsOpen = False Then
            SerialPort1.Open()
        End If

        Dim cmdBuffer(9) As Byte

        cmdBuffer(0) = &H43
        cmdBuffer(1) = &H4C
        cmdBuffer(2) = &H4F
        cmdBuffer(3) = RegAddr  'where are we writting LUT
        cmdBuffer(4) = dataH
        cmdBuffer(5) = dataL
        cmdBuffer(6) = tbl    'tbl to wich we wrtiting
        cmdBuffer(7) = &HA
        cmdBuffer(8) = &HD


        RxString = "" 'clears string
        SerialPort1.Write(cmdBuffer, 0, 9)

        Application.DoEvents()


        _100msCounter = 0
        Do While RxString.Contains("0A 0D") = False 'wait till CR & LF

            Application.DoEvents()
            If _100msCounter > 2 Then
                WriteLUTvalue = CheckSerialResponseTime()
                Exit Function
            End If
        Loop

        Dim OutString(1) As Char
        OutString = RxString.ToCharArray(6, 1)
        WriteLUTvalue = New String(OutString)

        'clean up before exting
        SerialTransmissionFlag = False

    End Function

    ''' <summary>
    ''' Returns the whole file text through Registers; callers split it on CR.
    ''' </summary>
    Public Sub OpenLUTFile(ByVal FILE_NAME As String, ByRef Registers As String)


        Dim myStream As System.IO.StreamReader
        myStream = New System.IO.StreamReader(FILE_NAME)

        Registers = myStream.ReadToEnd
        myStream.Close()


    End Sub
    ''' <summary>
    ''' Reads the flash address range from MEM_START to MEM_END.
    ''' </summary>
    Private Sub ReadFlash()

        ' Opens the port if needed, before ConnectToBootloader runs.
        If SerialPort1.IsOpen = False Then
            SerialPort1.Open()


        End If




        Dim Add_LByte As Byte
        Dim Add_MByte As Byte
        Dim Add_HByte As Byte
        Dim add(3) As Byte
        Dim i As Long
        Dim sAdd As String
        Dim Tel_count As Integer
        Dim ReadAddr As Boolean

        Dim toConnect As Boolean
        ' ConnectToBootloader must return True or reading stops before anything is sent.
        toConnect = ConnectToBootloader()

        Application.DoEvents()

        If toConnect = False Then
            MsgBox("You must be connected to the bootloader first")
            Exit Sub
        End If

        'user must press connect
        'to begin reading

        MEM_START = 0
        ' The bound is inclusive, so with a step of 64 the loop sends 1025 addresses: 0, 64, …,
        ' 65536.
        MEM_END = 65536

        ' Drops anything already received before the address sequence starts.
        SerialPort1.DiscardInBuffer()

        Tel_count = 0

        For i = MEM_START To MEM_END Step 64
            If Tel_count = 0 Then
                Tel_count = 16
            End If

            ReadAddr = True
            Select Case ReadAddr

                Case True
                    ' Set the address

                    With SerialPort1

                        sAdd = Hex(i)
                        Do Until Len(sAdd) >= 6
                            sAdd = "0" & sAdd
                        Loop
                        ' Split address and place in to 3 bytes
                        Add_HByte = 0
                        Add_MByte = 0
                        Add_LByte = 0

                        ' Only 65536 reaches the high-byte branch, and it is sent as 1, 0, 0.
                        ' Otherwise, for example, i = 4160 splits into a middle byte of 16 and a
                        ' low byte of 64.
                        If (i > 65535) Then
                            Add_HByte = 1
                        Else
                            If (i > 255) Then
                                Add_MByte = CByte(Math.Truncate(i / 256))
                                Add_LByte = CByte(i - (Add_MByte * 256))
                            Else
                                Add_LByte = CByte(i)
                            End If
                        End If

                        add(0) = Add_HByte
                        add(1) = Add_MByte
                        add(2) = Add_LByte
                        ' The fourth byte here is 0, whereas setAddress sends 64 in that position.
                        add(3) = 0

                        SerialPort1.Write(add, 0, 4)
                        ' With a 100 ms pause on each side of the status update, each address
                        ' takes at least 200 ms, so the full range takes roughly 205 seconds.
                        Thread.Sleep(100)

                        Msgs.Text = "Address: " & sAdd & vbCrLf
                        Application.DoEvents()
                        Thread.Sleep(100)

                    End With

            End Select

            Tel_count -= 1
        Next

    End Sub


End Class
