' The stand-ins' entry point: "board [link] [state file] [delay ms]" runs the board stand-in,
' "mes [port] [table file]" the MES stand-in, and no argument starts the program with the pump.
Module Program

    Sub Main(ByVal args As String())
        Select Case If(args.Length > 0, args(0), "")
            Case "board"
                Dim board As New Board(If(args.Length > 2, args(2), "board.txt"))
                If args.Length > 3 Then board.DelayMs = CInt(args(3))
                board.Start(If(args.Length > 1, args(1), "/dev/ttyUSB0"))
                Thread.Sleep(Timeout.Infinite)
            Case "mes"
                Dim mes As New MesServer(If(args.Length > 2, args(2), "mes.txt"), If(args.Length > 1, CInt(args(1)), 1433))
                mes.Start()
                Console.WriteLine("MES on 127.0.0.1," & mes.Port)
                Thread.Sleep(Timeout.Infinite)
            Case Else
                Dim form As New SXGA096_DPD_SW_ROOT.frmMain()
                SerialEventPump.Start(form)
                Application.Run(form)
        End Select
    End Sub

End Module
