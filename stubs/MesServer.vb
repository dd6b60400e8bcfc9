' MesServer.vb - a stand-in for the MES SQL Server (database MES, view E_CS_VIEW_MFDUNIT_DETAILS).
' It speaks just enough TDS 7.4 (the SQL Server wire protocol) for Mono's System.Data.SqlClient:
' PRELOGIN without encryption, LOGIN7 with any credentials, and one kind of query: an RPC to
' sp_executesql with an NVARCHAR parameter @alias, answered with the PRODUCT_ID of every row of
' the table file whose ALIAS equals it. Anything else is answered with an SQL error.
' Table file: one row per line, ALIAS<TAB>PRODUCT_ID; lines starting with # are comments.

Public Class MesServer
    Private ReadOnly tablePath As String
    Private ReadOnly wantedPort As Integer
    Private boundPort As Integer
    Private listener As Net.Sockets.TcpListener
    Private rows As New List(Of String())          ' each row: {ALIAS, PRODUCT_ID}
    Private connections As Integer

    ' SQL_Latin1_General_CP1_CI_AS: LCID 0x0409, flags 0xD0, sort id 52
    Private Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}

    Public Sub New(ByVal tablePath As String, ByVal port As Integer)
        Me.tablePath = tablePath
        wantedPort = port
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return boundPort
        End Get
    End Property

    Public Sub Start()
        rows.Clear()
        For Each line As String In IO.File.ReadAllLines(tablePath)
            If line.Trim() = "" OrElse line.StartsWith("#") Then Continue For
            Dim fields() As String = line.Split(ControlChars.Tab)
            If fields.Length >= 2 Then rows.Add(New String() {fields(0).Trim(), fields(1).Trim()})
        Next
        listener = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, wantedPort)
        listener.Start()
        boundPort = CType(listener.LocalEndpoint, Net.IPEndPoint).Port
        Dim t As New Threading.Thread(AddressOf AcceptClients)
        t.IsBackground = True
        t.Start()
        Console.WriteLine("MES stand-in listening on 127.0.0.1," & boundPort & " with " & rows.Count & " row(s) from " & tablePath)
    End Sub

    Public Sub [Stop]()
        If listener IsNot Nothing Then listener.Stop()
    End Sub

    Private Sub AcceptClients()
        Try
            Do
                Dim client As Net.Sockets.TcpClient = listener.AcceptTcpClient()
                Dim t As New Threading.Thread(AddressOf ServeClient)
                t.IsBackground = True
                t.Start(client)
            Loop
        Catch ex As Exception
            ' the listener was stopped
        End Try
    End Sub

    ' One client connection: read TDS messages and answer each one until the client hangs up.
    Private Sub ServeClient(ByVal state As Object)
        Dim client As Net.Sockets.TcpClient = state
        Dim spid As Integer = 50 + Threading.Interlocked.Increment(connections)
        Dim packetSize As Integer = 4096, nextPacketSize As Integer = 4096
        Try
            Using client
                Dim s As Net.Sockets.NetworkStream = client.GetStream()
                Do
                    Dim type As Integer, status As Integer
                    Dim data As Byte() = ReadMessage(s, type, status)
                    If data Is Nothing Then Exit Do
                    Dim w As New IO.BinaryWriter(New IO.MemoryStream())
                    If (status And &H18) <> 0 Then
                        ' RESETCONNECTION(SKIPTRAN): nothing is kept per session here, just acknowledge it
                        EnvChange(w, 18, New Byte() {}, New Byte() {})
                    End If
                    Select Case type
                        Case &H12 : WritePreloginReply(w)
                        Case &H10 : nextPacketSize = WriteLoginReply(w, data)
                        Case &H3 : WriteRpcReply(w, data)
                        Case &H6 : WriteDone(w, &HFD, &H20, 0, 0)        ' attention: DONE with DONE_ATTN
                        Case &H1
                            Console.WriteLine("MES SQL batch refused: " & Text.Encoding.Unicode.GetString(data, AllHeadersLength(data), data.Length - AllHeadersLength(data)).Trim())
                            WriteError(w, "The MES stand-in only answers sp_executesql with @alias, not SQL batches.")
                        Case Else
                            Console.WriteLine("MES request type " & type & " refused")
                            WriteError(w, "The MES stand-in does not support TDS message type " & type & ".")
                    End Select
                    SendMessage(s, &H4, w, spid, packetSize)                ' every answer is a tabular result
                    packetSize = nextPacketSize                                 ' the size agreed at login counts from now on
                Loop
            End Using
        Catch ex As Exception
            If Not Environment.HasShutdownStarted Then Console.WriteLine("MES connection " & spid & " ended: " & ex.Message)
        End Try
    End Sub

    ' PRELOGIN answer: VERSION 11.0.2100, ENCRYPTION = ENCRYPT_NOT_SUP, INSTOPT = 0 (ok), THREADID (empty), MARS = 0.
    Private Sub WritePreloginReply(ByVal w As IO.BinaryWriter)
        Dim values As Byte()() = {New Byte() {11, 0, 8, 52, 0, 0}, New Byte() {2}, New Byte() {0}, New Byte() {}, New Byte() {0}}
        Dim offset As Integer = values.Length * 5 + 1
        For i As Integer = 0 To values.Length - 1
            ' option token, then offset and length, both big-endian USHORT
            w.Write(New Byte() {CByte(i), CByte(offset >> 8), CByte(offset And 255), CByte(values(i).Length >> 8), CByte(values(i).Length And 255)})
            offset += values(i).Length
        Next
        w.Write(CByte(&HFF))
        For Each v As Byte() In values
            w.Write(v)
        Next
    End Sub

    ' LOGIN7 answer: any user is welcome. Returns the packet size the client asked for.
    Private Function WriteLoginReply(ByVal w As IO.BinaryWriter, ByVal d As Byte()) As Integer
        Dim packetSize As Integer = BitConverter.ToInt32(d, 8)
        If packetSize < 512 OrElse packetSize > 32767 Then packetSize = 4096
        Dim user As String = Text.Encoding.Unicode.GetString(d, U16(d, 40), 2 * U16(d, 42))
        Dim database As String = Text.Encoding.Unicode.GetString(d, U16(d, 68), 2 * U16(d, 70))
        If database = "" Then database = "MES"
        Console.WriteLine("MES login " & user & " to " & database)
        EnvChange(w, 1, database, "master")
        EnvChange(w, 7, Collation, New Byte() {})
        Dim ack As New IO.BinaryWriter(New IO.MemoryStream())
        ack.Write(CByte(1))                                      ' interface: SQL_TSQL
        ack.Write(New Byte() {&H74, &H0, &H0, &H4})              ' TDS 7.4, big-endian
        WriteBVarChar(ack, "MES stand-in")
        ack.Write(New Byte() {11, 0, 8, 52})                     ' server version 11.0.2100
        WriteToken(w, &HAD, ack)
        EnvChange(w, 4, CStr(packetSize), "4096")
        WriteDone(w, &HFD, 0, 0, 0)
        Return packetSize
    End Function

    ' RPC request: ALL_HEADERS, procedure (name or id), option flags, then the parameters.
    Private Sub WriteRpcReply(ByVal w As IO.BinaryWriter, ByVal d As Byte())
        Dim aliasValue As String = Nothing
        Dim procName As String = ""
        Dim pos As Integer = AllHeadersLength(d)
        Try
            Dim n As Integer = U16(d, pos) : pos += 2
            If n = &HFFFF Then
                procName = "#" & U16(d, pos) : pos += 2                ' procedure id; 10 = sp_executesql
            Else
                procName = Text.Encoding.Unicode.GetString(d, pos, 2 * n) : pos += 2 * n
            End If
            pos += 2                                                   ' option flags
            Do While pos < d.Length AndAlso d(pos) <> &HFF AndAlso d(pos) <> &H80    ' (batch separators)
                Dim name As String = Text.Encoding.Unicode.GetString(d, pos + 1, 2 * d(pos))
                pos += 1 + 2 * d(pos) + 1                              ' name, status flags
                Dim value As String = ReadParameterValue(d, pos)
                If name = "@alias" Then aliasValue = value
            Loop
        Catch ex As Exception
            Console.WriteLine("MES could not read the RPC request: " & ex.Message)
            WriteError(w, "The MES stand-in could not read the request: " & ex.Message)
            Return
        End Try
        If (procName <> "#10" AndAlso Not procName.ToLower().EndsWith("sp_executesql")) OrElse aliasValue Is Nothing Then
            Console.WriteLine("MES RPC " & procName & " refused")
            WriteError(w, "The MES stand-in only answers sp_executesql with @alias.")
            Return
        End If

        ' COLMETADATA: one column PRODUCT_ID NVARCHAR(4000), nullable
        w.Write(CByte(&H81)) : w.Write(CUShort(1))
        w.Write(CUInt(0)) : w.Write(CUShort(1))                      ' user type, flags
        w.Write(CByte(&HE7)) : w.Write(CUShort(8000)) : w.Write(Collation)
        WriteBVarChar(w, "PRODUCT_ID")
        Dim count As Integer = 0
        For Each row As String() In rows
            If row(0) = aliasValue Then
                Dim bytes As Byte() = Text.Encoding.Unicode.GetBytes(row(1))
                w.Write(CByte(&HD1)) : w.Write(CUShort(bytes.Length)) : w.Write(bytes)
                count += 1
            End If
        Next
        WriteDone(w, &HFF, &H11, &HC1, count)                         ' DONEINPROC: MORE | COUNT, SELECT
        w.Write(CByte(&H79)) : w.Write(0)                             ' RETURNSTATUS 0
        WriteDone(w, &HFE, 0, &HE0, 0)                                ' DONEPROC, final
        Console.WriteLine("MES alias " & aliasValue & " -> " & count & " row(s)")
    End Sub

    ' TYPE_INFO and value of one RPC parameter; NVARCHAR only, as the program's @alias arrives.
    Private Function ReadParameterValue(ByVal d As Byte(), ByRef pos As Integer) As String
        If d(pos) <> &HE7 Then Throw New Exception("parameter type 0x" & Hex(d(pos)) & " is not supported")
        pos += 1 + 2 + 5                                               ' type, max length, collation
        Dim length As Integer = U16(d, pos) : pos += 2
        If length = &HFFFF Then Return Nothing
        pos += length
        Return Text.Encoding.Unicode.GetString(d, pos - length, length)
    End Function

    ' Length of the ALL_HEADERS block at the start of a batch or RPC request (0 if there is none).
    Private Function AllHeadersLength(ByVal d As Byte()) As Integer
        If d.Length < 4 Then Return 0
        Dim total As Integer = BitConverter.ToInt32(d, 0)
        If total >= 4 AndAlso total <= d.Length Then Return total
        Return 0
    End Function

    Private Sub WriteError(ByVal w As IO.BinaryWriter, ByVal message As String)
        Dim e As New IO.BinaryWriter(New IO.MemoryStream())
        e.Write(50000) : e.Write(CByte(1)) : e.Write(CByte(16))      ' number, state, class (severity)
        e.Write(CUShort(message.Length)) : e.Write(Text.Encoding.Unicode.GetBytes(message))
        WriteBVarChar(e, "MES")                                       ' server name
        WriteBVarChar(e, "")                                          ' procedure name
        e.Write(1)                                                    ' line number
        WriteToken(w, &HAA, e)
        WriteDone(w, &HFD, &H2, 0, 0)                                 ' DONE with DONE_ERROR
    End Sub

    Private Sub WriteDone(ByVal w As IO.BinaryWriter, ByVal token As Byte, ByVal status As Integer, ByVal command As Integer, ByVal count As Long)
        w.Write(token) : w.Write(CUShort(status)) : w.Write(CUShort(command)) : w.Write(count)
    End Sub

    ' ENVCHANGE; String values are sent as B_VARCHAR, Byte() values as B_VARBYTE.
    Private Sub EnvChange(ByVal w As IO.BinaryWriter, ByVal type As Byte, ByVal newValue As Object, ByVal oldValue As Object)
        Dim e As New IO.BinaryWriter(New IO.MemoryStream())
        e.Write(type)
        For Each v As Object In New Object() {newValue, oldValue}
            If TypeOf v Is String Then
                WriteBVarChar(e, CStr(v))
            Else
                e.Write(CByte(CType(v, Byte()).Length)) : e.Write(CType(v, Byte()))
            End If
        Next
        WriteToken(w, &HE3, e)
    End Sub

    ' A token with a USHORT length in front of its body.
    Private Sub WriteToken(ByVal w As IO.BinaryWriter, ByVal token As Byte, ByVal body As IO.BinaryWriter)
        Dim bytes As Byte() = CType(body.BaseStream, IO.MemoryStream).ToArray()
        w.Write(token) : w.Write(CUShort(bytes.Length)) : w.Write(bytes)
    End Sub

    Private Sub WriteBVarChar(ByVal w As IO.BinaryWriter, ByVal s As String)
        w.Write(CByte(s.Length)) : w.Write(Text.Encoding.Unicode.GetBytes(s))
    End Sub

    Private Function U16(ByVal d As Byte(), ByVal pos As Integer) As Integer
        Return BitConverter.ToUInt16(d, pos)
    End Function

    ' Reads one whole TDS message (all its packets up to the one with the EOM bit); Nothing when the client hung up.
    Private Function ReadMessage(ByVal s As IO.Stream, ByRef type As Integer, ByRef status As Integer) As Byte()
        Dim message As New IO.MemoryStream()
        Dim first As Boolean = True
        Do
            Dim header As Byte() = ReadExactly(s, 8)
            If header Is Nothing Then Return Nothing
            If first Then type = header(0) : status = header(1) : first = False
            Dim body As Byte() = ReadExactly(s, header(2) * 256 + header(3) - 8)
            If body Is Nothing Then Return Nothing
            message.Write(body, 0, body.Length)
            If (header(1) And 1) <> 0 Then Return message.ToArray()
        Loop
    End Function

    Private Function ReadExactly(ByVal s As IO.Stream, ByVal count As Integer) As Byte()
        Dim buffer(count - 1) As Byte
        Dim got As Integer = 0
        Do While got < count
            Dim n As Integer = s.Read(buffer, got, count - got)
            If n <= 0 Then Return Nothing
            got += n
        Loop
        Return buffer
    End Function

    ' Sends the tokens written to w as one TDS message, split into packets of at most packetSize bytes.
    Private Sub SendMessage(ByVal s As IO.Stream, ByVal type As Integer, ByVal w As IO.BinaryWriter, ByVal spid As Integer, ByVal packetSize As Integer)
        Dim payload As Byte() = CType(w.BaseStream, IO.MemoryStream).ToArray()
        Dim pos As Integer = 0, packetId As Integer = 1
        Do
            Dim n As Integer = Math.Min(packetSize - 8, payload.Length - pos)
            Dim last As Boolean = (pos + n = payload.Length)
            Dim length As Integer = n + 8
            s.Write(New Byte() {CByte(type), CByte(If(last, 1, 0)), CByte(length >> 8), CByte(length And 255), CByte(spid >> 8), CByte(spid And 255), CByte(packetId And 255), 0}, 0, 8)
            s.Write(payload, pos, n)
            pos += n : packetId += 1
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub
End Class
