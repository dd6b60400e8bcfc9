' Stand-in for what Mono's SerialPort lacks: it never raises DataReceived, the program's only way to
' receive. This raises the form's SerialPort1.DataReceived (Mono's internal OnDataReceived) from a
' background thread whenever bytes wait, as the port does by itself on Windows.
Public Module SerialEventPump

    Public Sub Start(ByVal form As Form)
        Dim port As SerialPort = form.GetType().GetProperty("SerialPort1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
        Dim raise As MethodInfo = GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(SerialDataReceivedEventArgs)}, Nothing)
        Dim args As Object = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {SerialData.Chars}, Nothing)
        Dim pump As New Thread(
            Sub()
                Do Until form.IsDisposed
                    Try
                        If port.IsOpen AndAlso port.BytesToRead > 0 Then raise.Invoke(port, {args})
                    Catch ex As Exception
                        ' The program closed or reopened the port meanwhile; the next pass sees it.
                    End Try
                    Thread.Sleep(2)
                Loop
            End Sub)
        pump.IsBackground = True
        pump.Start()
    End Sub

End Module
