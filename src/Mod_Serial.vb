''' <summary>
''' Builds a multi-page command for a display, sends it through SendData over the link held in
''' lngHandle_terminal, and waits briefly for a reply containing "OK!". It also computes and checks
''' 16-bit CRCs. Callers must set lngHandle_terminal and PagesToSend before calling SentToDisplay.
''' Generate_CRC and Check_CRC use the same shift-and-XOR scheme, with polynomial &amp;H8005 kept in
''' the upper 16 bits of a 32-bit accumulator.
''' </summary>
Module Mod_Serial
    Public lngHandle_terminal As String
    Public Address As Integer
    Public MobileFormClosed As Boolean = False
    Public digits As Integer
    ''' <summary>
    ''' Each row is one page, and SentToDisplay writes its columns in the order 2, 1, 0.
    ''' </summary>
    Public PagesToSend(,) As String
    Public Function SentToDisplay() As Boolean
        Dim lngBytesOut As Long
        Dim intBytesExpected As Integer
        Dim strRecd As String
        Dim t As DateTime
        Dim strCommand As String
        Dim strFullCommand As String

        intBytesExpected = 5
        strRecd = "0"
        strFullCommand = Chr(&H1) + "U" + Chr(&HAA) + Chr(&H0) + Chr(&HA1)
        strCommand = Chr(&H2)
        For iLoop As Integer = 0 To PagesToSend.GetUpperBound(0)
            ' Each page adds a 0x01 byte, the character "0", its three columns and a closing 0x00,
            ' so a page whose columns total 12 characters adds 15 characters.
            strCommand = strCommand + Chr(&H1) + strRecd + PagesToSend(iLoop, 2) + PagesToSend(iLoop, 1) + PagesToSend(iLoop, 0) + Chr(&H0)
        Next
        strCommand = strCommand + Chr(&H4)

        ' The length character counts only the 5 header bytes and the page block, not the four
        ' bytes prefixed here; one page of 12 characters gives 5 + (1 + 15 + 1) = 22.
        strFullCommand = Chr(&HCA) + Chr(&H0) + Chr(&H0) + Chr(&H0) + Chr(Len(strFullCommand) + Len(strCommand)) + strFullCommand

        If lngHandle_terminal Is Nothing Then
            SentToDisplay = False
            Exit Function
        Else
            Try
                Call SendData(lngHandle_terminal, strFullCommand)
                System.Threading.Thread.Sleep(100)
                Call SendData(lngHandle_terminal, strCommand)

                ' strRecd becomes a 5-character receive buffer, and reads are polled for up to 400
                ' ms with DoEvents keeping the UI responsive. Polling stops early once at least 5
                ' bytes are reported.
                strRecd = Space(intBytesExpected)
                t = DateTime.Now.AddMilliseconds(400)
                While DateTime.Now < t
                    Application.DoEvents()
                    FTDI_Describe = ReadData(lngHandle_terminal, strRecd, Len(strRecd), lngBytesOut)
                    If lngBytesOut >= intBytesExpected Then
                        Exit While
                    End If
                End While

                ' Only "OK!" in the buffer counts as success; a timeout, any other reply, or an
                ' exception while sending or reading gives False.
                If strRecd.Contains("OK!") Then
                    SentToDisplay = True
                Else
                    SentToDisplay = False
                End If
            Catch ex As Exception
                SentToDisplay = False
                Exit Function
            End Try

        End If
    End Function
    ''' <summary>
    ''' Odd-length input gets a leading zero byte, and the first word seeds the accumulator's upper
    ''' half. Each later word is ORed into the lower half and shifted 16 times, XORing the
    ''' polynomial whenever the top bit is set. Sixteen final shifts flush the last word, and a
    ''' 2-byte packet skips the main loop.
    ''' </summary>
    Public Function Generate_CRC(ByVal PacketWithCRC As String) As Integer
        ' Initial values...
        Dim lCrc As Integer, nLen As Integer
        Dim iXOR As UShort

        nLen = Len(PacketWithCRC)
        Const glCRC16POLYGEN As Integer = &H8005 << 16

        ' We use words so pad the beginning of odd length 
        ' buffers to simulate beginning the check with a word
        ' of zeros.  This is consistent with what the
        ' receiver expects...

        If (nLen Mod 2) = 1 Then
            PacketWithCRC = Chr(0) + PacketWithCRC
            nLen = nLen + 1
        End If

        Dim bytArray() As Char
        bytArray = PacketWithCRC.ToCharArray

        ' Get the first word for the crc init...
        lCrc = Asc(bytArray(0))
        lCrc <<= 8
        lCrc = lCrc Or Asc(bytArray(1))
        lCrc <<= 16

        ' Loop through, XORing the values in to get things going...
        For i As Integer = 2 To nLen - 2 Step 2
            iXOR = Asc(bytArray(i))
            iXOR <<= 8
            iXOR = iXOR Or Asc(bytArray(i + 1))
            lCrc = lCrc Or iXOR

            For j As Integer = 1 To 16
                If (lCrc And &H80000000) = &H80000000 Then
                    lCrc <<= 1
                    lCrc = lCrc Xor glCRC16POLYGEN
                Else
                    lCrc <<= 1
                End If
            Next j
        Next i

        For j As Integer = 1 To 16
            If (lCrc And &H80000000) = &H80000000 Then
                lCrc <<= 1
                lCrc = lCrc Xor glCRC16POLYGEN
            Else
                lCrc <<= 1
            End If
        Next j

        ' Integer >> is arithmetic, so the mask drops the sign bits copied down when the top bit
        ' is set.
        lCrc = lCrc >> 16
        lCrc = lCrc And &HFFFF

        Generate_CRC = lCrc
    End Function
    ''' <summary>
    ''' The last two characters within Len_received are taken as the received CRC, high byte first,
    ''' and the CRC is recomputed over everything before them. A Len_received of zero or longer than
    ''' the packet throws inside the Try and returns False.
    ''' </summary>
    Public Function Check_CRC(ByVal Packet As String, ByVal Len_received As Integer) As Boolean
        Const POLY As Integer = &H8005 << 16
        Dim iXOR As UShort
        Dim lCrc As UShort = 0
        Dim lCrc_Calculated As Integer
        Try

            ' Prepending the zero keeps the CRC bytes at the end and the words aligned as in
            ' Generate_CRC.
            If (Len_received Mod 2) = 1 Then
                Packet = Chr(0) + Packet
                Len_received = Len_received + 1
            End If

            Dim bytArray() As Char

            bytArray = Packet.ToCharArray
            ' Get the crc bytes from the message packet... 
            lCrc = Asc(bytArray(Len_received - 2))
            lCrc <<= 8
            lCrc = lCrc Or Asc(bytArray(Len_received - 1))

            ' Get the first word for the crc init...
            lCrc_Calculated = Asc(bytArray(0))
            lCrc_Calculated <<= 8
            lCrc_Calculated = lCrc_Calculated Or Asc(bytArray(1))
            lCrc_Calculated <<= 16

            ' The bound Len_received - 4 stops before the final word, which holds the CRC.
            For i As Integer = 2 To Len_received - 4 Step 2
                iXOR = Asc(bytArray(i))
                iXOR <<= 8
                iXOR = iXOR Or Asc(bytArray(i + 1))
                lCrc_Calculated = lCrc_Calculated Or iXOR
                For j As Integer = 1 To 16
                    If (lCrc_Calculated And &H80000000) = &H80000000 Then
                        lCrc_Calculated <<= 1
                        lCrc_Calculated = lCrc_Calculated Xor POLY
                    Else
                        lCrc_Calculated <<= 1
                    End If
                Next
            Next

            ' Do 16 shift/divide operations. XOR away...
            For j As Integer = 1 To 16
                If (lCrc_Calculated And &H80000000) = &H80000000 Then
                    lCrc_Calculated <<= 1
                    lCrc_Calculated = lCrc_Calculated Xor POLY
                Else
                    lCrc_Calculated <<= 1
                End If
            Next
            lCrc_Calculated = lCrc_Calculated >> 16
            lCrc_Calculated = lCrc_Calculated And &HFFFF
        Catch ex As Exception
            Check_CRC = False
            Exit Function
        End Try
        If lCrc_Calculated = lCrc Then
            Check_CRC = True
        Else
            Check_CRC = False
        End If
    End Function
    
End Module
