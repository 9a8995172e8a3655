Imports System.IO
Imports System.Text

''' <summary>
''' Table-driven CRC over bytes, text and files. The running value lives in _crc between calls, so
''' UpdateCrc calls chain until ResetCrc.
''' </summary>
Friend NotInheritable Class Crc32Calculator
    ''' <summary>
    ''' Running CRC register for this instance, shared by UpdateCrc, GetCrc and ResetCrc. It is
    ''' stored uncomplemented in a Long, and UpdateCrc keeps it within Int32 range once the first
    ''' byte is processed. Because the state is per instance, interleaving two separate checksums on
    ''' one object mixes their bytes into one value.
    ''' </summary>
    Private _crc As Long
    Private _tableReady As Boolean
    ''' <summary>
    ''' Lookup table of 256 entries, indexed by the low byte of _crc Xor the input byte. Within this
    ''' class it is filled only by InitTable from the constructor and is not written afterwards.
    ''' </summary>
    Private _crcTable As Long()

    ''' <summary>
    ''' _crc starts at 0 here, not the -1 that ResetCrc sets, so UpdateCrc on a new instance needs
    ''' ResetCrc first to match ComputeCrc.
    ''' </summary>
    Public Sub New()
        ' Long(255) allocates indices 0 through 255, which is exactly the range of index computed
        ' in UpdateCrc.
        _crcTable = New Long(255) {}
        ' Must run after the allocation above, since InitTable assigns entries by index into the
        ' existing array.
        InitTable()
    End Sub

    ''' <summary>
    ''' Folds each byte into _crc in array order and returns the complemented value through GetCrc.
    ''' The register is not complemented between calls, so ResetCrc followed by UpdateCrc(a) and
    ''' then UpdateCrc(b) gives the same result as ComputeCrc on the bytes of a followed by b.
    ''' </summary>
    Friend Function UpdateCrc(ByVal data As Byte()) As Integer
        Dim currentByte As Byte
        ' All working values are Long, so arithmetic on a negative _crc and the masked shift never
        ' overflow Int32 mid-step.
        Dim length, shifted, i, index, tableValue As Long
        ' A Nothing array or any error in the loop is swallowed, and the result then covers only
        ' the bytes already processed.
        Try
            ' An empty array has UBound -1, so length is 0 and the loop is skipped. For example,
            ' ComputeCrc of an empty array returns Not -1 = 0.
            length = UBound(data, 1) - LBound(data, 1) + 1
            ' The loop counts from 0 rather than from LBound. That matches the zero-based arrays
            ' VB creates, so data(0) through data(length - 1) covers every element.
            For i = 0 To length - 1
                ' The counter is a Long, so it is narrowed to Integer for the array index.
                currentByte = data(CInt(i))
                ' Int floors toward negative infinity, and the mask keeps the low 24 bits,
                ' together giving an unsigned 8-bit right shift of the 32-bit value. For example,
                ' with _crc = -1, Int(-1/256) = -1 and masking gives 16777215.
                shifted = CLng(Int(_crc / 256))
                shifted = shifted And 16777215L
                ' Index always lies in 0..255, the table's range.
                index = (_crc And 255L) Xor currentByte
                ' Worked step for the byte 255 with _crc = -1: index = 255 Xor 255 = 0, so
                ' tableValue = 0 and _crc becomes 16777215. GetCrc then returns Not 16777215 =
                ' -16777216, which is ComputeCrc of that single byte.
                tableValue = _crcTable(CInt(index))
                ' Both operands lie in Int32 range (table entries are signed 32-bit values), so
                ' _crc stays in that range and CInt in GetCrc cannot overflow.
                _crc = shifted Xor tableValue
            Next
        Catch ex As Exception
        End Try
        ' The value is read after the Try block, so a partial pass still returns a checksum rather
        ' than an error.
        Return GetCrc()
    End Function

    ''' <summary>
    ''' Encoding.Default is the system ANSI code page on .NET Framework, so the same text can
    ''' checksum differently on machines with other code pages.
    ''' </summary>
    Friend Function UpdateCrcText(ByVal text As String) As Integer
        ' Continues from the current register rather than resetting, unlike ComputeTextCrc. A
        ' Nothing text makes Encoding.GetBytes throw ArgumentNullException here, before
        ' UpdateCrc's Try block is entered, so the caller sees that exception.
        Return UpdateCrc(Encoding.Default.GetBytes(text))
    End Function

    ''' <summary>
    ''' Gives a result that does not depend on earlier calls on this instance.
    ''' </summary>
    Public Function ComputeCrc(ByVal data As Byte()) As Integer
        ' Resetting discards any chain of UpdateCrc calls in progress on this object, so do not
        ' call ComputeCrc in the middle of such a chain.
        ResetCrc()
        Return UpdateCrc(data)
    End Function

    ''' <summary>
    ''' Reads the whole file into memory. A file longer than Int32.MaxValue bytes makes CInt throw
    ''' OverflowException.
    ''' </summary>
    Friend Function ComputeFileCrc(ByVal path As String) As Integer
        Dim data As Byte()
        Dim result As Integer
        Dim reader As BinaryReader
        ' The stream is opened before Try, so a failed open has nothing to close.
        Dim stream As New FileStream(path, FileMode.Open, FileAccess.Read)
        Try
            ' The length comes from the file system, separately from the open stream.
            Dim info As New FileInfo(path)
            ' This value fixes how many bytes are requested from the reader.
            Dim length As Integer = CInt(info.Length)
            reader = New BinaryReader(stream)
            ' ReadBytes returns at most length bytes, and fewer if the stream ends first. The
            ' checksum then covers only the bytes actually read.
            data = reader.ReadBytes(length)
            ' ComputeCrc resets the register, so the file checksum is independent of earlier
            ' state. It also overwrites that state for any later UpdateCrc calls.
            result = ComputeCrc(data)
        Catch ex As Exception
            ' A bare Throw rethrows the same exception with its original stack, and the Finally
            ' block below still runs first.
            Throw
        Finally
            ' Closing in Finally releases the file handle whether hashing succeeded or threw.
            stream.Close()
        End Try
        ' Reached only when no exception escaped, so result always holds the value from ComputeCrc
        ' here.
        Return result
    End Function

    ''' <summary>
    ''' Equivalent to ResetCrc followed by UpdateCrcText, with the same Nothing behaviour from
    ''' GetBytes.
    ''' </summary>
    Friend Function ComputeTextCrc(ByVal text As String) As Integer
        Return ComputeCrc(Encoding.Default.GetBytes(text))
    End Function

    ''' <summary>
    ''' Reading does not change _crc, so GetCrc can be called between updates. Right after ResetCrc
    ''' it returns Not -1 = 0, while on a fresh instance, where _crc is 0, it returns -1.
    ''' </summary>
    Friend Function GetCrc() As Integer
        ' The final complement is applied on read only, so further UpdateCrc calls continue from
        ' the uncomplemented state.
        Return CInt(Not _crc)
    End Function

    ''' <summary>
    ''' Starts a new checksum chain. Call it before a series of UpdateCrc or UpdateCrcText calls.
    ''' </summary>
    Friend Sub ResetCrc()
        ' As a Long, -1 has every bit set. The first update masks the shifted value to 24 bits and
        ' Xors in a 32-bit entry, which brings _crc back into Int32 range.
        _crc = -1L
    End Sub

    ''' <summary>
    ''' Called only from the constructor. The entries are constants, so every instance holds an
    ''' identical table.
    ''' </summary>
    Private Sub InitTable()
        ' 256 entries, one per index value, each stored as a signed 32-bit value in a Long.
        _crcTable(0) = 0L
        _crcTable(1) = 1996959894L
        _crcTable(2) = -301047508L
        _crcTable(3) = -1727442502L
        _crcTable(4) = 124634137L
        _crcTable(5) = 1886057615L
        _crcTable(6) = -379345611L
        _crcTable(7) = -1637575261L
        _crcTable(8) = 249268274L
        _crcTable(9) = 2044508324L
        _crcTable(10) = -522852066L
        _crcTable(11) = -1747789432L
        _crcTable(12) = 162941995L
        _crcTable(13) = 2125561021L
        _crcTable(14) = -407360249L
        _crcTable(15) = -1866523247L
        _crcTable(16) = 498536548L
        _crcTable(17) = 1789927666L
        _crcTable(18) = -205950648L
        _crcTable(19) = -2067906082L
        _crcTable(20) = 450548861L
        _crcTable(21) = 1843258603L
        _crcTable(22) = -187386543L
        _crcTable(23) = -2083289657L
        _crcTable(24) = 325883990L
        _crcTable(25) = 1684777152L
        _crcTable(26) = -43845254L
        _crcTable(27) = -1973040660L
        _crcTable(28) = 335633487L
        _crcTable(29) = 1661365465L
        _crcTable(30) = -99664541L
        _crcTable(31) = -1928851979L
        _crcTable(32) = 997073096L
        _crcTable(33) = 1281953886L
        _crcTable(34) = -715111964L
        _crcTable(35) = -1570279054L
        _crcTable(36) = 1006888145L
        _crcTable(37) = 1258607687L
        _crcTable(38) = -770865667L
        _crcTable(39) = -1526024853L
        _crcTable(40) = 901097722L
        _crcTable(41) = 1119000684L
        _crcTable(42) = -608450090L
        _crcTable(43) = -1396901568L
        _crcTable(44) = 853044451L
        _crcTable(45) = 1172266101L
        _crcTable(46) = -589951537L
        _crcTable(47) = -1412350631L
        _crcTable(48) = 651767980L
        _crcTable(49) = 1373503546L
        _crcTable(50) = -925412992L
        _crcTable(51) = -1076862698L
        _crcTable(52) = 565507253L
        _crcTable(53) = 1454621731L
        _crcTable(54) = -809855591L
        _crcTable(55) = -1195530993L
        _crcTable(56) = 671266974L
        _crcTable(57) = 1594198024L
        _crcTable(58) = -972236366L
        _crcTable(59) = -1324619484L
        _crcTable(60) = 795835527L
        _crcTable(61) = 1483230225L
        _crcTable(62) = -1050600021L
        _crcTable(63) = -1234817731L
        _crcTable(64) = 1994146192L
        _crcTable(65) = 31158534L
        _crcTable(66) = -1731059524L
        _crcTable(67) = -271249366L
        _crcTable(68) = 1907459465L
        _crcTable(69) = 112637215L
        _crcTable(70) = -1614814043L
        _crcTable(71) = -390540237L
        _crcTable(72) = 2013776290L
        _crcTable(73) = 251722036L
        _crcTable(74) = -1777751922L
        _crcTable(75) = -519137256L
        _crcTable(76) = 2137656763L
        _crcTable(77) = 141376813L
        _crcTable(78) = -1855689577L
        _crcTable(79) = -429695999L
        _crcTable(80) = 1802195444L
        _crcTable(81) = 476864866L
        _crcTable(82) = -2056965928L
        _crcTable(83) = -228458418L
        _crcTable(84) = 1812370925L
        _crcTable(85) = 453092731L
        _crcTable(86) = -2113342271L
        _crcTable(87) = -183516073L
        _crcTable(88) = 1706088902L
        _crcTable(89) = 314042704L
        _crcTable(90) = -1950435094L
        _crcTable(91) = -54949764L
        _crcTable(92) = 1658658271L
        _crcTable(93) = 366619977L
        _crcTable(94) = -1932296973L
        _crcTable(95) = -69972891L
        _crcTable(96) = 1303535960L
        _crcTable(97) = 984961486L
        _crcTable(98) = -1547960204L
        _crcTable(99) = -725929758L
        _crcTable(100) = 1256170817L
        _crcTable(101) = 1037604311L
        _crcTable(102) = -1529756563L
        _crcTable(103) = -740887301L
        _crcTable(104) = 1131014506L
        _crcTable(105) = 879679996L
        _crcTable(106) = -1385723834L
        _crcTable(107) = -631195440L
        _crcTable(108) = 1141124467L
        _crcTable(109) = 855842277L
        _crcTable(110) = -1442165665L
        _crcTable(111) = -586318647L
        _crcTable(112) = 1342533948L
        _crcTable(113) = 654459306L
        _crcTable(114) = -1106571248L
        _crcTable(115) = -921952122L
        _crcTable(116) = 1466479909L
        _crcTable(117) = 544179635L
        _crcTable(118) = -1184443383L
        _crcTable(119) = -832445281L
        _crcTable(120) = 1591671054L
        _crcTable(121) = 702138776L
        _crcTable(122) = -1328506846L
        _crcTable(123) = -942167884L
        _crcTable(124) = 1504918807L
        _crcTable(125) = 783551873L
        _crcTable(126) = -1212326853L
        _crcTable(127) = -1061524307L
        _crcTable(128) = -306674912L
        _crcTable(129) = -1698712650L
        _crcTable(130) = 62317068L
        _crcTable(131) = 1957810842L
        _crcTable(132) = -355121351L
        _crcTable(133) = -1647151185L
        _crcTable(134) = 81470997L
        _crcTable(135) = 1943803523L
        _crcTable(136) = -480048366L
        _crcTable(137) = -1805370492L
        _crcTable(138) = 225274430L
        _crcTable(139) = 2053790376L
        _crcTable(140) = -468791541L
        _crcTable(141) = -1828061283L
        _crcTable(142) = 167816743L
        _crcTable(143) = 2097651377L
        _crcTable(144) = -267414716L
        _crcTable(145) = -2029476910L
        _crcTable(146) = 503444072L
        _crcTable(147) = 1762050814L
        _crcTable(148) = -144550051L
        _crcTable(149) = -2140837941L
        _crcTable(150) = 426522225L
        _crcTable(151) = 1852507879L
        _crcTable(152) = -19653770L
        _crcTable(153) = -1982649376L
        _crcTable(154) = 282753626L
        _crcTable(155) = 1742555852L
        _crcTable(156) = -105259153L
        _crcTable(157) = -1900089351L
        _crcTable(158) = 397917763L
        _crcTable(159) = 1622183637L
        _crcTable(160) = -690576408L
        _crcTable(161) = -1580100738L
        _crcTable(162) = 953729732L
        _crcTable(163) = 1340076626L
        _crcTable(164) = -776247311L
        _crcTable(165) = -1497606297L
        _crcTable(166) = 1068828381L
        _crcTable(167) = 1219638859L
        _crcTable(168) = -670225446L
        _crcTable(169) = -1358292148L
        _crcTable(170) = 906185462L
        _crcTable(171) = 1090812512L
        _crcTable(172) = -547295293L
        _crcTable(173) = -1469587627L
        _crcTable(174) = 829329135L
        _crcTable(175) = 1181335161L
        _crcTable(176) = -882789492L
        _crcTable(177) = -1134132454L
        _crcTable(178) = 628085408L
        _crcTable(179) = 1382605366L
        _crcTable(180) = -871598187L
        _crcTable(181) = -1156888829L
        _crcTable(182) = 570562233L
        _crcTable(183) = 1426400815L
        _crcTable(184) = -977650754L
        _crcTable(185) = -1296233688L
        _crcTable(186) = 733239954L
        _crcTable(187) = 1555261956L
        _crcTable(188) = -1026031705L
        _crcTable(189) = -1244606671L
        _crcTable(190) = 752459403L
        _crcTable(191) = 1541320221L
        _crcTable(192) = -1687895376L
        _crcTable(193) = -328994266L
        _crcTable(194) = 1969922972L
        _crcTable(195) = 40735498L
        _crcTable(196) = -1677130071L
        _crcTable(197) = -351390145L
        _crcTable(198) = 1913087877L
        _crcTable(199) = 83908371L
        _crcTable(200) = -1782625662L
        _crcTable(201) = -491226604L
        _crcTable(202) = 2075208622L
        _crcTable(203) = 213261112L
        _crcTable(204) = -1831694693L
        _crcTable(205) = -438977011L
        _crcTable(206) = 2094854071L
        _crcTable(207) = 198958881L
        _crcTable(208) = -2032938284L
        _crcTable(209) = -237706686L
        _crcTable(210) = 1759359992L
        _crcTable(211) = 534414190L
        _crcTable(212) = -2118248755L
        _crcTable(213) = -155638181L
        _crcTable(214) = 1873836001L
        _crcTable(215) = 414664567L
        _crcTable(216) = -2012718362L
        _crcTable(217) = -15766928L
        _crcTable(218) = 1711684554L
        _crcTable(219) = 285281116L
        _crcTable(220) = -1889165569L
        _crcTable(221) = -127750551L
        _crcTable(222) = 1634467795L
        _crcTable(223) = 376229701L
        _crcTable(224) = -1609899400L
        _crcTable(225) = -686959890L
        _crcTable(226) = 1308918612L
        _crcTable(227) = 956543938L
        _crcTable(228) = -1486412191L
        _crcTable(229) = -799009033L
        _crcTable(230) = 1231636301L
        _crcTable(231) = 1047427035L
        _crcTable(232) = -1362007478L
        _crcTable(233) = -640263460L
        _crcTable(234) = 1088359270L
        _crcTable(235) = 936918000L
        _crcTable(236) = -1447252397L
        _crcTable(237) = -558129467L
        _crcTable(238) = 1202900863L
        _crcTable(239) = 817233897L
        _crcTable(240) = -1111625188L
        _crcTable(241) = -893730166L
        _crcTable(242) = 1404277552L
        _crcTable(243) = 615818150L
        _crcTable(244) = -1160759803L
        _crcTable(245) = -841546093L
        _crcTable(246) = 1423857449L
        _crcTable(247) = 601450431L
        _crcTable(248) = -1285129682L
        _crcTable(249) = -1000256840L
        _crcTable(250) = 1567103746L
        _crcTable(251) = 711928724L
        _crcTable(252) = -1274298825L
        _crcTable(253) = -1022587231L
        _crcTable(254) = 1510334235L
        _crcTable(255) = 755167117L
        ' Set after the last of the 256 assignments, so it is True only once the whole table is
        ' filled.
        _tableReady = True
    End Sub
End Class
