Public Class BootAndTemperatureTests

    <Fact>
    Public Sub ProgramWritesTheHexFileRowsThroughTheBootloader()
        Dim hex As String = Path.GetTempFileName() & ".hex"
        ' These are Intel HEX records: 16 data bytes at 0100h, 16 more at 0140h, four bytes at
        ' 8000h, then the end record. Bytes between the records keep the erased value FFh, as
        ' 0110h and 8004h show.
        File.WriteAllLines(hex, {":020000040000FA", ":10010000000102030405060708090A0B0C0D0E0F68", ":10014000F0F1F2F3F4F5F6F7F8F9FAFBFCFDFEFF38", ":04800000A1A2A3A4F2", ":00000001FF"})
        Using s As New Session()
            s.ShowTab(s.Form.TabPage3)
            s.FileToOpen = hex
            s.Click(s.Form.Program)
            Assert.Equal(Enumerable.Range(0, 16), s.Board.Flash.Skip(&H100).Take(16).Select(Function(b) CInt(b)))
            Assert.Equal(&HFF, s.Board.Flash(&H110))
            Assert.Equal(Enumerable.Range(&HF0, 16), s.Board.Flash.Skip(&H140).Take(16).Select(Function(b) CInt(b)))
            Assert.Equal({&HA1, &HA2, &HA3, &HA4, &HFF}, s.Board.Flash.Skip(&H8000).Take(5).Select(Function(b) CInt(b)))
            Assert.EndsWith("Write OK Finished." & vbCrLf, s.Form.Msgs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ProgramSendsNothingFromABadFile()
        Dim hex As String = Path.GetTempFileName() & ".hex"
        ' The second record has GG where hex digits belong, so the whole file is refused. Even the
        ' valid first row never reaches flash, where 0101h stays 0.
        File.WriteAllLines(hex, {":10010000000102030405060708090A0B0C0D0E0F68", ":040110GG11223344A2", ":00000001FF"})
        Using s As New Session()
            s.ShowTab(s.Form.TabPage3)
            s.FileToOpen = hex
            s.Click(s.Form.Program)
            Assert.Equal("Error loading hex file", s.Messages.Last())
            Assert.Equal(0, s.Board.Flash(&H101))
            Assert.DoesNotContain("Finished", s.Form.Msgs.Text)
        End Using
    End Sub

    <Fact>
    Public Sub CalibrateWritesTheOffsetThatMakesTempoutReadTheRoomTemperature()
        Using s As New Session()
            Session.OnUi(Sub() s.Form.txtCalibrationTemperature.Text = "")
            s.Click(s.Form.CalibrateBtn)
            ' An empty temperature is refused with a message, and the button is left enabled for
            ' another try.
            Assert.Equal("Enter the calibration temperature in degrees C.", s.Messages.Last())
            Assert.True(s.Form.CalibrateBtn.Enabled)
            Session.OnUi(Sub() s.Form.txtCalibrationTemperature.Text = "25")
            s.Click(s.Form.CalibrateBtn)
            ' 1.82 * 25 + 109 - sensor code 8Ah = 16.5, rounded to even.
            Assert.Equal(16, s.Board.Registers(&H15))
            Assert.Equal("24.55", s.Form.txtCurrentTemp.Text)
            Assert.Equal(&H20, s.Board.Registers(2))
        End Using
    End Sub

    <Fact>
    Public Sub ReadShowsTheTemperatureAndReadA2DTheAnalogReading()
        Using s As New Session()
            s.Board.SensorCode = 150
            s.Click(s.Form.cmdReadBtn)
            Assert.Equal("32.24", s.Form.txtCurrentTemp.Text)
            s.Click(s.Form.A2DReadbtn)
            Assert.Equal(CStr(&H123), s.Form.A2Ddata.Text)
            ' Once AO is on the board's Unanswered list, the A2D box keeps its earlier reading.
            ' The next temperature read still works, so the unanswered request does not block the
            ' link.
            s.Board.Unanswered.Add("AO")
            s.Click(s.Form.A2DReadbtn)
            Assert.Equal(CStr(&H123), s.Form.A2Ddata.Text)
            s.Click(s.Form.cmdReadBtn)
            Assert.Equal("32.24", s.Form.txtCurrentTemp.Text)
        End Using
    End Sub

End Class
