''' <summary>
''' Opens the window without picking a port. It checks the SXGA096 start-up state: the product
''' button colour, register labels, default register and gamma boxes, the test link in the port
''' list, and the two start-up messages in order. It also checks that the EEPROM controls on the
''' second tab fit inside the window.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub WindowOpensWithSxga096DefaultsAndPorts()
        ' Removing the defaults file forces the built-in values and the "does not exist" message.
        File.Delete(Session.BesideExe("SXGA096.txt"))
        Using s As New Session(pickPort:=False)
            Assert.Equal(Color.LawnGreen, s.Form.btnProdSXGA096.BackColor)
            ' Panel controls are ordered by register index: control 18 labels register 0x12 and
            ' control 66 labels register 0x42.
            Assert.Equal("12h: IDRF", s.Form.PanelRegisters.Controls(18).Text)
            Assert.Equal("42h: RES", s.Form.PanelRegisters.Controls(66).Text)
            Assert.Equal({"00", "07", "20"}, s.Texts("txtBoxArray", 3))
            Assert.Equal({"1", "498", "536", "556", "606", "660", "746", "847", "1023"}, s.Texts("txtBoxGammaArray", 9))
            Assert.Contains(Session.Link, s.Form.cmbPort.Items.Cast(Of String)())
            ' Exactly these two message boxes appear, in this order.
            Assert.Equal({"Defaults file does not exist. Save to file for a custom set of default values.", "Please select a Comm Port."}, s.Messages)
            s.ShowTab(s.Form.TabPage2)
            Session.OnUi(Sub()
                             s.Form.FWver.Text = "devtools"
                             For Each control As Control In {s.Form.btnSetSystemGamma, s.Form.WRProductIDBtn, s.Form.WriteEepromLabel, s.Form.ReadEepromLabel}
                                 ' Maps each control's bounds through the screen into form client
                                 ' coordinates, so nesting inside tab pages is taken into account.
                                 Dim bounds As Rectangle = s.Form.RectangleToClient(control.Parent.RectangleToScreen(control.Bounds))
                                 Assert.True(s.Form.ClientRectangle.Contains(bounds), control.Text & " lies outside the window")
                             Next
                         End Sub)
        End Using
    End Sub

End Class
