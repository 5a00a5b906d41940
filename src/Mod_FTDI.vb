Module Mod_FTDI
    Public TotalDevices As Integer
    Public FTDI_Describe As String

    ''' <summary>
    ''' The FT_STATUS codes of FTDI's D2XX library. Its calls return one of these, and the
    ''' functions below hand on its name, "FT_OK" on success.
    ''' </summary>
    Public Enum FT_DEVICE
        FT_OK = 0
        FT_INVALID_HANDLE = 1
        FT_DEVICE_NOT_FOUND = 2
        FT_DEVICE_NOT_OPENED = 3
        FT_IO_ERROR = 4
        FT_INSUFFICIENT_RESOURCES = 5
        FT_INVALID_PARAMETER = 6
        FT_INVALID_BAUD_RATE = 7
        FT_DEVICE_NOT_OPENED_FOR_ERASE = 8
        FT_DEVICE_NOT_OPENED_FOR_WRITE = 9
        FT_FAILED_TO_WRITE_DEVICE = 10
        FT_EEPROM_READ_FAILED = 11
        FT_EEPROM_WRITE_FAILED = 12
        FT_EEPROM_ERASE_FAILED = 13
        FT_EEPROM_NOT_PRESENT = 14
        FT_EEPROM_NOT_PROGRAMMED = 15
        FT_INVALID_ARGS = 16
        FT_NOT_SUPPORTED = 17
        FT_OTHER_ERROR = 18
    End Enum

    ''' <summary>
    ''' Flags of FT_ListDevices: the number of devices only, or one device's description or serial
    ''' number by its index.
    ''' </summary>
    Public Enum EnumListDevices As Integer
        FTDI_LIST_BY_NUMBER_ONLY = &H80000000
        FTDI_LIST_BY_INDEX = &H40000000
        FTDI_OPEN_BY_SERIAL_NUMBER = 1
        FTDI_OPEN_BY_DESCRIPTION = 2
    End Enum

    Private Const FT_BITS_8 As Byte = 8
    Private Const FT_STOP_BITS_1 As Byte = 0
    Private Const FT_PARITY_NONE As Byte = 0

    ' ftd2xx.dll on Windows; Mono finds libftd2xx.so on LD_LIBRARY_PATH under the same name.
    Public Declare Function FT_GetQueueStatus Lib "ftd2xx.dll" (ByVal lngHandle As Integer, ByRef lngRxBytes As Integer) As FT_DEVICE
    Private Declare Function FT_ListDevicesCount Lib "ftd2xx.dll" Alias "FT_ListDevices" (ByRef lngNumberOfDevices As Integer, ByVal pvArg2 As IntPtr, ByVal lngFlags As Integer) As FT_DEVICE
    Private Declare Function FT_ListDevicesByIndex Lib "ftd2xx.dll" Alias "FT_ListDevices" (ByVal lngIndex As IntPtr, ByVal bytBuffer() As Byte, ByVal lngFlags As Integer) As FT_DEVICE
    Private Declare Function FT_Open Lib "ftd2xx.dll" (ByVal intDeviceNumber As Integer, ByRef lngHandle As IntPtr) As FT_DEVICE
    Private Declare Function FT_Close Lib "ftd2xx.dll" (ByVal lngHandle As Integer) As FT_DEVICE
    Private Declare Function FT_SetBaudRate Lib "ftd2xx.dll" (ByVal lngHandle As Integer, ByVal lngBaudRate As Integer) As FT_DEVICE
    Private Declare Function FT_SetDataCharacteristics Lib "ftd2xx.dll" (ByVal lngHandle As Integer, ByVal byWordLength As Byte, ByVal byStopBits As Byte, ByVal byParity As Byte) As FT_DEVICE
    Private Declare Function FT_SetTimeouts Lib "ftd2xx.dll" (ByVal lngHandle As Integer, ByVal lngReadTimeout As Integer, ByVal lngWriteTimeout As Integer) As FT_DEVICE
    Private Declare Function FT_Write Lib "ftd2xx.dll" (ByVal lngHandle As Integer, ByVal bytBuffer() As Byte, ByVal lngBufferSize As Integer, ByRef lngBytesWritten As Integer) As FT_DEVICE
    Private Declare Function FT_Read Lib "ftd2xx.dll" (ByVal lngHandle As Integer, ByVal bytBuffer() As Byte, ByVal lngBufferSize As Integer, ByRef lngBytesReturned As Integer) As FT_DEVICE

    Public Function GetTotalDevices(ByRef lngTotalDevices As Integer, ByVal lngFlags As EnumListDevices) As String
        GetTotalDevices = FT_ListDevicesCount(lngTotalDevices, IntPtr.Zero, lngFlags).ToString
    End Function

    Public Function GetDescription(ByVal intIndex As Integer, ByRef strDescription As String) As String
        GetDescription = ListByIndex(intIndex, EnumListDevices.FTDI_OPEN_BY_DESCRIPTION, strDescription)
    End Function

    Public Function GetSerialNumber(ByVal intIndex As Integer, ByRef strSerialNumber As String) As String
        GetSerialNumber = ListByIndex(intIndex, EnumListDevices.FTDI_OPEN_BY_SERIAL_NUMBER, strSerialNumber)
    End Function

    Private Function ListByIndex(ByVal intIndex As Integer, ByVal lngFlags As EnumListDevices, ByRef strText As String) As String
        Dim bytBuffer(63) As Byte
        ListByIndex = FT_ListDevicesByIndex(New IntPtr(intIndex), bytBuffer, EnumListDevices.FTDI_LIST_BY_INDEX Or lngFlags).ToString
        strText = BytesToText(bytBuffer, Array.IndexOf(bytBuffer, CByte(0)))
    End Function

    ''' <summary>
    ''' Opens the device once to set its baud rate, 8 data bits, 1 stop bit, no parity and the read
    ''' and write timeouts, which it keeps for the next open.
    ''' </summary>
    Public Function InitFTDI(ByVal intIndex As Integer, ByVal lngTimeout As Integer, ByVal lngBaudRate As Integer) As Boolean
        Dim lngHandle As IntPtr
        If FT_Open(intIndex, lngHandle) <> FT_DEVICE.FT_OK Then
            Return False
        End If
        InitFTDI = FT_SetBaudRate(lngHandle.ToInt32, lngBaudRate) = FT_DEVICE.FT_OK _
            AndAlso FT_SetDataCharacteristics(lngHandle.ToInt32, FT_BITS_8, FT_STOP_BITS_1, FT_PARITY_NONE) = FT_DEVICE.FT_OK _
            AndAlso FT_SetTimeouts(lngHandle.ToInt32, lngTimeout, lngTimeout) = FT_DEVICE.FT_OK
        FT_Close(lngHandle.ToInt32)
    End Function

    Public Function OpenDeviceNr(ByVal intIndex As Integer, ByRef strHandle As String) As String
        Dim lngHandle As IntPtr
        OpenDeviceNr = FT_Open(intIndex, lngHandle).ToString
        If OpenDeviceNr = "FT_OK" Then
            strHandle = lngHandle.ToString
        End If
    End Function

    ''' <summary>
    ''' Each character goes out as one byte by Asc, in the code page of the current culture, as
    ''' SentToDisplay builds its frame with Chr.
    ''' </summary>
    Public Function SendData(ByVal strHandle As String, ByVal strData As String) As String
        Dim bytData(Len(strData) - 1) As Byte
        Dim lngWritten As Integer
        For i As Integer = 0 To Len(strData) - 1
            bytData(i) = Asc(strData.Chars(i))
        Next
        SendData = FT_Write(CInt(strHandle), bytData, bytData.Length, lngWritten).ToString
    End Function

    ''' <summary>
    ''' Reads up to intCount bytes. The buffer is replaced only when some arrived.
    ''' </summary>
    Public Function ReadData(ByVal strHandle As String, ByRef strBuffer As String, ByVal intCount As Integer, ByRef lngBytesRead As Long) As String
        Dim bytData(intCount - 1) As Byte
        Dim lngRead As Integer
        ReadData = FT_Read(CInt(strHandle), bytData, intCount, lngRead).ToString
        lngBytesRead = lngRead
        If lngRead > 0 Then
            strBuffer = BytesToText(bytData, lngRead)
        End If
    End Function

    Public Function CloseDevice(ByVal strHandle As String) As String
        CloseDevice = FT_Close(CInt(strHandle)).ToString
    End Function

    Private Function BytesToText(ByVal bytData() As Byte, ByVal intCount As Integer) As String
        BytesToText = ""
        For i As Integer = 0 To intCount - 1
            BytesToText += Chr(bytData(i))
        Next
    End Function
End Module
