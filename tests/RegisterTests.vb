Public Class RegisterTests

    <Fact>
    Public Sub PickingThePortSendsCorrectionFactorsAndReadsTheDisplay()
        ' The factors file is read only while the port is picked, so it exists just for PickPort
        ' and is deleted at once afterwards.
        Dim factors As String = Session.BesideExe("CorrectionFactor.txt")
        Using s As New Session(pickPort:=False)
            ' Writes 18 lines, "01" through "12". The board should record exactly 1 through 18.
            File.WriteAllText(factors, String.Join(vbCrLf, Enumerable.Range(1, 18).Select(Function(i) i.ToString("X2"))))
            Try
                s.PickPort()
            Finally
                File.Delete(factors)
            End Try
            Assert.Equal(Enumerable.Range(1, 18), s.Board.CorrectionFactors)
            ' These values come from the board state Session copies from board.txt.
            Assert.Equal("X0057", s.Form.txtNumSerial.Text)
            Assert.Equal("L2E31870", s.Form.txtNumLot.Text)
            Assert.Equal("0412", s.Form.txtNumWafer.Text)
            Assert.Equal("SXGA096 XLE MW GL", s.Form.ProductIDTextBox.Text)
            Assert.Equal("42", s.Boxes("txtBoxArray")(&H12).Text)
            Assert.Equal("12", s.Boxes("txtBoxArray")(&H15).Text)
            Assert.Equal("1.5", s.Form.FWver.Text)
            Assert.DoesNotContain(s.Messages, Function(m) m.StartsWith("CorrectionFactor"))
        End Using
    End Sub

    <Fact>
    Public Sub UnansweredVersionAndCorrectionFactorsDoNotHoldUpThePortPick()
        Dim factors As String = Session.BesideExe("CorrectionFactor.txt")
        Using s As New Session(pickPort:=False)
            File.WriteAllText(factors, String.Join(vbCrLf, Enumerable.Range(1, 18).Select(Function(i) i.ToString("X2"))))
            ' The board stays silent on "a0" and "EO". The pick must still fill the serial number,
            ' leave FWver empty and enable reading.
            s.Board.Unanswered.AddRange({"a0", "EO"})
            Try
                s.PickPort()
            Finally
                File.Delete(factors)
            End Try
            Assert.Equal("X0057", s.Form.txtNumSerial.Text)
            Assert.Equal("", s.Form.FWver.Text)
            Assert.True(s.Form.btnReadRegisters.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ReadShowsTheBoardsRegistersAndWriteSendsTheBoxes()
        Using s As New Session()
            s.Board.Registers(5) = &H3C
            s.Board.Registers(&H42) = &HA7
            s.Click(s.Form.btnReadRegisters)
            ' Boxes 0 to 66 cover registers 0 to 0x42.
            Dim shown As String() = s.Texts("txtBoxArray", 67)
            Assert.Equal("3C", shown(5))
            Assert.Equal("A7", shown(&H42))
            ' Box 0x17 is expected to show 0x8A plus 0x12, masked to one byte. That is "9C".
            Assert.Equal(((&H8A + &H12) And &HFF).ToString("X2"), shown(&H17))
            Session.OnUi(Sub()
                             ' Lowercase input is accepted: "5d" reaches register 7 as 0x5D.
                             s.Boxes("txtBoxArray")(7).Text = "5d"
                             s.Boxes("txtBoxArray")(&H40).Text = "C1"
                         End Sub)
            s.Click(s.Form.btnWriteRegisters)
            Assert.Equal(&H5D, s.Board.Registers(7))
            Assert.Equal(&HC1, s.Board.Registers(&H40))
            ' Write sends every box. Register 5 keeps 0x3C only because its box still shows the
            ' value just read.
            Assert.Equal(&H3C, s.Board.Registers(5))
        End Using
    End Sub

    <Fact>
    Public Sub WriteReachesEveryRegisterOfABoardThatAnswersAtOnce()
        Using s As New Session()
            ' With no reply delay, this checks that fast answers do not cause registers to be
            ' skipped.
            s.Board.DelayMs = 0
            Session.OnUi(Sub()
                             For i = 0 To 66
                                 ' Each register gets its index XOR 0x5A, so no two neighbours
                                 ' share a value. For example, box 0x42 gets 0x18.
                                 s.Boxes("txtBoxArray")(i).Text = (i Xor &H5A).ToString("X2")
                             Next
                         End Sub)
            s.Click(s.Form.btnWriteRegisters)
            Assert.Equal(Enumerable.Range(0, 67).Select(Function(i) i Xor &H5A), s.Board.Registers.Take(67))
        End Using
    End Sub

    <Fact>
    Public Sub ReadBrtAndTheSlidersFollowIdrfAndDimctl()
        Using s As New Session()
            s.Click(s.Form.btnReadBRT)
            Assert.Equal(&H42, s.Form.scrlBRT1.Value)
            ' txtBRT2 shows decimal, so 0x58 appears as "88", while the register boxes use hex.
            Assert.Equal(CStr(&H58), s.Form.txtBRT2.Text)
            ' SmallIncrement is the step an arrow click performs. It is private, so it is called
            ' by reflection.
            Dim stepRight As MethodInfo = GetType(ScrollBar).GetMethod("SmallIncrement", BindingFlags.NonPublic Or BindingFlags.Instance)
            Session.OnUi(Sub() stepRight.Invoke(s.Form.scrlBRT1, Nothing))
            Session.OnUi(Sub() stepRight.Invoke(s.Form.scrlBRT2, Nothing))
            ' One step moves each register by one. The register box mirrors the change in hex and
            ' txtBRT2 in decimal.
            Assert.Equal(&H43, s.Board.Registers(&H12))
            Assert.Equal(&H59, s.Board.Registers(&H13))
            Assert.Equal("43", s.Boxes("txtBoxArray")(&H12).Text)
            Assert.Equal(CStr(&H59), s.Form.txtBRT2.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StoreDefaultsAsksFirstAndLoadDefaultsReadsTheFileBack()
        Dim defaults As String = Session.BesideExe("SXGA096.txt")
        File.Delete(defaults)
        Using s As New Session()
            Try
                Session.OnUi(Sub()
                                 s.Boxes("txtBoxArray")(9).Text = "9A"
                                 s.Form.txtSoftMesg.Text = "Temperature Sensor Calibration Complete."
                             End Sub)
                ' Answering No must leave no file behind. Answering Yes writes the 67 box texts,
                ' one per line.
                s.Answer = DialogResult.No
                s.Click(s.Form.btnWriteFile)
                Assert.False(File.Exists(defaults))
                s.Answer = DialogResult.Yes
                s.Click(s.Form.btnWriteFile)
                Assert.Equal(s.Texts("txtBoxArray", 67), File.ReadAllLines(defaults))
                Session.OnUi(Sub() s.Boxes("txtBoxArray")(9).Text = "00")
                ' Loading restores box 9 to "9A" from the file.
                s.Click(s.Form.btnOpenFile)
                Assert.Equal("9A", s.Boxes("txtBoxArray")(9).Text)
                Assert.Equal("00", s.Boxes("txtBoxArray")(0).Text)
            Finally
                File.Delete(defaults)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LoadDefaultsWithoutTheFileFillsEveryRegister()
        File.Delete(Session.BesideExe("SXGA096.txt"))
        Using s As New Session()
            Session.OnUi(Sub() s.Boxes("txtBoxArray")(&H42).Text = "00")
            s.Click(s.Form.btnOpenFile)
            ' Without a file, the built-in values are used: box 0x42 becomes "64" and box 0x3A
            ' becomes "FF".
            Assert.Equal("64", s.Boxes("txtBoxArray")(&H42).Text)
            Assert.Equal("FF", s.Boxes("txtBoxArray")(&H3A).Text)
            Assert.Equal("Defaults file does not exist. Save to file for a custom set of default values.", s.Messages.Last())
        End Using
    End Sub

    <Fact>
    Public Sub ProductButtonResetsTheRegistersAndClosesThePort()
        File.Delete(Session.BesideExe("SXGA096.txt"))
        Using s As New Session()
            Session.OnUi(Sub() s.Boxes("txtBoxArray")(3).Text = "EE")
            s.Click(s.Form.btnProdSXGA096)
            ' Box 3 returns to "06", the same value shown at start-up.
            Assert.Equal("06", s.Boxes("txtBoxArray")(3).Text)
            Assert.Equal(Color.LawnGreen, s.Form.btnProdSXGA096.BackColor)
            Assert.False(s.Form.SerialPort1.IsOpen)
        End Using
    End Sub

    <Fact>
    Public Sub ASilentBoardReadsAsFFAndIsReported()
        Using s As New Session()
            ' An infinite delay means the board never replies. Every read box falls back to "FF".
            s.Board.DelayMs = Timeout.Infinite
            s.Click(s.Form.btnReadRegisters)
            Assert.Equal({"FF", "FF", "FF"}, s.Texts("txtBoxArray", 3))
            Assert.Equal("Serial communication or device Issue, Confirm a good device is plugged in, then Check cables", s.Messages.Last())
            s.Click(s.Form.btnWriteRegisters)
            ' A failed write must not leave the button disabled.
            Assert.True(s.Form.btnWriteRegisters.Enabled)
        End Using
    End Sub

End Class
