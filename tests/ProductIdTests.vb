Public Class ProductIdTests

    Private Shared Function StartMes(ByVal table As String) As Stubs.MesServer
        Dim mes As New Stubs.MesServer(table, 0)
        mes.Start()
        ' The port is read after Start, so the variable carries the port the stub is actually
        ' listening on.
        Environment.SetEnvironmentVariable("MES_SERVER", "127.0.0.1," & mes.Port)
        Return mes
    End Function

    <Fact>
    Public Sub TheProductFromMesIsWrittenToEeprom255AndReadBack()
        Dim mes As Stubs.MesServer = StartMes(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "mes.txt"))
        Try
            Using s As New Session()
                Session.OnUi(Sub() s.Form.FWver.Text = "devtools")
                s.Click(s.Form.WRProductIDBtn)
                ' The first click uses the product from mes.txt, which gives 82. That value has to
                ' both reach the board and come back on the read.
                Assert.Equal(82, s.Board.Eeprom(255))
                Assert.Equal("Success EEprom writing: 82", s.Form.WriteEepromLabel.Text)
                Assert.Equal("Success EEprom reading: 82", s.Form.ReadEepromLabel.Text)
                ' The board leaves the next "q1" command unanswered, so the write is reported as
                ' failed. The label keeps the same value, 82.
                s.Board.Unanswered.Add("q1")
                s.Click(s.Form.WRProductIDBtn)
                Assert.Equal("Fail EEprom writing: 82", s.Form.WriteEepromLabel.Text)
                s.Board.Unanswered.Add("P1")
                s.Click(s.Form.WRProductIDBtn)
                Assert.Equal("Fail EEprom writing: 82", s.Form.WriteEepromLabel.Text)
                ' A lot the table does not match makes the lookup fail before any write.
                ' Presetting the byte to 7 proves that nothing was written.
                Session.OnUi(Sub() s.Form.txtNumLot.Text = "L2E99999")
                s.Board.Eeprom(255) = 7
                s.Click(s.Form.WRProductIDBtn)
                Assert.Equal(7, s.Board.Eeprom(255))
                Assert.Equal("Fail EEprom writing: MES", s.Form.WriteEepromLabel.Text)
            End Using
        Finally
            mes.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub MesTokensAreReadUpToTheLidAndReportWhatIsMissing()
        ' Rows are tab-separated lot keys and product strings. The key is the lot and the wafer
        ' joined with a dot.
        Dim table As String = Path.GetTempFileName()
        File.WriteAllLines(table, {"A.1" & vbTab & "X_GL_3XLS_MR", "A.2" & vbTab & "SXGA096_3XLS_MR", "A.3" & vbTab & "SXGA096_3XLT_RP",
                                   "A.4" & vbTab & "SXGA096_XLS_MB_GL", "A.4" & vbTab & "SXGA096_3ULT_DP_RP"})
        Dim mes As Stubs.MesServer = StartMes(table)
        Try
            Dim form As New frmMain()
            Dim stack As String = "", lid As String = "", color As String = ""
            ' "X_GL_3XLS_MR" gives -1, yet lid still comes back "GL" while stack and color stay
            ' "NA". The out values are filled as far as parsing got.
            Assert.Equal(-1, form.getMESProductInfo("A", "1", stack, lid, color))
            Assert.Equal({"NA", "GL", "NA"}, {stack, lid, color})
            Assert.Equal(-2, form.getMESProductInfo("A", "2", stack, lid, color))
            Assert.Equal(-3, form.getMESProductInfo("A", "3", stack, lid, color))
            ' A.4 appears twice, and the expected ULT/RP/DP come from the second row. A.5 has no
            ' row at all and also yields -1.
            Assert.Equal(0, form.getMESProductInfo("A", "4", stack, lid, color))
            Assert.Equal({"ULT", "RP", "DP"}, {stack, lid, color})
            Assert.Equal(-1, form.getMESProductInfo("A", "5", stack, lid, color))
        Finally
            mes.Stop()
        End Try
    End Sub

    <Theory>
    <InlineData("ULT", "MB", "RP", 164)>
    <InlineData("STD", "DP", "GL", 0)>
    Public Sub GenerateProductIdPacksStackColorAndLid(ByVal stack As String, ByVal color As String, ByVal lid As String, ByVal expected As Integer)
        Dim form As New frmMain()
        ' GenerateProductID takes only lid and color as arguments and reads the stack from this
        ' field, so the field must be set first.
        GetType(frmMain).GetField("mes_Stack", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(form, stack)
        GetType(frmMain).GetMethod("GenerateProductID", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {lid, color})
        Assert.Equal(CByte(expected), Session.Member(form, "EEpromFullProductID"))
    End Sub

    <Theory>
    <InlineData(&H4A, "XLS", "MW", "FO")>
    <InlineData(&H4, "ULT", "DP", "GL")>
    <InlineData(&HC7, "X", "CF", "X")>
    Public Sub DecodeProductIdReadsTheThreeBitFields(ByVal code As Integer, ByVal stack As String, ByVal color As String, ByVal cover As String)
        ' DecodeProductID returns through ByRef parameters. Reflection copies those back into
        ' args, so slots 1 to 3 hold stack, color and cover.
        Dim args As Object() = {CByte(code), "", "", ""}
        GetType(frmMain).GetMethod("DecodeProductID", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New frmMain(), args)
        Assert.Equal({stack, color, cover}, args.Skip(1))
    End Sub

End Class
