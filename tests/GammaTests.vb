Public Class GammaTests

    ''' <summary>
    ''' Turns board values into decimal strings, the form in which the text boxes show them.
    ''' </summary>
    Private Shared Function Decimals(ByVal values As IEnumerable(Of Integer)) As String()
        Return values.Select(Function(v) CStr(v)).ToArray()
    End Function

    <Fact>
    Public Sub ReadAndWriteEachColourTable()
        Using s As New Session()
            s.ShowTab(s.Form.TabPage2)
            s.Click(s.Form.btnGammaRead)
            s.Click(s.Form.btnReadRedGamma)
            s.Click(s.Form.btnReadBlueGamma)
            Assert.Equal(Decimals(s.Board.Gamma(2)), s.Texts("txtBoxGammaArray", 9))
            Assert.Equal(Decimals(s.Board.Gamma(4)), s.Texts("RedGammaArray", 9))
            Assert.Equal(Decimals(s.Board.Gamma(1)), s.Texts("BlueGammaArray", 9))
            Assert.Equal("2.2", s.Form.txtSystemGamma.Text)
            Session.OnUi(Sub()
                             s.Boxes("txtBoxGammaArray")(3).Text = "600"
                             s.Boxes("RedGammaArray")(4).Text = "700"
                             s.Boxes("BlueGammaArray")(5).Text = "800"
                         End Sub)
            s.Click(s.Form.btnGammaWrite)
            s.Click(s.Form.btnWriteRedGamma)
            s.Click(s.Form.btnWriteBlueGamma)
            Assert.Equal(600, s.Board.Gamma(2)(3))
            Assert.Equal(700, s.Board.Gamma(4)(4))
            Assert.Equal(800, s.Board.Gamma(1)(5))
        End Using
    End Sub

    <Fact>
    Public Sub LoadGreenLutSendsTheFileAndItsGammaPoints()
        Dim lut As String = Path.GetTempFileName()
        ' The LUT file falls from 1020 to 0 in steps of 4, one value per line, 256 lines in all.
        File.WriteAllText(lut, String.Join(vbCrLf, Enumerable.Range(0, 256).Select(Function(i) CStr(1020 - i * 4))))
        Using s As New Session()
            s.ShowTab(s.Form.TabPage2)
            s.FileToOpen = lut
            s.Click(s.Form.ReadGreenLUT)
            Assert.Equal(Enumerable.Range(0, 256).Select(Function(i) 1020 - i * 4), s.Board.Lut(2))
            ' The points after the first are LUT entries 1, 3, 7, 15 and so on up to 255. Entry 7,
            ' for example, is 1020 - 7 * 4 = 992.
            Assert.Equal({"1", "1016", "1008", "992", "960", "896", "768", "512", "0"}, s.Texts("txtBoxGammaArray", 9))
            Assert.Equal({1, 1016, 1008, 992, 960, 896, 768, 512, 0}, s.Board.Gamma(2))
        End Using
    End Sub

    <Fact>
    Public Sub UpdateLutAndPresetsRebuildTheTablesFromTheSystemGamma()
        Using s As New Session()
            s.ShowTab(s.Form.TabPage2)
            Session.OnUi(Sub() s.Form.txtSystemGamma.Text = "-1")
            s.Click(s.Form.btnSetSystemGamma)
            ' The out-of-range -1 becomes 0.1, which the board keeps multiplied by 100 as 10.
            Assert.Equal(10, s.Board.SystemGamma)
            Assert.Equal("0.1", s.Form.txtSystemGamma.Text)
            Session.OnUi(Sub() s.Form.txtSystemGamma.Text = "1.8")
            s.Click(s.Form.btnSetSystemGamma)
            Assert.Equal(180, s.Board.SystemGamma)
            ' Point 4 is expected at 1023 * 0.5 ^ (1 / 1.8), about 696, the curve's value at half
            ' input.
            Assert.Equal(CInt(1023 * 0.5 ^ (1 / 1.8)), s.Board.Gamma(2)(4))
            Assert.Equal(Decimals(s.Board.Gamma(4)), s.Texts("RedGammaArray", 9))
            Session.OnUi(Sub() s.Form.GammaCombo.SelectedIndex = 3)
            Assert.Equal(s.Board.Presets(3), s.Board.SystemGamma)
            ' Presets are also kept multiplied by 100, hence the exponent 100 / preset.
            Assert.Equal(CInt(1023 * 0.5 ^ (100 / s.Board.Presets(3))), s.Board.Gamma(1)(4))
        End Using
    End Sub

    <Fact>
    Public Sub ReadVgnAndFpgaShowTheBoardAndWriteFpgaSendsIt()
        Using s As New Session()
            s.ShowTab(s.Form.TabPage2)
            s.Click(s.Form.btnVGNRead)
            ' The VGN boxes show the board's first eight analog values.
            Assert.Equal(Decimals(s.Board.Analog.Take(8)), s.Texts("txtBoxVGNArray", 8))
            s.Click(s.Form.btnFPGARead)
            Assert.Equal({"01", "00", "1E", "2D", "3C", "4B"}, s.Texts("txtBoxFPGAArray", 6))
            Session.OnUi(Sub() s.Boxes("txtBoxFPGAArray")(4).Text = "7E")
            s.Click(s.Form.btnFPGAWrite)
            Assert.Equal(&H7E, s.Board.Fpga(4))
        End Using
    End Sub

    <Fact>
    Public Sub UnansweredVgnFpgaAndPresetReadsLeaveTheTabUsable()
        Using s As New Session()
            s.ShowTab(s.Form.TabPage2)
            ' With these three requests left unanswered, the VGN boxes fall back to 0 and the FPGA
            ' boxes to FF. Selecting a preset and reading the green table still work afterwards.
            s.Board.Unanswered.AddRange({"AO", "GF", "g" & ChrW(3)})
            s.Click(s.Form.btnVGNRead)
            Assert.All(s.Texts("txtBoxVGNArray", 8), Sub(text) Assert.Equal("0", text))
            s.Click(s.Form.btnFPGARead)
            Assert.Equal({"FF", "FF", "FF", "FF", "FF", "FF"}, s.Texts("txtBoxFPGAArray", 6))
            Session.OnUi(Sub() s.Form.GammaCombo.SelectedIndex = 3)
            Assert.Equal(&HDC, s.Board.SystemGamma)
            s.Click(s.Form.btnGammaRead)
            Assert.Equal(Decimals(s.Board.Gamma(2)), s.Texts("txtBoxGammaArray", 9))
        End Using
    End Sub

End Class
