Imports System.Data.SqlClient

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Dim _100msCounter1 As Integer
    Private components As System.ComponentModel.IContainer

    Private Sub WRProductIDBtn_Click(sender As Object, e As EventArgs) Handles WRProductIDBtn.Click
        ' A lot and wafer that MES cannot resolve to stack, lid and color write nothing.
        If getMESProductInfo(txtNumLot.Text, txtNumWafer.Text, mes_Stack, mes_Lid, mes_Color) <> 0 Then
            Me.WriteEepromLabel.Text = "Fail EEprom writing: MES"
            Me.WriteEepromLabel.ForeColor = Color.Red
            Exit Sub
        End If
        Call GenerateProductID(mes_Lid, mes_Color)
        CurrentDisplayEepromSize = DetermineEEPROMSize()

        Dim written As String
        ' Size "64" selects the two-byte-address commands. Any other reply, including the 0
        ' returned on timeout, uses the one-byte-address commands.
        If CurrentDisplayEepromSize = "64" Then
            written = WriteEELarge(255, EEpromFullProductID)
        Else
            written = WriteEESmall(255, EEpromFullProductID)
        End If
        ' The writers return 0 when a step timed out.
        If written = "0" Then
            Me.WriteEepromLabel.Text = "Fail EEprom writing: " & EEpromFullProductID.ToString()
            Me.WriteEepromLabel.ForeColor = Color.Red
        Else
            Me.WriteEepromLabel.Text = "Success EEprom writing: " & EEpromFullProductID.ToString()
            Me.WriteEepromLabel.ForeColor = Color.Green
        End If

        Dim tempbyte As Byte
        If CurrentDisplayEepromSize = "64" Then
            tempbyte = CByte(Me.ReadEELarge(255))
        Else
            tempbyte = CByte(Me.ReadEESmall(255))
        End If

        ' A read that timed out returns 0, which equals a product ID of 0 (XL, CF or DP, GL). For
        ' that product this check also passes when no reply came.
        If (EEpromFullProductID.ToString <> tempbyte.ToString) Then
            Me.ReadEepromLabel.ForeColor = Color.Red
            Me.ReadEepromLabel.Text = "Fail EEprom reading: " & EEpromFullProductID.ToString

        Else
            Me.ReadEepromLabel.ForeColor = Color.Green
            Me.ReadEepromLabel.Text = "Success EEprom reading: " & EEpromFullProductID.ToString

        End If
    End Sub

    ''' <summary>
    ''' Returns 0 when stack, lid and color were all found. Otherwise it returns -1 for no stack, -2
    ''' for no lid and -3 for no color, checked in that order. With no matching row all three stay
    ''' "NA".
    ''' </summary>
    Function getMESProductInfo(lot_number As String, wafer_number As String, ByRef retrievedStack As String, ByRef retrievedLid As String, ByRef retrievedColor As String) As Integer
        Dim mesServer As String = If(Environment.GetEnvironmentVariable("MES_SERVER"), "mes-sql.example")
        Dim mesDB As String = "MES"
        Dim mesTable As String = "E_CS_VIEW_MFDUNIT_DETAILS"
        Dim mesUsername As String = "db_reader"
        Dim mesPassword As String = "<password>"
        Dim sqlConnstring As String = "Data Source=" & mesServer _
                         & ";ApplicationIntent=ReadOnly;Initial Catalog=" & mesDB _
                         & ";User ID=" & mesUsername _
                         & ";Password=" & mesPassword

        Dim conn As New SqlConnection(sqlConnstring)
        Dim cmd As SqlCommand = conn.CreateCommand
        Dim querystr As String = String.Format("SELECT PRODUCT_ID FROM [{0}] WHERE ALIAS=@alias", mesTable)
        cmd.CommandText = querystr
        ' The alias is lot and wafer joined by a dot, so lot "A12" and wafer "07" give "A12.07".
        ' It is passed as a parameter, while the fixed table name is formatted into the query
        ' text.
        cmd.Parameters.AddWithValue("@alias", String.Format("{0}.{1}", lot_number, wafer_number))
        conn.Open()

        Dim dataReader As SqlDataReader = cmd.ExecuteReader()

        retrievedLid = "NA"
        retrievedStack = "NA"
        retrievedColor = "NA"

        ' Every returned row is scanned, and a later row overwrites values found in an earlier
        ' one.
        While dataReader.Read
            Dim val = dataReader.GetString(0)
            ' Tokens are tested in order. A lid token ends the scan of that row, so a stack or
            ' color token placed after it is never seen.
            For Each element As String In val.Split("_"c)
                If element.Equals("1STD") Then
                    retrievedStack = "STD"
                ElseIf element.Equals("3XL") Then
                    retrievedStack = "XL"
                ElseIf element.Equals("XLS") Then
                    ' Both XLS and 3XLS map to the same stack.
                    retrievedStack = "XLS"
                ElseIf element.Equals("3XLS") Then
                    retrievedStack = "XLS"
                ElseIf element.Equals("3XLE") Then
                    retrievedStack = "XLE"
                ElseIf element.Equals("3XLT") Then
                    retrievedStack = "XLT"
                ElseIf element.Equals("3ULT") Then
                    retrievedStack = "ULT"
                End If

                If element.Equals("CF") Then
                    retrievedColor = "CF"
                ElseIf element.Equals("DP") Then
                    retrievedColor = "DP"
                ElseIf element.Equals("MW") Then
                    retrievedColor = "MW"
                ElseIf element.Equals("MR") Then
                    retrievedColor = "MR"
                ElseIf element.Equals("MG") Then
                    retrievedColor = "MG"
                ElseIf element.Equals("MB") Then
                    retrievedColor = "MB"

                End If

                If element.Equals("GL") Then
                    retrievedLid = "GL"
                    Exit For
                ElseIf element.Equals("FO") Then
                    retrievedLid = "FO"
                    Exit For
                ElseIf element.Equals("RP") Then
                    retrievedLid = "RP"
                    Exit For
                End If
            Next
        End While

        dataReader.Close()
        conn.Close()
        If (retrievedStack = "NA") Then
            Return -1
        ElseIf (retrievedLid = "NA") Then
            Return -2
        ElseIf (retrievedColor = "NA") Then
            Return -3
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Packs one product byte: bits 0-2 hold the stack code, bits 3-5 the color code and bits 6-7
    ''' the lid code. For example, XLS (2), MR (2) and FO (1) give 2 Or 16 Or 64 = 82. The stack is
    ''' read from the mes_Stack field, not from a parameter, so getMESProductInfo must run first.
    ''' </summary>
    Private Sub GenerateProductID(lidType As String, colorType As String)

        Dim stackModeVal As Byte = 0
        Dim colorVal As Byte = 0
        Dim lidVal As Byte = 0

        ' Any stack with no branch here, including STD and "NA", leaves bits 0-2 at 0, which is
        ' the same value as XL.
        If mes_Stack = "XL" Then
            stackModeVal = stackModeVal Or &B0
        ElseIf mes_Stack = "XLE" Then
            stackModeVal = stackModeVal Or &B1
        ElseIf mes_Stack = "XLS" Then
            stackModeVal = stackModeVal Or &B10
        ElseIf mes_Stack = "XLT" Then
            stackModeVal = stackModeVal Or &B11
        ElseIf mes_Stack = "ULT" Then
            stackModeVal = stackModeVal Or &B100
        End If

        ' CF and DP both encode as 0, so the byte cannot tell them apart. An unmatched color also
        ' gives 0.
        If colorType = "CF" Then
            colorVal = colorVal Or &B0
        ElseIf colorType = "DP" Then
            colorVal = colorVal Or &B0
        ElseIf colorType = "MW" Then
            colorVal = colorVal Or &B1
        ElseIf colorType = "MR" Then
            colorVal = colorVal Or &B10
        ElseIf colorType = "MG" Then
            colorVal = colorVal Or &B11
        ElseIf colorType = "MB" Then
            colorVal = colorVal Or &B100
        End If

        colorVal = colorVal << 3
        If lidType = "GL" Then
            lidVal = lidVal Or &B0
        ElseIf lidType = "FO" Then
            lidVal = lidVal Or &B1
        ElseIf lidType = "RP" Then
            lidVal = lidVal Or &B10
        End If

        ' Lid codes only go up to 2, so after the shift the lid stays in bits 6-7 and never
        ' overlaps the color bits.
        lidVal = lidVal << 6
        EEpromFullProductID = stackModeVal Or colorVal Or lidVal

    End Sub

    Function DetermineEEPROMSize() As String
        ' Every frame is 9 bytes: three command characters, four argument bytes, then LF and CR.
        Dim txdat(8) As Byte

        If ((SerialPort1.IsOpen = False)) Then
            SerialPort1.Open()
        End If
        Application.DoEvents()

        '//Initialize serial read variable
        RxString = ""

        '//frame
        txdat(0) = &H43 '//C
        txdat(1) = &H50 '//P
        txdat(2) = &H31 '//1
        txdat(3) = &H0 '// RESERVED
        txdat(4) = &H0 '// RESERVED
        txdat(5) = &H0 '// RESERVED
        txdat(6) = &H0 '// RESERVED
        txdat(7) = &HA '// <LF>
        txdat(8) = &HD '// <CR>

        '//Send programing command
        SerialPort1.Write(txdat, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        Me._100msCounter1 = 0 ' //Reset 100 millisecond counter
        Do ' //Wait to receive the EEPROM page size
            Application.DoEvents()
            ' Gives up once the counter passes 12, about 1.3 s at 100 ms per tick, and returns 0,
            ' which the caller receives as the string "0".
            If (Me._100msCounter1 > 12) Then ' //if time is exceeded
                Return 0
            End If
        Loop Until RxString.Contains("0A 0D") ' //Wait to receive <CR><LF> 0A 0D

        '//############### RETRIEVE VALUE ################
        Dim SubStringArray(1) As Char
        ' Takes the two characters at index 6. If each byte is logged as two hex digits and a
        ' space, that is the third byte of the reply. A reply shorter than 8 characters makes
        ' ToCharArray throw ArgumentOutOfRangeException.
        SubStringArray = RxString.ToCharArray(6, 2) 'reading 2 characters of RxString starting at pos 6

        Return New String(SubStringArray)
    End Function
    Function ReadEESmall(ByVal reg As Integer) As String
        Dim txdat(8) As Byte

        If ((SerialPort1.IsOpen = False)) Then
            SerialPort1.Open()
        End If
        Application.DoEvents()

        '//Initialize serial read variable
        RxString = ""

        '//frame
        txdat(0) = &H43 '//C
        txdat(1) = &H52 '//R
        txdat(2) = &H31 '//1
        ' Assigning an Integer to a Byte element throws OverflowException outside 0-255, so reg
        ' must fit in one byte here.
        txdat(3) = reg ' // EEPROM ADDRESS POSITION 
        txdat(4) = &H0 ' // RESERVED
        txdat(5) = &H0 ' // RESERVED
        txdat(6) = &H0 ' // RESERVED
        txdat(7) = &HA '// <LF>
        txdat(8) = &HD '// <CR>

        '//Send read command
        SerialPort1.Write(txdat, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        Me._100msCounter1 = 0 ' //Reset 100 millisecond counter
        Do ' //Wait for reply
            Application.DoEvents()
            If (Me._100msCounter1 > 12) Then ' //if time is exceeded
                Return 0
            End If
        Loop Until RxString.Contains("0A 0D") ' //Wait to receive <CR><LF> 0A 0D

        '//############### RETRIEVE VALUE AND CONVERT TO DEC ################
        Dim SubStringArray(1) As Char
        SubStringArray = RxString.ToCharArray(6, 2) 'reading 2 characters of RxString starting at pos 6

        Return Hex2Dec(New String(SubStringArray))
    End Function
    Function ReadEELarge(ByVal reg As Integer) As String
        Dim txdat(8) As Byte
        Dim highByte As Integer
        Dim lowByte As Integer


        ' The 16-bit address is sent low byte first, so address 255 goes out as &HFF then &H00.
        highByte = (reg And &HFF00) >> 8
        lowByte = (reg And &HFF)

        If ((SerialPort1.IsOpen = False)) Then
            SerialPort1.Open()
        End If
        Application.DoEvents()

        '//Initialize serial read variable
        RxString = ""

        '//frame
        txdat(0) = &H43 '//C
        txdat(1) = &H72 '//r
        txdat(2) = &H31 '//1
        txdat(3) = lowByte ' // EEPROM ADDRESS LOW BYTE
        txdat(4) = highByte ' // EEPROM ADDRESS HIGH BYTE
        txdat(5) = &H0 ' // RESERVED
        txdat(6) = &H0 ' // RESERVED
        txdat(7) = &HA '// <LF>
        txdat(8) = &HD '// <CR>

        '//Send read command
        SerialPort1.Write(txdat, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        Me._100msCounter1 = 0 ' //Reset 100 millisecond counter
        Do ' //Wait for reply
            Application.DoEvents()
            If (Me._100msCounter1 > 12) Then ' //if time is exceeded
                Return 0
            End If
        Loop Until RxString.Contains("0A 0D") ' //Wait to receive <CR><LF> 0A 0D

        '//############### RETRIEVE VALUE AND CONVERT TO DEC ################
        Dim SubStringArray(1) As Char
        SubStringArray = RxString.ToCharArray(6, 2) 'reading 2 characters of RxString starting at pos 6

        Return Hex2Dec(New String(SubStringArray))
    End Function
    Function WriteEESmall(ByVal eeloc As Integer, ByVal eeval As Integer) As String
        Dim txdat(8) As Byte
        If ((SerialPort1.IsOpen = False)) Then
            SerialPort1.Open()
        End If
        Application.DoEvents()
        '//Change EEPROM Page Size command is Cp1
        txdat(0) = &H43 '//C
        txdat(1) = &H70 '//p
        txdat(2) = &H31 '//1
        txdat(3) = &H0 '// RESERVED
        txdat(4) = &H0 '// RESERVED
        txdat(5) = &H0 '// RESERVED
        txdat(6) = &H0 '// RESERVED
        txdat(7) = &HA '// <LF>
        txdat(8) = &HD '// <CR>

        '//Send change EEPROM PAge size command
        RxString = ""
        SerialPort1.Write(txdat, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()

        Me._100msCounter = 0 '//Reset 100 millisecond counter
        Do
            Application.DoEvents()
            '//if time is exceeded 
            If (Me._100msCounter > 12) Then
                Return 0
            End If
        Loop Until RxString.Contains("0A 0D") '//Wait to receive <CR><LF> 0A 0D
        ' Waits 100 ms after the page-size change is acknowledged before sending the write frame.
        System.Threading.Thread.Sleep(100)
        ' Cleared before the write so that the page-size reply cannot satisfy the next wait.
        RxString = ""
        txdat(0) = &H43 '//C
        txdat(1) = &H57 '//W
        txdat(2) = &H31 '//1
        ' eeloc and eeval must each fit in one byte here, or the assignment throws
        ' OverflowException.
        txdat(3) = eeloc '// EEPROM ADDRESS
        txdat(4) = eeval '// Reg_Val
        txdat(5) = &H0 '// RESERVED
        txdat(6) = &H0 '// RESERVED
        txdat(7) = &HA '// <LF>
        txdat(8) = &HD '// <CR>
        '//Send write command
        SerialPort1.Write(txdat, 0, 9)
        System.Threading.Thread.Sleep(1)
        '//wait for reply
        Application.DoEvents()
        Me._100msCounter1 = 0 ' //Reset 100 millisecond counter
        Do ' //Wait for reply
            Application.DoEvents()
            If (Me._100msCounter1 > 12) Then ' //if time is exceeded
                Return 0
            End If
        Loop Until RxString.Contains("0A 0D") ' //Wait to receive <CR><LF> 0A 0D
        '//********************************************************
        txdat(0) = &H43 '//C
        txdat(1) = &H71 '//q
        txdat(2) = &H31 '//1
        txdat(3) = &H0 '// RESERVED
        txdat(4) = &H0 '// RESERVED
        txdat(5) = &H0 '// RESERVED
        txdat(6) = &H0 '// RESERVED
        txdat(7) = &HA '// <LF>
        txdat(8) = &HD '// <CR>
        RxString = ""
        SerialPort1.Write(txdat, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        Me._100msCounter = 0 '//Reset 100 millisecond counter
        Do
            Application.DoEvents()
            If (Me._100msCounter > 12) Then
                Return 0
            End If
        Loop Until RxString.Contains("0A 0D") '//Wait to receive <CR><LF> 0A 0D
        ' Returns the address on success and 0 if any step timed out, both as String.
        Return eeloc
    End Function
    Function WriteEELarge(ByVal eeloc As Integer, ByVal eeval As Integer) As String
        Dim txdat(8) As Byte
        Dim highByte As Integer
        Dim lowByte As Integer


        highByte = (eeloc And &HFF00) >> 8
        lowByte = (eeloc And &HFF)

        If ((SerialPort1.IsOpen = False)) Then
            SerialPort1.Open()
        End If
        Application.DoEvents()
        '//*******************uses change to 16 bit EEprom Capability
        '//Page size =2 bytes , MSB first
        '//frame
        '//Change EEPROM Page Size command is Cp1
        txdat(0) = &H43 '//C
        txdat(1) = &H70 '//p
        txdat(2) = &H31 '//1
        txdat(3) = &H0 '// RESERVED
        txdat(4) = &H0 '// RESERVED
        txdat(5) = &H0 '// RESERVED
        txdat(6) = &H0 '// RESERVED
        txdat(7) = &HA '// <LF>
        txdat(8) = &HD '// <CR>

        '//Send change EEPROM PAge size command
        RxString = ""
        SerialPort1.Write(txdat, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()

        Me._100msCounter = 0 '//Reset 100 millisecond counter
        Do
            Application.DoEvents()
            '//if time is exceeded 
            If (Me._100msCounter > 12) Then
                Return 0
            End If
        Loop Until RxString.Contains("0A 0D") '//Wait to receive <CR><LF> 0A 0D
        System.Threading.Thread.Sleep(100)
        RxString = ""
        txdat(0) = &H43 '//C
        txdat(1) = &H77 '//w
        txdat(2) = &H31 '//1
        txdat(3) = lowByte '// Reg_LSB (Address LSB)
        txdat(4) = highByte '// Reg_MSB (Address MSB)
        ' eeval is the only data byte in this frame. A value above 255 throws OverflowException on
        ' this assignment.
        txdat(5) = eeval '// Reg_Val
        txdat(6) = &H0 '// RESERVED
        txdat(7) = &HA '// <LF>
        txdat(8) = &HD '// <CR>
        SerialPort1.Write(txdat, 0, 9)
        System.Threading.Thread.Sleep(1)
        '//wait for reply
        Application.DoEvents()
        Me._100msCounter1 = 0 ' //Reset 100 millisecond counter
        Do ' //Wait for reply
            Application.DoEvents()
            If (Me._100msCounter1 > 12) Then ' //if time is exceeded
                Return 0
            End If
        Loop Until RxString.Contains("0A 0D") ' //Wait to receive <CR><LF> 0A 0D
        '//********************************************************
        txdat(0) = &H43 '//C
        txdat(1) = &H71 '//q
        txdat(2) = &H31 '//1
        txdat(3) = &H0 '// RESERVED
        txdat(4) = &H0 '// RESERVED
        txdat(5) = &H0 '// RESERVED
        txdat(6) = &H0 '// RESERVED
        txdat(7) = &HA '// <LF>
        txdat(8) = &HD '// <CR>
        RxString = ""
        SerialPort1.Write(txdat, 0, 9)
        System.Threading.Thread.Sleep(1)
        Application.DoEvents()
        Me._100msCounter = 0 '//Reset 100 millisecond counter
        Do
            Application.DoEvents()
            If (Me._100msCounter > 12) Then
                Return 0
            End If
        Loop Until RxString.Contains("0A 0D") '//Wait to receive <CR><LF> 0A 0D
        Return eeloc
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
