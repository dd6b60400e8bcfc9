''' <summary>
''' Checks two parsing rules: Hex2Dec accepts only one or two uppercase hex digits and returns 999
''' otherwise. LoadHexFile places data records into mem until the end record.
''' </summary>
Public Class RuleTests

    <Theory>
    <InlineData("A", 10)>
    <InlineData("3F", 63)>
    <InlineData("3f", 999)>
    <InlineData("", 999)>
    <InlineData("100", 999)>
    <InlineData("G0", 999)>
    Public Sub Hex2DecTakesOneOrTwoUppercaseDigits(ByVal text As String, ByVal expected As Integer)
        Assert.Equal(expected, Hex2Dec(text))
    End Sub

    <Fact>
    Public Sub LoadHexFilePlacesDataRecordsUntilTheEndRecord()
        Dim hex As String = Path.GetTempFileName()
        ' The records are 4 bytes at 0x200, 2 bytes at 0x210, an end record, then 4 bytes at
        ' 0x300.
        File.WriteAllLines(hex, {":0402000011223344A2", ":02021000AABB00", ":00000001FF", ":0403000055667788FA"})
        Dim form As New frmMain()
        ' Seeding 0 shows the load refills memory with FF. It also shows the record after the end
        ' is ignored.
        form.mem(&H300) = 0
        form.LoadHexFile(hex)
        ' The FF bytes at 0x1FF and 0x204 show that the data did not spill past its record.
        Assert.Equal({&HFF, &H11, &H22, &H33, &H44, &HFF}, form.mem.Skip(&H1FF).Take(6).Select(Function(b) CInt(b)))
        Assert.Equal({&HAA, &HBB}, form.mem.Skip(&H210).Take(2).Select(Function(b) CInt(b)))
        Assert.Equal(&HFF, form.mem(&H300))
    End Sub

End Class
