''' <summary>Mod_Serial's public CRC-16 calls (polynomial &amp;H8005, start 0).</summary>
Public Class CrcTests
    ''' <summary>
    ''' Appends the CRC high byte first and then the low byte, the order that Check_CRC accepts
    ''' after the packet.
    ''' </summary>
    Private Shared Function WithCrc(packet As String) As String
        Dim crc = Generate_CRC(packet)
        Return packet & Chr(crc >> 8) & Chr(crc And &HFF)
    End Function

    <Fact>
    Public Sub GenerateCrcGivesTheCrc16OfThePacket()
        Assert.Equal(&HFEE8, Generate_CRC("123456789"))
    End Sub

    <Fact>
    Public Sub CheckCrcAcceptsAPacketFollowedByItsCrcAndRefusesOneChangedByte()
        Dim packet = WithCrc("ABCDEF")
        Assert.True(Check_CRC(packet, Len(packet)))
        ' Replacing the sixth character F with G while keeping the old CRC bytes must fail the
        ' check.
        Assert.False(Check_CRC("ABCDEG" & packet.Substring(6), Len(packet)))
    End Sub

    <Fact>
    Public Sub AnOddLengthPacketIsPaddedTheSameWayOnBothSides()
        Dim packet = WithCrc("ABCDE")
        ' A leading zero byte leaves the CRC unchanged, so the odd-length packet still passes
        ' Check_CRC.
        Assert.Equal(Generate_CRC(Chr(0) & "ABCDE"), Generate_CRC("ABCDE"))
        Assert.True(Check_CRC(packet, Len(packet)))
    End Sub

    <Fact>
    Public Sub CheckCrcOfAnEmptyPacketIsFalse()
        Assert.False(Check_CRC("", 0))
    End Sub
End Class
