''' <summary>
''' Checks how the EEPROM maps between board bytes and form fields. Reading fills serial, lot, wafer
''' and the hex, VGN, gamma and FPGA boxes. Typing devtools in FWver shows the writers, and writing
''' stores the form and today's date, which also end up in the board's state file. A write the board
''' stops answering changes nothing.
''' </summary>
Public Class EepromTests

    <Fact>
    Public Sub ReadFillsTheFormFromEepromAddresses0To147()
        Using s As New Session()
            s.Board.Eeprom(16 + 5) = &H3C
            s.Board.Eeprom(83) = &H21
            ' Bytes 119 and 120 hold 01h F4h, read big-endian as 500, the second gamma value.
            s.Board.Eeprom(119) = &H1
            s.Board.Eeprom(120) = &HF4
            s.Board.Eeprom(255) = &H4A
            s.Click(s.Form.btnReadEEPROM)
            Assert.Equal("X0057", s.Form.txtNumSerial.Text)
            Assert.Equal("L2E31870", s.Form.txtNumLot.Text)
            Assert.Equal("0412", s.Form.txtNumWafer.Text)
            Assert.Equal("3C", s.Boxes("txtBoxArray")(5).Text)
            Assert.Equal("21", s.Boxes("txtBoxFPGAArray")(2).Text)
            Assert.Equal({"291", "1110", "1929", "2748", "3567", "3840", "2048", "1024"}, s.Texts("txtBoxVGNArray", 8))
            Assert.Equal({"1", "500", "536"}, s.Texts("txtBoxGammaArray", 3))
            Assert.Equal("SXGA096 XLS MW FO", s.Form.ProductIDTextBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DevtoolsShowsTheWritersAndWriteStoresTheFormWithTodaysDate()
        Using s As New Session()
            Assert.False(s.Form.btnEEPROMWrite.Visible)
            Session.OnUi(Sub() s.Form.FWver.Text = "devtools")
            Assert.True(s.Form.WRProductIDBtn.Visible)
            Session.OnUi(Sub()
                             s.Form.txtNumSerial.Text = "y1234"
                             s.Boxes("txtBoxArray")(4).Text = "0B"
                             s.Boxes("txtBoxVGNArray")(1).Text = "1000"
                             s.Boxes("txtBoxGammaArray")(2).Text = "700"
                             s.Boxes("txtBoxGammaArray")(8).Text = "900"
                             s.Boxes("txtBoxFPGAArray")(1).Text = "11"
                             s.Boxes("txtBoxFPGAArray")(2).Text = "2A"
                             s.Boxes("txtBoxFPGAArray")(3).Text = "3B"
                         End Sub)
            s.Click(s.Form.btnEEPROMWrite)
            ' The serial is stored upper-cased, followed by the lot and wafer digits, as 15 ASCII
            ' bytes from address 0.
            Assert.Equal("Y1234E318700412", Text.Encoding.ASCII.GetString(s.Board.Eeprom, 0, 15))
            Assert.Equal(&HB, s.Board.Eeprom(16 + 4))
            ' VGN box 1 lands at 87-88 as 03h E8h (1000) and gamma box 2 at 121-122 as 02h BCh
            ' (700), both big-endian.
            Assert.Equal({3, 232}, {s.Board.Eeprom(87), s.Board.Eeprom(88)})
            Assert.Equal({2, 188}, {s.Board.Eeprom(121), s.Board.Eeprom(122)})
            ' Bytes 137 to 140 hold the month, the day, the century and the year within the
            ' century.
            Assert.Equal({Today.Month, Today.Day, Today.Year \ 100, Today.Year Mod 100}, s.Board.Eeprom.Skip(137).Take(4).Select(Function(b) CInt(b)))
            ' The board's private statePath file keeps the EEPROM as hex, where 59 is the
            ' upper-cased Y.
            Assert.Contains("eeprom.0000 59 31 32 33 34 45", File.ReadAllText(CStr(Session.Member(s.Board, "statePath"))))
            Session.OnUi(Sub()
                             s.Boxes("txtBoxGammaArray")(8).Text = "0"
                             s.Boxes("txtBoxFPGAArray")(2).Text = "00"
                             s.Boxes("txtBoxFPGAArray")(3).Text = "00"
                         End Sub)
            ' The boxes cleared above come back from the EEPROM, which shows the write really
            ' stored them.
            s.Click(s.Form.btnReadEEPROM)
            Assert.Equal({"2A", "3B"}, s.Texts("txtBoxFPGAArray", 4).Skip(2))
            Assert.Equal("900", s.Boxes("txtBoxGammaArray")(8).Text)
        End Using
    End Sub

    <Fact>
    Public Sub WriteStopsWhereTheBoardStopsAnswering()
        Using s As New Session()
            Session.OnUi(Sub() s.Form.FWver.Text = "devtools")
            s.Board.Unanswered.Add("w1")
            Dim before As Byte() = s.Board.Eeprom.ToArray()
            s.Click(s.Form.btnEEPROMWrite)
            ' The whole EEPROM is compared with a copy taken before the click, so not one byte
            ' changed, and the button is usable again.
            Assert.Equal(before, s.Board.Eeprom)
            Assert.True(s.Form.btnEEPROMWrite.Enabled)
        End Using
    End Sub

End Class
