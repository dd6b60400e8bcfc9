''' <summary>
''' Holds per-product default tables for register values, register names and a lookup table, plus a
''' fixed byte image for an EEPROM bootloader, all in module-level arrays that other code reads. A
''' product string picks a Select Case branch, which writes hex text into DefaultRegs or name text
''' into DefaultRegNames one index at a time. The two arrays line up only by index; nothing else
''' ties a value to its name. Each loader first resets shared state: SetDefaultRegistersNames clears
''' both names and values over 0 to 66, while SetDefaultRegisterValues and SetDefaultLUT clear
''' values only. A complete load therefore runs names first, then the LUT, then values, or the later
''' clears discard earlier work. Two helpers read or write a whole text file as one string for the
''' caller to parse or produce.
''' </summary>
Module modDefaultRegisters
    ''' <summary>
    ''' Bootloader image bytes, indices 0 to 260, which is 261 entries because VB array bounds are
    ''' inclusive. SetEEPROMbtldr writes 0 through 259 and never writes 260, so that entry keeps the
    ''' Byte default of 0 unless other code sets it.
    ''' </summary>
    Public Btldr(260) As Byte
    ''' <summary>
    ''' Register names by index, 0 to 100. The loaders here write no higher than 66. An empty string
    ''' means no name: either ClearDefaultsRegs left it that way, or a branch stored "" explicitly,
    ''' as several VGA entries do.
    ''' </summary>
    Public DefaultRegNames(100) As String
    ''' <summary>
    ''' Register default values as hex text, with DefaultRegNames naming each index. "NA" marks an
    ''' index the current product did not set. Every product branch writes two-character text such
    ''' as "0D" or "FF".
    ''' </summary>
    Public DefaultRegs(100) As String
    ''' <summary>
    ''' Lookup table entries as hex text in 10 slots, 0 to 9. SetDefaultLUT fills 0 to 8 and leaves
    ''' 9 as it was.
    ''' </summary>
    Public DefaultLUT(9) As String

    ''' <summary>
    ''' Clears the names and the values together, over indices 0 to 66. It runs at the start of
    ''' SetDefaultRegistersNames, so loading names also wipes any values already loaded in that
    ''' range. Entries above 66 keep whatever was last written to them.
    ''' </summary>
    Public Sub ClearDefaultsRegs()
        Dim I As Integer

        'Just clean up the register array with values out of range
        For I = 0 To 66
            ' Values get "NA" and names get "". REV2 and 3D also store "NA" as the name text at 7
            ' and 8. There it is set text, not this cleared marker, so the two meanings can only
            ' be told apart by which array holds them.
            DefaultRegs(I) = "NA"
            DefaultRegNames(I) = ""
        Next
    End Sub

    ''' <summary>
    ''' Clears only the values and leaves the names alone. Like ClearDefaultsRegs it reaches index
    ''' 66, so SXGA096's last value is reset as well.
    ''' </summary>
    Public Sub ClearDefaultRegValues()
        Dim I As Integer

        For I = 0 To 66
            DefaultRegs(I) = "NA"
        Next
    End Sub

    ''' <summary>
    ''' Reads the whole file into Registers in one call, then closes it; no parsing happens here.
    ''' Registers is ByRef, so the text comes back through the caller's variable. It is assigned
    ''' only after ReadToEnd returns, so if the file is missing, the StreamReader constructor throws
    ''' FileNotFoundException and the caller's variable keeps its old content.
    ''' </summary>
    Public Sub OpenDefaultsFile(ByVal FILE_NAME As String, ByRef Registers As String)

        ' StreamReader built from a path alone detects the encoding from a byte order mark and
        ' otherwise reads UTF-8.
        Dim sr As System.IO.StreamReader = New System.IO.StreamReader(FILE_NAME)

        ' ReadToEnd returns "" for an empty file, so callers get an empty string rather than
        ' Nothing in that case.
        Registers = sr.ReadToEnd()
        ' Close releases the file handle, so SaveDefaultsFile can reopen the same path for writing
        ' straight afterwards.
        sr.Close()

    End Sub

    ''' <summary>
    ''' Writes Registers as the entire file content. The path-only StreamWriter constructor creates
    ''' the file, or truncates an existing one. It writes UTF-8 without a byte order mark, which
    ''' OpenDefaultsFile reads back as the same text.
    ''' </summary>
    Public Sub SaveDefaultsFile(ByVal FILE_NAME As String, ByVal Registers As String)
        Dim sw As System.IO.StreamWriter = New System.IO.StreamWriter(FILE_NAME)
        ' Write adds no trailing newline, so the file holds exactly Registers. An empty string
        ' produces an empty file.
        sw.Write(Registers)
        ' Close flushes the buffered text to disk. Without it, the file can be left empty or
        ' partial.
        sw.Close()
    End Sub
    ' <summary>
    ' Set default EEPROM btldr
    ' </summary>
    Public Sub SetEEPROMbtldr()
        Dim I As Integer

        ' Builds the image in three parts: ten explicit bytes at 0 to 9, a run of &HFF from 10 to
        ' 255, and four explicit bytes at 256 to 259. Every call writes the same contents, so
        ' calling it twice has the same effect as calling it once.
        Btldr(0) = &H78
        Btldr(1) = &HEF
        Btldr(2) = &HFF
        Btldr(3) = &HF0
        Btldr(4) = &H80
        Btldr(5) = &HEF
        Btldr(6) = &H0
        Btldr(7) = &HF0
        Btldr(8) = &H7F
        Btldr(9) = &HD0
        ' Fills 246 entries, 10 to 255 inclusive, with &HFF, so the whole gap between the leading
        ' block and the trailer is uniform; Btldr(10) and Btldr(255) both end up &HFF.
        For I = 10 To 255
            Btldr(I) = &HFF
        Next

        ' The trailer starts at 256, one past the end of the fill. Index 260 is beyond every write
        ' in this sub.
        Btldr(256) = &H90
        Btldr(257) = &HEF
        Btldr(258) = &H0
        Btldr(259) = &HF0

    End Sub
    ' <summary>
    ' Set default LUT values 
    ' </summary>

    Public Sub SetDefaultLUT(ByVal Product As String)
        ' Resets DefaultRegs 0 to 66 to "NA" before the LUT is filled. As a result, calling
        ' SetDefaultLUT after SetDefaultRegisterValues throws away the loaded register values, so
        ' the LUT has to be set before the values.
        ClearDefaultRegValues()
        ' Read as hex, the nine entries rise strictly: "01" is 1, "1F2" is 498, "218" is 536, and
        ' so on up to "3FF", which is 1023. Their widths differ, two digits at index 0 and three
        ' after it, so they are not fixed-width like DefaultRegs.
        DefaultLUT(0) = "01"
        DefaultLUT(1) = "1F2"
        DefaultLUT(2) = "218"
        DefaultLUT(3) = "22C"
        DefaultLUT(4) = "25E"
        DefaultLUT(5) = "294"
        DefaultLUT(6) = "2EA"
        DefaultLUT(7) = "34F"
        ' Index 8 is the last one written; DefaultLUT(9) is left unchanged.
        DefaultLUT(8) = "3FF"
    End Sub

    ''' <summary>
    ''' Fills DefaultRegs with the hex default for each index of one product. After it runs, only
    ''' the indices written by the matching branch hold values, and the rest of 0 to 66 read "NA".
    ''' Names in DefaultRegNames are not touched, so names loaded earlier survive this call.
    ''' </summary>
    Public Sub SetDefaultRegisterValues(ByVal Product As String)
        ' Clearing first stops a product with fewer registers from inheriting values loaded for
        ' another. Example: after "WUXGA" sets 0 to 63, loading "SXGA" sets 0 to 23 and leaves 24
        ' to 63 as "NA", not as WUXGA's "00" entries.
        ClearDefaultRegValues()
        ' Strings are compared with the module's Option Compare setting, which is case-sensitive
        ' Binary by default. There is no Case Else, so an unmatched product leaves every value
        ' from 0 to 66 as "NA" and raises no error.
        Select Case Product
            ' COMPOSITE, REV2 and 3D each fill indices 0 to 26 only. COMPOSITE matches REV2 at 0
            ' to 8 and first differs at 9, where COMPOSITE has "12" and REV2 has "40".
            Case "COMPOSITE"
                DefaultRegs(0) = "81"
                DefaultRegs(1) = "80"
                DefaultRegs(2) = "30"
                DefaultRegs(3) = "80"
                DefaultRegs(4) = "30"
                DefaultRegs(5) = "80"
                DefaultRegs(6) = "30"
                DefaultRegs(7) = "80"
                DefaultRegs(8) = "38"
                DefaultRegs(9) = "12"
                DefaultRegs(10) = "01"
                DefaultRegs(11) = "00"
                DefaultRegs(12) = "80"
                DefaultRegs(13) = "00"
                DefaultRegs(14) = "80"
                DefaultRegs(15) = "0A"
                DefaultRegs(16) = "1B"
                DefaultRegs(17) = "07"
                DefaultRegs(18) = "08"
                DefaultRegs(19) = "7B"
                DefaultRegs(20) = "0F"
                DefaultRegs(21) = "D8"
                DefaultRegs(22) = "0C"
                DefaultRegs(23) = "71"
                DefaultRegs(24) = "20"
                DefaultRegs(25) = "00"
                DefaultRegs(26) = "10"

            ' The trailing labels are comments only; nothing in this module links a value to a
            ' name except the shared index. The REV2 names loaded at these indices differ from the
            ' labels: index 0 is named STATUS there but labelled VBGADJ here.
            Case "REV2"
                DefaultRegs(0) = "81"   'VBGADJ
                DefaultRegs(1) = "80"   'LDOADJ
                DefaultRegs(2) = "30"   'VAMPADJ
                DefaultRegs(3) = "80"   'AMPADOPADJ
                DefaultRegs(4) = "30"   'RAMPADJ
                DefaultRegs(5) = "80"   'DAAMPADJ
                DefaultRegs(6) = "30"   'DARMAPADJ
                DefaultRegs(7) = "80"   'SCAMPADJ
                DefaultRegs(8) = "38"   'SCRAMPADJ
                DefaultRegs(9) = "40"   'HRATEL
                DefaultRegs(10) = "14"   'HRATEH
                DefaultRegs(11) = "00"   'SDPON
                DefaultRegs(12) = "02"   'STATUS
                DefaultRegs(13) = "00"   'VINMODE
                DefaultRegs(14) = "80"   'DISPMODE
                DefaultRegs(15) = "51"   'LFTPOS
                DefaultRegs(16) = "0C"   'RIGHTPOS
                DefaultRegs(17) = "01"   'TOPPOS
                DefaultRegs(18) = "14"   'BOTPOS
                DefaultRegs(19) = "D3"   'RXBLEN
                DefaultRegs(20) = "19"   'RXBDLY
                DefaultRegs(21) = "D8"   'VREFDAC
                DefaultRegs(22) = "0C"   'ADCST1
                DefaultRegs(23) = "72"   'ADCST2
                DefaultRegs(24) = "80"   'ADCSTR
                DefaultRegs(25) = "00"   'DSEL
                DefaultRegs(26) = "10"   'ATB

            ' 3D matches REV2 except at five indices: 10 ("12" vs "14"), 15 ("1E" vs "51"), 17
            ' ("0C" vs "01"), 18 ("18" vs "14") and 20 ("18" vs "19").
            Case "3D"
                DefaultRegs(0) = "81"   'VBGADJ
                DefaultRegs(1) = "80"   'LDOADJ
                DefaultRegs(2) = "30"   'VAMPADJ
                DefaultRegs(3) = "80"   'AMPADOPADJ
                DefaultRegs(4) = "30"   'RAMPADJ
                DefaultRegs(5) = "80"   'DAAMPADJ
                DefaultRegs(6) = "30"   'DARMAPADJ
                DefaultRegs(7) = "80"   'SCAMPADJ
                DefaultRegs(8) = "38"   'SCRAMPADJ
                DefaultRegs(9) = "40"   'HRATEL
                DefaultRegs(10) = "12"   'HRATEH
                DefaultRegs(11) = "00"   'SDPON
                DefaultRegs(12) = "02"   'STATUS
                DefaultRegs(13) = "00"   'VINMODE
                DefaultRegs(14) = "80"   'DISPMODE
                DefaultRegs(15) = "1E"   'LFTPOS
                DefaultRegs(16) = "0C"   'RIGHTPOS
                DefaultRegs(17) = "0C"   'TOPPOS
                DefaultRegs(18) = "18"   'BOTPOS
                DefaultRegs(19) = "D3"   'RXBLEN
                DefaultRegs(20) = "18"   'RXBDLY
                DefaultRegs(21) = "D8"   'VREFDAC
                DefaultRegs(22) = "0C"   'ADCST1
                DefaultRegs(23) = "72"   'ADCST2
                DefaultRegs(24) = "80"   'ADCSTR
                DefaultRegs(25) = "00"   'DSEL
                DefaultRegs(26) = "10"   'ATB

            ' VGA writes 0 to 47, and all of 30 to 47 are "00". VGA names run to 54, so indices 48
            ' to 54 have names but keep "NA" as their values.
            Case "VGA"
                DefaultRegs(0) = "00"   'STAT
                DefaultRegs(1) = "00"   'VINMODE
                DefaultRegs(2) = "00"   'DISPMODE
                DefaultRegs(3) = "00"   'TOPPOS
                DefaultRegs(4) = "00"   'BOTPOS
                DefaultRegs(5) = "00"   'RWRSTL
                DefaultRegs(6) = "01"   'RWRSTH
                DefaultRegs(7) = "04"   'RAMPCTL
                DefaultRegs(8) = "78"   'RAMPCM
                DefaultRegs(9) = "01"   'VDACMX
                DefaultRegs(10) = "00"   'BIASN
                DefaultRegs(11) = "00"   'GAMMAST
                DefaultRegs(12) = "3D"   'VCMDE
                DefaultRegs(13) = "0D"   'VCMTL
                DefaultRegs(14) = "51"   'VGMAX
                DefaultRegs(15) = "30"   'VCOM
                DefaultRegs(16) = "64"   'IDRF
                DefaultRegs(17) = "1E"   'DIMCTL
                DefaultRegs(18) = "88"   'TREFDV
                DefaultRegs(19) = "FF"   'TMPOFF
                DefaultRegs(20) = "FF"   'TUPDTE
                DefaultRegs(21) = "00"   'TEMPOUT
                DefaultRegs(22) = "00"   'ANGPWRD
                DefaultRegs(23) = "00"   'SYSPWRD
                DefaultRegs(24) = "00"   'TPMODE
                DefaultRegs(25) = "00"   'TPLNWTH
                DefaultRegs(26) = "00"   'TPCLSP
                DefaultRegs(27) = "07"   'TPRWSP
                DefaultRegs(28) = "00"   'TPCLR
                DefaultRegs(29) = "00"   'DIGTST
                DefaultRegs(30) = "00"   'RES
                DefaultRegs(31) = "00"   'RES
                DefaultRegs(32) = "00"   'RES
                DefaultRegs(33) = "00"   'RES
                DefaultRegs(34) = "00"   'RES
                DefaultRegs(35) = "00"   'RES
                DefaultRegs(36) = "00"   'RES
                DefaultRegs(37) = "00"   'RES
                DefaultRegs(38) = "00"   'RES
                DefaultRegs(39) = "00"   'RES
                DefaultRegs(40) = "00"   'RES
                DefaultRegs(41) = "00"   'RES
                DefaultRegs(42) = "00"   'RES
                DefaultRegs(43) = "00"   'RES
                DefaultRegs(44) = "00"   'RES
                DefaultRegs(45) = "00"   'RES
                DefaultRegs(46) = "00"   'RES
                DefaultRegs(47) = "00"   'RES

            ' SXGA writes 0 to 23, the shortest range of any branch. Its names also stop at 23, so
            ' 24 to 66 are "NA" with empty names.
            Case "SXGA"
                DefaultRegs(0) = "00"   'STAT
                DefaultRegs(1) = "03"   'VINMODE
                DefaultRegs(2) = "00"  'DISPMODE
                DefaultRegs(3) = "00"   'TOPPOS
                DefaultRegs(4) = "00"   'BOTPOS
                DefaultRegs(5) = "10"   'RAMPCTL
                DefaultRegs(6) = "44"   'RAMPCM
                DefaultRegs(7) = "50"   'EXTRMPC
                DefaultRegs(8) = "20"   'PWRSAV
                DefaultRegs(9) = "00"   'BIASN
                DefaultRegs(10) = "02"   'GAMMASTM
                DefaultRegs(11) = "0F"   'VCMODE
                DefaultRegs(12) = "00"   'VCMCTL1
                DefaultRegs(13) = "0D"   'VGMAX
                DefaultRegs(14) = "70"   'VCOM
                DefaultRegs(15) = "30"   'IDRF
                DefaultRegs(16) = "64"   'DIMCTL
                DefaultRegs(17) = "1E"   'TREFDV
                DefaultRegs(18) = "88"   'TMPFF
                DefaultRegs(19) = "FF"   'TUPD
                DefaultRegs(20) = "D3"   'TEMPOUT
                DefaultRegs(21) = "00"   'PWRDN
                DefaultRegs(22) = "00"   'TPMODE
                DefaultRegs(23) = "44"   'TPLNWTH

            ' WUXGA writes 0 to 63, continuously. Its names cover 0 to 54.
            Case "WUXGA"
                DefaultRegs(0) = "00"   ' STATUS
                DefaultRegs(1) = "03"   ' VINMODE
                DefaultRegs(2) = "00"   ' DISPMODE
                DefaultRegs(3) = "00"   ' LFTPOS
                DefaultRegs(4) = "00"   ' RGTPOS
                DefaultRegs(5) = "00"   ' TOPPOS
                DefaultRegs(6) = "00"   ' BOTPOS
                DefaultRegs(7) = "00"   ' ROWRSTL
                DefaultRegs(8) = "00"   ' ROWRSTH
                DefaultRegs(9) = "01"   ' RAMPCTL
                DefaultRegs(10) = "00"   ' RAMPBST
                DefaultRegs(11) = "44"   ' RAMPCM
                DefaultRegs(12) = "7A"   ' VDACMX
                DefaultRegs(13) = "03"   ' BIASN
                DefaultRegs(14) = "04"   ' GMMAT
                DefaultRegs(15) = "00"   ' VCoMMDE
                DefaultRegs(16) = "3D"   ' VCOMCTL
                DefaultRegs(17) = "0D"   ' VGMAX
                DefaultRegs(18) = "50"   ' VCOM
                DefaultRegs(19) = "30"   ' IDRF
                DefaultRegs(20) = "64"   ' DIMCTL
                DefaultRegs(21) = "20"   ' TREFDV
                DefaultRegs(22) = "75"   ' TMPFF
                DefaultRegs(23) = "FF"   ' TUPDTE
                DefaultRegs(24) = "BB"   ' TEMPOUT
                DefaultRegs(25) = "00"   ' ANGPRDN
                DefaultRegs(26) = "00"   ' SYSPRDN
                DefaultRegs(27) = "00"   ' TPMODE
                DefaultRegs(28) = "00"   ' TPLNWTH
                DefaultRegs(29) = "00"   ' TPCOLSP
                DefaultRegs(30) = "00"   ' TPROWSP

                DefaultRegs(31) = "07"   ' TPCOLOR
                DefaultRegs(32) = "09"   ' DLYSEL
                DefaultRegs(33) = "04"   ' LVDSCTL

                DefaultRegs(34) = "00"     ' SKEW0L
                DefaultRegs(35) = "00"     ' SKEW0H
                DefaultRegs(36) = "00"     ' SKEW1L
                DefaultRegs(37) = "00"     ' SKEW1H
                DefaultRegs(38) = "00"     ' SKEW2L
                DefaultRegs(39) = "00"     ' SKEW2H
                DefaultRegs(40) = "00"     ' SKEW3L
                DefaultRegs(41) = "00"     ' SKEW3H
                DefaultRegs(42) = "00"     ' SKEW4L
                DefaultRegs(43) = "00"     ' SKEW4H
                DefaultRegs(44) = "00"     ' SKEW5L
                DefaultRegs(45) = "00"     ' SKEW5H
                DefaultRegs(46) = "00"     ' SKEW6L
                DefaultRegs(47) = "00"     ' SKEW6H
                DefaultRegs(48) = "00"     ' SKFAST
                DefaultRegs(49) = "00"     ' SKSLOW
                DefaultRegs(50) = "00"      ' SYNCMD
                DefaultRegs(51) = "00"      ' LT_ADDR
                DefaultRegs(52) = "02"      ' LT_DTL
                DefaultRegs(53) = "00"      ' LT_DTH
                DefaultRegs(54) = "00"      ' LT_UPDT
                ' Indices 55 to 63 receive "00" but carry no label. Since WUXGA names end at 54,
                ' these values sit at unnamed indices.
                DefaultRegs(55) = "00"
                DefaultRegs(56) = "00"
                DefaultRegs(57) = "00"
                DefaultRegs(58) = "00"
                DefaultRegs(59) = "00"
                DefaultRegs(60) = "00"
                DefaultRegs(61) = "00"
                DefaultRegs(62) = "00"
                DefaultRegs(63) = "00"

            ' XGA also writes 0 to 63, but its names end at 60, so 61 to 63 hold "00" with empty
            ' names. Some trailing comments here cover a group of indices; for example "VCOM"
            ' appears on every line from 12 to 19.
            Case "XGA"
                DefaultRegs(0) = "00"     'Status
                DefaultRegs(1) = "07"     'Status
                DefaultRegs(2) = "00"     'Status
                DefaultRegs(3) = "00"     'Timing Generator
                DefaultRegs(4) = "00"     'Timing Generator
                DefaultRegs(5) = "00"     'Mode Select
                DefaultRegs(6) = "00"
                DefaultRegs(7) = "00"     'Ram Control
                DefaultRegs(8) = "00"
                DefaultRegs(9) = "00"     'Panel Bias
                DefaultRegs(10) = "00"
                DefaultRegs(11) = "00"

                DefaultRegs(12) = "80"    'VCOM
                DefaultRegs(13) = "80"    'VCOM
                DefaultRegs(14) = "80"    'VCOM
                DefaultRegs(15) = "80"    'VCOM
                DefaultRegs(16) = "80"    'VCOM
                DefaultRegs(17) = "01"    'VCOM
                DefaultRegs(18) = "44"    'VCOM
                DefaultRegs(19) = "80"    'VCOM

                DefaultRegs(20) = "01"    'IDRF
                DefaultRegs(21) = "00"
                DefaultRegs(22) = "00"
                DefaultRegs(23) = "7F"

                DefaultRegs(24) = "0D"
                DefaultRegs(25) = "51"
                DefaultRegs(26) = "30"
                DefaultRegs(27) = "64"
                DefaultRegs(28) = "18"
                DefaultRegs(29) = "35"
                DefaultRegs(30) = "FF"

                ' From here to 63, every XGA value is "00".
                DefaultRegs(31) = "00"    'Tracktop
                DefaultRegs(32) = "00"
                DefaultRegs(33) = "00"
                DefaultRegs(34) = "00"
                DefaultRegs(35) = "00"
                DefaultRegs(36) = "00"
                DefaultRegs(37) = "00"
                DefaultRegs(38) = "00"
                DefaultRegs(39) = "00"
                DefaultRegs(40) = "00"
                DefaultRegs(41) = "00"
                DefaultRegs(42) = "00"
                DefaultRegs(43) = "00"
                DefaultRegs(44) = "00"
                DefaultRegs(45) = "00"
                DefaultRegs(46) = "00"
                DefaultRegs(47) = "00"
                DefaultRegs(48) = "00"
                DefaultRegs(49) = "00"
                DefaultRegs(50) = "00"
                DefaultRegs(51) = "00"
                DefaultRegs(52) = "00"
                DefaultRegs(53) = "00"
                DefaultRegs(54) = "00"
                DefaultRegs(55) = "00"
                DefaultRegs(56) = "00"
                DefaultRegs(57) = "00"
                DefaultRegs(58) = "00"
                DefaultRegs(59) = "00"
                DefaultRegs(60) = "00"
                DefaultRegs(61) = "00"
                DefaultRegs(62) = "00"
                DefaultRegs(63) = "00"

            ' SXGA096 is the only branch that reaches index 66, the top of the range both clear
            ' routines reset. After it, every index from 0 to 66 holds a value for this product.
            Case "SXGA096"
                DefaultRegs(0) = "00"     'Status
                DefaultRegs(1) = "07"     'Status
                DefaultRegs(2) = "20"     'Status
                DefaultRegs(3) = "06"     'Timing Generator
                DefaultRegs(4) = "06"     'Timing Generator
                DefaultRegs(5) = "06"     'Affects Region top
                DefaultRegs(6) = "06"     'AffectsRegion bot
                DefaultRegs(7) = "00"     'next is flipping horiz and vert
                DefaultRegs(8) = "00"     'Mode Select

                DefaultRegs(9) = "01"     'Ram Control
                DefaultRegs(10) = "44"
                DefaultRegs(11) = "80"     'Panel Bias
                DefaultRegs(12) = "03"     'Panel Gamma
                DefaultRegs(13) = "07"     'Panel Gamma
                DefaultRegs(14) = "04"     'Panel Gamma
                DefaultRegs(15) = "11"     'Panel Gamma
                DefaultRegs(16) = "0D"     'Panel control
                DefaultRegs(17) = "51"     'Panel control

                DefaultRegs(18) = "30"     'Panel control
                DefaultRegs(19) = "64"     'Panel control
                DefaultRegs(20) = "17"     'Panel VCOM
                DefaultRegs(21) = "75"     'Panel VCOM
                DefaultRegs(22) = "10"     'Panel VCOM

                DefaultRegs(23) = "FF"    'IDRF1
                DefaultRegs(24) = "00"    'IDRF2
                DefaultRegs(25) = "00"    'IDRF3
                DefaultRegs(26) = "00"

                DefaultRegs(27) = "00"    'Tracktop
                DefaultRegs(28) = "00"
                DefaultRegs(29) = "00"
                DefaultRegs(30) = "07"    'Tracktop
                DefaultRegs(31) = "12"
                DefaultRegs(32) = "04"
                DefaultRegs(33) = "00"
                DefaultRegs(34) = "00"
                DefaultRegs(35) = "00"    'Panel AMP Trim
                DefaultRegs(36) = "00"

                DefaultRegs(37) = "00"
                DefaultRegs(38) = "00"
                DefaultRegs(39) = "00"
                DefaultRegs(40) = "00"
                DefaultRegs(41) = "00"
                DefaultRegs(42) = "00"
                DefaultRegs(43) = "02"
                DefaultRegs(44) = "00"
                DefaultRegs(45) = "00"
                DefaultRegs(46) = "00"
                DefaultRegs(47) = "07"
                DefaultRegs(48) = "00"
                DefaultRegs(49) = "05"
                DefaultRegs(50) = "00"
                DefaultRegs(51) = "04"
                DefaultRegs(52) = "0A"
                DefaultRegs(53) = "03"
                DefaultRegs(54) = "00"
                DefaultRegs(55) = "00"
                DefaultRegs(56) = "00"
                DefaultRegs(57) = "00"
                DefaultRegs(58) = "FF"
                DefaultRegs(59) = "00"
                DefaultRegs(60) = "00"
                DefaultRegs(61) = "03"
                DefaultRegs(62) = "00"
                DefaultRegs(63) = "00"
                DefaultRegs(64) = "00"
                DefaultRegs(65) = "30"
                ' Last SXGA096 value. Anything other code stores at 67 or above is not reset by
                ' either clear routine.
                DefaultRegs(66) = "64"

            ' DSVGA writes 0 to 59, and its names cover exactly 0 to 59. Each of its values
            ' therefore has a non-empty name, and each name has a value.
            Case "DSVGA"
                DefaultRegs(0) = "00"     'STATUS
                DefaultRegs(1) = "20"     'VINMODE
                DefaultRegs(2) = "70"     'DISPMODE
                DefaultRegs(3) = "0C"     'LEFT Position
                DefaultRegs(4) = "0C"     'RIGHT Position
                DefaultRegs(5) = "0C"     'TOP Position
                DefaultRegs(6) = "0C"     'BOTTOM Position
                DefaultRegs(7) = "80"     'ROWRST1
                DefaultRegs(8) = "80"     'ROWRST2
                DefaultRegs(9) = "00"     'BRITE
                DefaultRegs(10) = "00"     'CNTRST
                DefaultRegs(11) = "01"    'Ramp Control
                DefaultRegs(12) = "14"    'RAMPCM
                DefaultRegs(13) = "80"    'EXTRMPC
                DefaultRegs(14) = "01"     'PWRSAV
                DefaultRegs(15) = "00"     'BIASN
                DefaultRegs(16) = "00"     'GAMMMA
                DefaultRegs(17) = "3D"     'VCOMMDE
                DefaultRegs(18) = "0D"     'VCOMCTL1
                DefaultRegs(19) = "51"     'VGMAX
                DefaultRegs(20) = "30"     'VCOM
                DefaultRegs(21) = "64"     'IDRF
                DefaultRegs(22) = "20"     'DIMCTL
                DefaultRegs(23) = "75"     'TREFDIV
                DefaultRegs(24) = "FF"     'TMPOFF
                DefaultRegs(25) = "C8"     'TUPDTE
                DefaultRegs(26) = "00"     'TEMPOUT
                DefaultRegs(27) = "00"     'ANGPWRD
                DefaultRegs(28) = "00"     'SYSPWRD
                DefaultRegs(29) = "00"     'TPMODE
                DefaultRegs(30) = "00"     'TPLNWTH
                DefaultRegs(31) = "00"     'TPCOLSP
                DefaultRegs(32) = "07"     'TPLRWSP
                DefaultRegs(33) = "00"     'TPCOLOR
                DefaultRegs(34) = "00"     'LT_ADDR
                DefaultRegs(35) = "00"     'LT_DATL
                DefaultRegs(36) = "14"     'LT_DATH
                DefaultRegs(37) = "00"     'LT_UPDT
                DefaultRegs(38) = "00"     'PUPCTL
                DefaultRegs(39) = "00"     'RES
                DefaultRegs(40) = "00"     'RES
                DefaultRegs(41) = "01"     'RES
                DefaultRegs(42) = "00"     'RES
                DefaultRegs(43) = "10"     'RES
                DefaultRegs(44) = "2A"     'RES
                DefaultRegs(45) = "01"     'RES
                DefaultRegs(46) = "98"     'RES
                DefaultRegs(47) = "01"     'RES
                DefaultRegs(48) = "D0"     'RES
                DefaultRegs(49) = "00"     'RES
                DefaultRegs(50) = "64"     'RES
                DefaultRegs(51) = "00"     'RES
                DefaultRegs(52) = "04"     'RES
                DefaultRegs(53) = "02"     'RES
                DefaultRegs(54) = "00"     'RES
                DefaultRegs(55) = "00"     'RES
                DefaultRegs(56) = "58"     'RES
                DefaultRegs(57) = "02"     'RES
                DefaultRegs(58) = "20"     'RES
                ' Last DSVGA value; indices 60 to 66 remain "NA".
                DefaultRegs(59) = "03"     'RSV
        End Select
    End Sub

    ''' <summary>
    ''' Loads the register names for one product into DefaultRegNames. Because it starts with
    ''' ClearDefaultsRegs, it also resets DefaultRegs 0 to 66 to "NA". Call it before
    ''' SetDefaultRegisterValues, or the values just loaded are lost.
    ''' </summary>
    Public Sub SetDefaultRegistersNames(ByVal DUT As String)
        ' Wipes both arrays over indices 0 to 66.
        ClearDefaultsRegs()
        ' DUT must match a Case label exactly. Any other text, including "COMPOSITE", leaves names
        ' 0 to 66 empty.
        Select Case DUT
            ' REV2 and 3D get identical name lists over 0 to 26, the same range their values
            ' cover. Switching between these two products changes only the values.
            Case "REV2"
                DefaultRegNames(0) = "STATUS"
                DefaultRegNames(1) = "RGAIN"
                DefaultRegNames(2) = "ROFF"
                DefaultRegNames(3) = "GGAIN"
                DefaultRegNames(4) = "GOFF"
                DefaultRegNames(5) = "BGAIN"
                DefaultRegNames(6) = "BOFF"
                ' "NA" here is the stored name text, unlike the "" that ClearDefaultsRegs leaves.
                ' Indices 7 and 8 therefore read as named entries for REV2 and 3D.
                DefaultRegNames(7) = "NA"
                DefaultRegNames(8) = "NA"
                DefaultRegNames(9) = "VMODE"
                DefaultRegNames(10) = "HMODE"
                DefaultRegNames(11) = "BR_L"
                DefaultRegNames(12) = "BR_U"
                DefaultRegNames(13) = "HRATE_L"
                DefaultRegNames(14) = "HRATE_U"
                DefaultRegNames(15) = "PLL_L"
                DefaultRegNames(16) = "PLL_U"
                DefaultRegNames(17) = "PIF"
                DefaultRegNames(18) = "PI2"
                DefaultRegNames(19) = "HSTART"
                DefaultRegNames(20) = "VSTART"
                DefaultRegNames(21) = "HBLK"
                DefaultRegNames(22) = "HDEL"
                DefaultRegNames(23) = "PDWN"
                DefaultRegNames(24) = "ATB"
                DefaultRegNames(25) = "AMTEST"
                DefaultRegNames(26) = "TRIM"

            Case "3D"
                DefaultRegNames(0) = "STATUS"
                DefaultRegNames(1) = "RGAIN"
                DefaultRegNames(2) = "ROFF"
                DefaultRegNames(3) = "GGAIN"
                DefaultRegNames(4) = "GOFF"
                DefaultRegNames(5) = "BGAIN"
                DefaultRegNames(6) = "BOFF"
                DefaultRegNames(7) = "NA"
                DefaultRegNames(8) = "NA"
                DefaultRegNames(9) = "VMODE"
                DefaultRegNames(10) = "HMODE"
                DefaultRegNames(11) = "BR_L"
                DefaultRegNames(12) = "BR_U"
                DefaultRegNames(13) = "HRATE_L"
                DefaultRegNames(14) = "HRATE_U"
                DefaultRegNames(15) = "PLL_L"
                DefaultRegNames(16) = "PLL_U"
                DefaultRegNames(17) = "PIF"
                DefaultRegNames(18) = "PI2"
                DefaultRegNames(19) = "HSTART"
                DefaultRegNames(20) = "VSTART"
                DefaultRegNames(21) = "HBLK"
                DefaultRegNames(22) = "HDEL"
                DefaultRegNames(23) = "PDWN"
                DefaultRegNames(24) = "ATB"
                DefaultRegNames(25) = "AMTEST"
                DefaultRegNames(26) = "TRIM"

            ' VGA names cover 0 to 54. Entries set to "" leave the same state ClearDefaultsRegs
            ' already produced.
            Case "VGA"
                DefaultRegNames(0) = "STATUS"
                DefaultRegNames(1) = "VINMODE"
                DefaultRegNames(2) = "DISPMODE"
                DefaultRegNames(3) = "TOPPOS"
                DefaultRegNames(4) = "BOTPOS"
                DefaultRegNames(5) = "RWRST"
                DefaultRegNames(6) = "RMPCTL"
                DefaultRegNames(7) = "RMPPCM"
                DefaultRegNames(8) = "VDACMX"
                DefaultRegNames(9) = "BIASN"
                DefaultRegNames(10) = "GMMAST"
                DefaultRegNames(11) = "VCMMDE"
                DefaultRegNames(12) = "VCMCTL"
                DefaultRegNames(13) = "VGMAX"
                DefaultRegNames(14) = "VCOM"
                DefaultRegNames(15) = "IDRF"
                DefaultRegNames(16) = "DIMCTL"
                DefaultRegNames(17) = "TREFDV"
                DefaultRegNames(18) = "TMPOFF"
                DefaultRegNames(19) = "TUPDTE"
                DefaultRegNames(20) = "TMPOUT"
                DefaultRegNames(21) = "ANGPRDN"
                DefaultRegNames(22) = "SYSPRDN"
                DefaultRegNames(23) = "TPMDE"
                DefaultRegNames(24) = "TPLNWTH"
                DefaultRegNames(25) = "TPCLSP"
                DefaultRegNames(26) = "TPRWSP"
                DefaultRegNames(27) = "TPCOLOR"
                DefaultRegNames(28) = "DIGTST"
                DefaultRegNames(29) = ""
                DefaultRegNames(30) = ""
                DefaultRegNames(31) = ""
                DefaultRegNames(32) = "DLYSEL"
                DefaultRegNames(33) = ""     'LVDSCTL
                DefaultRegNames(34) = ""     'SKEW0L
                DefaultRegNames(35) = ""     'SKEW0H
                DefaultRegNames(36) = ""     'SKEW1L
                DefaultRegNames(37) = ""     'SKEW1H
                DefaultRegNames(38) = ""     'SKEW2L
                DefaultRegNames(39) = ""     'SKEW2H
                DefaultRegNames(40) = ""     'SKEW3L
                DefaultRegNames(41) = ""     'SKEW3H
                DefaultRegNames(42) = ""     'SKEW4L
                DefaultRegNames(43) = ""     'SKEW4H
                DefaultRegNames(44) = ""     'SKEW5L
                DefaultRegNames(45) = ""     'SKEW5H
                ' Within 33 to 54, only 46 and 47 get non-empty names. The trailing comments on
                ' these lines are the WUXGA names for the same indices and do not match the stored
                ' text.
                DefaultRegNames(46) = "PUCTRL"     'SKEW6L
                DefaultRegNames(47) = "HIDDEN"     'SKEW6H
                DefaultRegNames(48) = ""     'SKFAST
                DefaultRegNames(49) = ""     'SKSLOW
                DefaultRegNames(50) = ""     'SYNCMD
                DefaultRegNames(51) = ""     'LT_ADDR
                DefaultRegNames(52) = ""     'LT_DTL
                DefaultRegNames(53) = ""     'LT_DTH
                DefaultRegNames(54) = ""     'LT_UPDT

            ' SXGA names fill 0 to 23, the same span as its values, so in this product every value
            ' index has a name.
            Case "SXGA"
                DefaultRegNames(0) = "STAT"
                DefaultRegNames(1) = "VINMODE"
                DefaultRegNames(2) = "DISPMODE"
                DefaultRegNames(3) = "TOPPOS"
                DefaultRegNames(4) = "BOTPOS"
                DefaultRegNames(5) = "RAMPCTL"
                DefaultRegNames(6) = "RAMPCM"
                DefaultRegNames(7) = "DAOFFST"
                DefaultRegNames(8) = "EXTRMPC"
                DefaultRegNames(9) = "PWSAV"
                DefaultRegNames(10) = "BIASN"
                DefaultRegNames(11) = "GAMMAST"
                DefaultRegNames(12) = "VCMODE"
                DefaultRegNames(13) = "VGMAX"
                DefaultRegNames(14) = "VCOM"
                DefaultRegNames(15) = "IDRF"

                DefaultRegNames(16) = "DIMCTL"
                DefaultRegNames(17) = "TREFDV"
                DefaultRegNames(18) = "TMPOFF"
                DefaultRegNames(19) = "TUPDT"
                DefaultRegNames(20) = "TMPOUT"

                DefaultRegNames(21) = "PWRDN"
                DefaultRegNames(22) = "TPMODE"
                DefaultRegNames(23) = "ANATEST"

            ' WUXGA names fill 0 to 54 with no gaps, while its values go further, to 63.
            Case "WUXGA"
                DefaultRegNames(0) = "STATUS"
                DefaultRegNames(1) = "VINMODE"
                DefaultRegNames(2) = "DISPMODE"
                DefaultRegNames(3) = "LFTPOS"
                DefaultRegNames(4) = "RGTPOS"
                DefaultRegNames(5) = "TOPPOS"
                DefaultRegNames(6) = "BOTPOS"
                DefaultRegNames(7) = "ROWRSTL"
                DefaultRegNames(8) = "ROWRSTH"
                DefaultRegNames(9) = "RAMPCTL"
                DefaultRegNames(10) = "RAMPBST"
                DefaultRegNames(11) = "RAMPCM"
                DefaultRegNames(12) = "VDACMX"
                DefaultRegNames(13) = "BIASN"

                DefaultRegNames(14) = "GMMAT"
                DefaultRegNames(15) = "VCoMMDE"
                DefaultRegNames(16) = "VCOMCTL"
                DefaultRegNames(17) = "VGMAX"
                DefaultRegNames(18) = "VCOM"
                DefaultRegNames(19) = "IDRF"
                DefaultRegNames(20) = "DIMCTL"
                DefaultRegNames(21) = "TREFDV"
                DefaultRegNames(22) = "TMPFF"
                DefaultRegNames(23) = "TUPDTE"
                DefaultRegNames(24) = "TEMPOUT"

                DefaultRegNames(25) = "ANGPRDN"
                DefaultRegNames(26) = "SYSPRDN"
                DefaultRegNames(27) = "TPMODE"
                DefaultRegNames(28) = "TPLNWTH"
                DefaultRegNames(29) = "TPCOLSP"
                DefaultRegNames(30) = "TPROWSP"

                DefaultRegNames(31) = "TPCOLOR"
                DefaultRegNames(32) = "DLYSEL"
                DefaultRegNames(33) = "LVDSCTL"

                DefaultRegNames(34) = "SKEW0L"
                DefaultRegNames(35) = "SKEW0H"
                DefaultRegNames(36) = "SKEW1L"
                DefaultRegNames(37) = "SKEW1H"
                DefaultRegNames(38) = "SKEW2L"
                DefaultRegNames(39) = "SKEW2H"
                DefaultRegNames(40) = "SKEW3L"
                DefaultRegNames(41) = "SKEW3H"
                DefaultRegNames(42) = "SKEW4L"
                DefaultRegNames(43) = "SKEW4H"
                DefaultRegNames(44) = "SKEW5L"
                DefaultRegNames(45) = "SKEW5H"
                DefaultRegNames(46) = "SKEW6L"
                DefaultRegNames(47) = "SKEW6H"
                DefaultRegNames(48) = "SKFAST"
                DefaultRegNames(49) = "SKSLOW"
                DefaultRegNames(50) = "SYNCMD"
                DefaultRegNames(51) = "LT_ADDR"
                DefaultRegNames(52) = "LT_DTL"
                DefaultRegNames(53) = "LT_DTH"
                DefaultRegNames(54) = "LT_UPDT"

            ' XGA names fill 0 to 60. The trailing comments here do not describe the stored names;
            ' for example, "Ram Control" sits beside HBLANK.
            Case "XGA"
                DefaultRegNames(0) = "STATUS"     'Status
                DefaultRegNames(1) = "VINMODE"     'Status
                DefaultRegNames(2) = "DISPMODE"     'Status
                DefaultRegNames(3) = "LFTPOS"     'Timing Generator
                DefaultRegNames(4) = "RGTPOS"     'Timing Generator
                DefaultRegNames(5) = "TOPPOS"     'Mode Select
                DefaultRegNames(6) = "BOTPOS"
                DefaultRegNames(7) = "VBLANK"
                DefaultRegNames(8) = "HBLANK"    'Ram Control
                DefaultRegNames(9) = "VOFFST"     'Panel Bias
                DefaultRegNames(10) = "RWRST1"     'Panel Gamma
                DefaultRegNames(11) = "RWRST2"     'Panel Gamma
                DefaultRegNames(12) = "BRT"    'Panel Gamma
                DefaultRegNames(13) = "CNTRST"     'Panel control
                DefaultRegNames(14) = "ROFFST"     'Panel control
                DefaultRegNames(15) = "GOFFST"     'Panel control
                DefaultRegNames(16) = "BOFFST"     'Panel VCOM
                DefaultRegNames(17) = "RMPCTL"     'Panel VCOM
                DefaultRegNames(18) = "RMPCM"     'Panel VCOM
                DefaultRegNames(19) = "VDCMX"    'IDRF1
                DefaultRegNames(20) = "BIASN"    'IDRF2
                DefaultRegNames(21) = "GMMAST"    'IDRF3
                DefaultRegNames(22) = "VCOMMD"
                DefaultRegNames(23) = "VCMCTL"    'Tracktop
                DefaultRegNames(24) = "VGMAX"    'Tracktop
                DefaultRegNames(25) = "MVCOM"    'Tracktop
                DefaultRegNames(26) = "IDRF"    'IDRF3
                DefaultRegNames(27) = "DIMCTL"    'IDRF3
                DefaultRegNames(28) = "TRFDIV"    'Panel AMP Trim
                DefaultRegNames(29) = "TMPOFF"    'Panel AMP Trim
                DefaultRegNames(30) = "TUPDAT"    'Panel AMP Trim
                DefaultRegNames(31) = "TMPOUT"    'Panel AMP Trim
                DefaultRegNames(32) = "ANGPWDN"    'Panel AMP Trim
                DefaultRegNames(33) = "SYPWRDN"    'Panel AMP Trim
                DefaultRegNames(34) = "TPMODE"
                DefaultRegNames(35) = "TPLNWT"
                DefaultRegNames(36) = "TPCLSP"
                DefaultRegNames(37) = "TPRWSP"
                DefaultRegNames(38) = "TPCLR"
                DefaultRegNames(39) = "PUPCTL"
                DefaultRegNames(40) = "LUT_AD"
                DefaultRegNames(41) = "LUT_DAT"
                DefaultRegNames(42) = "LUT_UPD"
                DefaultRegNames(43) = "CSCC0"
                DefaultRegNames(44) = "CSCC1A"
                DefaultRegNames(45) = "CSCC1B"
                DefaultRegNames(46) = "CSCC2A"
                DefaultRegNames(47) = "CSCC2B"
                DefaultRegNames(48) = "CSCC3A"
                DefaultRegNames(49) = "CSCC3B"
                DefaultRegNames(50) = "CSCC4A"
                DefaultRegNames(51) = "CSCC4B"
                DefaultRegNames(52) = "CSCC5A"
                DefaultRegNames(53) = "CSCC5B"
                ' RSV is stored at 54, 56 and 57, so a name is not unique within a product. Any
                ' lookup has to go by index, because searching for "RSV" would match three
                ' registers.
                DefaultRegNames(54) = "RSV"
                DefaultRegNames(55) = "DIGTEST"
                DefaultRegNames(56) = "RSV"
                DefaultRegNames(57) = "RSV"
                DefaultRegNames(58) = "DISPMD_B"
                DefaultRegNames(59) = "IDRF_B"
                DefaultRegNames(60) = "DIMCTL_B"

            ' Names run to index 66, matching the SXGA096 value range and the last index
            ' ClearDefaultsRegs clears.
            Case "SXGA096"
                ' SXGA096 gives every index from 0 to 66 a non-empty name. "RES" is repeated at
                ' many of them, so, as with RSV for XGA, these names cannot identify a register on
                ' their own.
                DefaultRegNames(0) = "STATUS"
                DefaultRegNames(1) = "VINMODE"
                DefaultRegNames(2) = "DISPMODE"
                DefaultRegNames(3) = "LFTPOS"
                DefaultRegNames(4) = "RGTPOS"
                DefaultRegNames(5) = "TOPPOS"
                DefaultRegNames(6) = "BOTPOS"
                DefaultRegNames(7) = "ROWRSTL"
                DefaultRegNames(8) = "ROWRSTH"
                DefaultRegNames(9) = "RAMPCTL"
                DefaultRegNames(10) = "RAMPCM"
                DefaultRegNames(11) = "VDACMX"
                DefaultRegNames(12) = "BIASN"
                DefaultRegNames(13) = "GAMMST"
                DefaultRegNames(14) = "VCOMMDE"                                     'Panel control
                DefaultRegNames(15) = "VCOMCTL"                                     'Panel control
                DefaultRegNames(16) = "VGMAX"
                DefaultRegNames(17) = "VCOM"
                DefaultRegNames(18) = "IDRF"
                DefaultRegNames(19) = "DIMCTL"
                DefaultRegNames(20) = "TREFDV"
                DefaultRegNames(21) = "TMPOFF"
                DefaultRegNames(22) = "TUPDTE"
                DefaultRegNames(23) = "TEMPOUT"
                DefaultRegNames(24) = "ANGPRDN"
                DefaultRegNames(25) = "SYSPRDN"
                DefaultRegNames(26) = "TPMODE"
                DefaultRegNames(27) = "TPLNWTH"
                DefaultRegNames(28) = "TPCOLSP"
                DefaultRegNames(29) = "TPROWSP"
                DefaultRegNames(30) = "TPCOLOR"
                DefaultRegNames(31) = "DLYSEL"
                DefaultRegNames(32) = "LVDSCTL"
                DefaultRegNames(33) = "SKEW0L"
                DefaultRegNames(34) = "SKEW0H"
                DefaultRegNames(35) = "SKEW1L"
                DefaultRegNames(36) = "SKEW1H"
                DefaultRegNames(37) = "SKEW2L"
                DefaultRegNames(38) = "SKEW2H"
                DefaultRegNames(39) = "SKEW3L"
                DefaultRegNames(40) = "SKEW3H"
                DefaultRegNames(41) = "SKFST"
                DefaultRegNames(42) = "SKSLW"
                DefaultRegNames(43) = "SYNCMD"
                DefaultRegNames(44) = "LUT_ADR"
                DefaultRegNames(45) = "LUTDL"
                DefaultRegNames(46) = "LUTDH"
                DefaultRegNames(47) = "LUT_UP"
                DefaultRegNames(48) = "RES"
                DefaultRegNames(49) = "RES"
                DefaultRegNames(50) = "RES"
                DefaultRegNames(51) = "RES"
                DefaultRegNames(52) = "NVCK0"
                DefaultRegNames(53) = "NVCK1"
                DefaultRegNames(54) = "RES"
                DefaultRegNames(55) = "RES"
                DefaultRegNames(56) = "RES"
                DefaultRegNames(57) = "RES"
                DefaultRegNames(58) = "RES"
                DefaultRegNames(59) = "RES"
                DefaultRegNames(60) = "RES"
                DefaultRegNames(61) = "RES"
                DefaultRegNames(62) = "RES"
                DefaultRegNames(63) = "RES"
                DefaultRegNames(64) = "RES"
                DefaultRegNames(65) = "RES"
                DefaultRegNames(66) = "RES"

            ' DSVGA names run from 0 to 59, one to one with its values, and RSV at 54 is the only
            ' placeholder name.
            Case "DSVGA"
                DefaultRegNames(0) = "STATUS"     'Status
                DefaultRegNames(1) = "VINMODE"     'Status
                DefaultRegNames(2) = "DISPMODE"     'Status
                DefaultRegNames(3) = "LFTPOS"     'Timing Generator
                DefaultRegNames(4) = "RGTPOS"     'Timing Generator
                DefaultRegNames(5) = "TOPPOS"     'Mode Select
                DefaultRegNames(6) = "BOTPOS"
                DefaultRegNames(7) = "BRT"    'Ram Control
                DefaultRegNames(8) = "CNTRST"     'Panel Bias
                DefaultRegNames(9) = "RWRSTL"     'Panel Gamma
                DefaultRegNames(10) = "RWRSTH"     'Panel Gamma
                DefaultRegNames(11) = "RMPCTL"    'Panel Gamma
                DefaultRegNames(12) = "RAMPCM"     'Panel control
                DefaultRegNames(13) = "VDACMX"     'Panel control
                DefaultRegNames(14) = "BIASN"    'Panel VCOM
                DefaultRegNames(15) = "GMMAST"     'Panel VCOM
                DefaultRegNames(16) = "VCOMMDE"     'Panel VCOM
                DefaultRegNames(17) = "VCOMCTL"    'IDRF1
                DefaultRegNames(18) = "VGMAX"    'IDRF2
                DefaultRegNames(19) = "MVCOM"    'IDRF3
                DefaultRegNames(20) = "IDRF"
                DefaultRegNames(21) = "DIMCTL"    'Tracktop
                DefaultRegNames(22) = "TREFDV"    'Tracktop
                DefaultRegNames(23) = "TMPOFF"    'Tracktop
                DefaultRegNames(24) = "TUPDAT"    'IDRF3
                DefaultRegNames(25) = "TEMPOUT"    'IDRF3
                DefaultRegNames(26) = "ANGPWRD"    'Panel AMP Trim
                DefaultRegNames(27) = "SYSPWRD"
                DefaultRegNames(28) = "TPMODE"
                DefaultRegNames(29) = "TPLNWTH"
                DefaultRegNames(30) = "TPCLSP"
                DefaultRegNames(31) = "TPRWSP"
                DefaultRegNames(32) = "TPCLR"
                DefaultRegNames(33) = "LUT_ADDR"
                DefaultRegNames(34) = "LUT_DATL"
                DefaultRegNames(35) = "LUT_DATH"
                DefaultRegNames(36) = "LUT_UPDT"
                DefaultRegNames(37) = "PUPCTL"     'Panel AMP Trim
                DefaultRegNames(38) = "V_BLANK"
                DefaultRegNames(39) = "H_BLANK"
                DefaultRegNames(40) = "V_OFFST"
                DefaultRegNames(41) = "H_DLY"
                DefaultRegNames(42) = "MISCTL"
                DefaultRegNames(43) = "CSCC0"     'Panel AMP Trim
                DefaultRegNames(44) = "CSCC1A"
                DefaultRegNames(45) = "CSCC1B"
                DefaultRegNames(46) = "CSCC2A"
                DefaultRegNames(47) = "CSCC2B"
                DefaultRegNames(48) = "CSCC3A"
                DefaultRegNames(49) = "CSCC3B"
                DefaultRegNames(50) = "CSCC4A"
                DefaultRegNames(51) = "CSCC4B"
                DefaultRegNames(52) = "CSCC5A"
                DefaultRegNames(53) = "CSCC5B"
                DefaultRegNames(54) = "RSV"
                DefaultRegNames(55) = "DIGTEST"
                ' Per their own comments, each pair stores the low byte first. Taken that way,
                ' DSVGA's values "58" at 56 and "02" at 57 combine to 0x0258, which is 600, and
                ' "20" at 58 with "03" at 59 give 0x0320, which is 800.
                DefaultRegNames(56) = "NOFLINEL"     'NOFLINEL (lower byte) 'Panel AMP Trim
                DefaultRegNames(57) = "NOFLINEH"     'NOFLINEH (upper byte)
                DefaultRegNames(58) = "NOFPXLL"     'NOFPXLL (lower byte)
                ' Last name set for DSVGA. Indices 60 to 66 stay empty, matching its values, which
                ' stop at 59.
                DefaultRegNames(59) = "NOFPXLH"     'NOFPXLH (upper byte)
        End Select
    End Sub
End Module
