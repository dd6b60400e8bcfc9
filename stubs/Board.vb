' Stand-in for the SXGA096 driver board (a device, not rebuilt): it opens a pseudo-terminal, links
' it at a port path, and answers the program's 9-byte frames and bootloader rows from its own state,
' loaded from a small text file (board.txt). The EEPROM is saved back to that file on "q 1".
Public Class Board

    Public Registers(255) As Integer
    Public Fpga(255) As Integer
    Public Analog(255) As Integer
    ' Gamma points and LUTs are indexed by the table number the program sends: 1 blue, 2 green, 4 red.
    Public Gamma(4)() As Integer
    Public Lut(4)() As Integer
    Public SystemGamma As Integer
    Public Presets(4) As Integer
    Public CorrectionFactors(17) As Integer
    Public FirmwareVersion As Integer
    Public SensorCode As Integer
    Public Eeprom(8191) As Byte
    Public Flash(65536 + 64) As Byte
    ''' <summary>Milliseconds between a whole frame and its reply, as a board at 9600 baud would take.</summary>
    Public DelayMs As Integer = 30
    ''' <summary>Frames the board drops unanswered, as when unplugged, by their c1 c2 (e.g. "q1").</summary>
    Public Unanswered As New List(Of String)

    Private ReadOnly statePath As String
    Private master, slave As Integer
    Private link As String
    Private running As Boolean
    Private received As New List(Of Byte)
    Private bootloader As Boolean

    Private Declare Function posix_openpt Lib "libc" (ByVal flags As Integer) As Integer
    Private Declare Function grantpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function unlockpt Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function ptsname Lib "libc" (ByVal fd As Integer) As IntPtr
    Private Declare Function OpenFile Lib "libc" Alias "open" (ByVal path As String, ByVal flags As Integer) As Integer
    Private Declare Function CloseFile Lib "libc" Alias "close" (ByVal fd As Integer) As Integer
    Private Declare Function ReadFile Lib "libc" Alias "read" (ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function WriteFile Lib "libc" Alias "write" (ByVal fd As Integer, ByVal buffer As Byte(), ByVal count As IntPtr) As IntPtr
    Private Declare Function poll Lib "libc" (ByVal fds As Byte(), ByVal count As Integer, ByVal timeout As Integer) As Integer
    Private Declare Function tcgetattr Lib "libc" (ByVal fd As Integer, ByVal termios As Byte()) As Integer
    Private Declare Function tcsetattr Lib "libc" (ByVal fd As Integer, ByVal action As Integer, ByVal termios As Byte()) As Integer
    Private Declare Sub cfmakeraw Lib "libc" (ByVal termios As Byte())
    Private Declare Function symlink Lib "libc" (ByVal target As String, ByVal path As String) As Integer
    Private Declare Function unlink Lib "libc" (ByVal path As String) As Integer

    Public Sub New(ByVal statePath As String)
        Me.statePath = statePath
        For Each line As String In File.ReadAllLines(statePath)
            Dim words() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length < 2 OrElse words(0).StartsWith("#") Then Continue For
            Dim values(words.Length - 2) As Integer
            For i = 1 To words.Length - 1
                values(i - 1) = Convert.ToInt32(words(i), 16)
            Next
            Dim key() As String = words(0).Split("."c)
            Select Case key(0)
                Case "registers" : values.CopyTo(Registers, 0)
                Case "fpga" : values.CopyTo(Fpga, 0)
                Case "analog" : values.CopyTo(Analog, 0)
                Case "gamma" : Gamma(CInt(key(1))) = values
                Case "lut" : Lut(CInt(key(1))) = values
                Case "systemgamma" : SystemGamma = values(0)
                Case "presets" : values.CopyTo(Presets, 0)
                Case "cf" : values.CopyTo(CorrectionFactors, 0)
                Case "firmware" : FirmwareVersion = values(0)
                Case "sensor" : SensorCode = values(0)
                Case "eeprom"
                    For i = 0 To values.Length - 1
                        Eeprom(Convert.ToInt32(key(1), 16) + i) = CByte(values(i))
                    Next
            End Select
        Next
    End Sub

    ''' <summary>Opens the pseudo-terminal, links it at linkPath and answers on a background thread.</summary>
    Public Sub Start(ByVal linkPath As String)
        master = posix_openpt(&H102)            ' O_RDWR | O_NOCTTY
        grantpt(master)
        unlockpt(master)
        Dim slaveName As String = Marshal.PtrToStringAnsi(ptsname(master))
        ' Holding the slave open keeps the master readable while the program has the port closed.
        slave = OpenFile(slaveName, &H102)
        Dim termios(255) As Byte
        tcgetattr(slave, termios)
        cfmakeraw(termios)
        tcsetattr(slave, 0, termios)
        link = linkPath
        unlink(link)
        If symlink(slaveName, link) <> 0 Then Throw New IOException("cannot link " & link & " to " & slaveName)
        Console.WriteLine("Board on " & link & " -> " & slaveName)
        running = True
        Dim t As New Thread(AddressOf Serve)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub [Stop]()
        running = False
        Thread.Sleep(200)
        unlink(link)
        CloseFile(slave)
        CloseFile(master)
    End Sub

    Private Sub Serve()
        Dim buffer(255) As Byte
        Dim pollfd() As Byte = BitConverter.GetBytes(CLng(master) Or (1L << 32))   ' fd, events POLLIN
        Do While running
            If poll(pollfd, 1, 100) <= 0 Then Continue Do
            Dim n As Integer = ReadFile(master, buffer, New IntPtr(buffer.Length)).ToInt32()
            For i = 0 To n - 1
                Take(buffer(i))
            Next
        Loop
    End Sub

    Private Sub Take(ByVal b As Byte)
        If received.Count = 0 AndAlso b = AscW("E") Then
            ' A lone E outside a frame asks for the bootloader; a C starts a frame and leaves it.
            bootloader = True
            Reply({AscW("A")}, "45")
            Exit Sub
        End If
        If received.Count = 0 AndAlso b = AscW("C") Then bootloader = False
        If received.Count = 0 AndAlso Not bootloader AndAlso b <> AscW("C") Then
            Console.WriteLine("ignored byte " & b.ToString("X2"))
            Exit Sub
        End If
        received.Add(b)
        Dim whole As Integer = If(bootloader, 4 + 65, 9)
        If received.Count < whole Then Exit Sub
        Dim bytes() As Byte = received.ToArray()
        received.Clear()
        If Not bootloader AndAlso Unanswered.Contains(Chr(bytes(1)) & Chr(bytes(2))) Then
            Console.WriteLine(HexText(bytes) & " -> (dropped)")
            Exit Sub
        End If
        Try
            If bootloader Then StoreRow(bytes) Else Answer(bytes)
        Catch ex As Exception
            Console.WriteLine(HexText(bytes) & " -> refused: " & ex.Message)
        End Try
    End Sub

    ''' <summary>A bootloader row: header 00 hi lo 40, then 65 bytes for flash at hi*256+lo.</summary>
    Private Sub StoreRow(ByVal row() As Byte)
        If row(0) <> 0 OrElse row(3) <> &H40 Then
            Reply({AscW("N")}, HexText(row))
            Exit Sub
        End If
        Array.Copy(row, 4, Flash, row(1) * 256 + row(2), 65)
        Reply({AscW("K")}, HexText(row, 4))
    End Sub

    Private Sub Answer(ByVal f() As Byte)
        Dim b3 As Integer = f(3), b4 As Integer = f(4), b5 As Integer = f(5), b6 As Integer = f(6)
        Dim v, w As Integer
        Select Case Chr(f(1)) & Chr(f(2))
            Case "R0" : v = ReadRegister(b3)
            Case "WO"
                Registers(b3) = b4
                v = b3
                w = ReadRegister(b3)
            Case "GF" : v = Fpga(b3)
            Case "HO"
                Fpga(b3) = b4
                v = Fpga(b3)
            Case "AO"
                v = Analog(b3) >> 8
                w = Analog(b3) And &HFF
            Case "NO"
                v = Gamma(b4)(b3) And &HFF
                w = Gamma(b4)(b3) >> 8
            Case "KO"
                Gamma(b6)(b3) = b4 * 256 + b5
                v = b3
            Case "LO"
                Lut(b6)(b3) = b4 * 256 + b5
                v = b3
            Case "sO" : v = SystemGamma
            Case "nO"
                SystemGamma = b4
                v = SystemGamma
            Case "U0"
                RebuildGamma()
                v = 0
            Case "EO" : v = FirmwareVersion
            Case "a0"
                CorrectionFactors(2 * b3) = b4
                CorrectionFactors(2 * b3 + 1) = b5
                v = b3
            Case "r1" : v = Eeprom(b3 + 256 * b4)
            Case "R1" : v = Eeprom(b3)
            Case "w1"
                Eeprom(b3 + 256 * b4) = CByte(b5)
                w = Eeprom(b3 + 256 * b4)
            Case "W1"
                Eeprom(b3) = CByte(b4)
                w = Eeprom(b3)
            Case "p1" : v = 0
            Case "q1"
                SaveEeprom()
                v = 0
            Case "P1" : v = &H64
            Case Else
                If f(1) <> AscW("g") Then
                    Console.WriteLine(HexText(f) & " -> (unknown, no reply)")
                    Exit Sub
                End If
                ' "g n": preset n of the system gamma, and the tables rebuilt from it.
                SystemGamma = Presets(f(2))
                RebuildGamma()
                v = f(2)
        End Select
        Reply({&H43, f(1), CByte(v And &HFF), CByte(w And &HFF), 0, &HA, &HD}, HexText(f))
    End Sub

    ''' <summary>TEMPOUT (17h) reads as the sensor code plus the offset in TMPOFF (15h).</summary>
    Private Function ReadRegister(ByVal address As Integer) As Integer
        If address = &H17 Then Return (SensorCode + Registers(&H15)) And &HFF
        Return Registers(address)
    End Function

    ''' <summary>The three 9-point tables follow the system gamma (x100) over the 10-bit range.</summary>
    Private Sub RebuildGamma()
        For Each table In {1, 2, 4}
            For i = 0 To 8
                Gamma(table)(i) = CInt(1023 * (i / 8) ^ (100 / SystemGamma))
            Next
        Next
    End Sub

    ''' <summary>Rewrites the state file's eeprom lines, 16 bytes a line, leaving out blocks all FFh.</summary>
    Private Sub SaveEeprom()
        Dim lines As New List(Of String)
        For Each line As String In File.ReadAllLines(statePath)
            If Not line.StartsWith("eeprom.") Then lines.Add(line)
        Next
        For address = 0 To Eeprom.Length - 1 Step 16
            Dim block(15) As Byte
            Array.Copy(Eeprom, address, block, 0, 16)
            If Array.Exists(block, Function(x) x <> &HFF) Then lines.Add("eeprom." & address.ToString("X4") & " " & HexText(block))
        Next
        File.WriteAllLines(statePath, lines)
    End Sub

    Private Sub Reply(ByVal bytes() As Byte, ByVal request As String)
        Thread.Sleep(DelayMs)
        WriteFile(master, bytes, New IntPtr(bytes.Length))
        Console.WriteLine(request & " -> " & HexText(bytes))
    End Sub

    Private Shared Function HexText(ByVal bytes() As Byte, Optional ByVal count As Integer = Integer.MaxValue) As String
        Return String.Join(" ", bytes.Take(count).Select(Function(x) x.ToString("X2")))
    End Function

End Class
