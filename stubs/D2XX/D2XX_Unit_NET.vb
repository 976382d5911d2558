' Stand-in for the FTDI D2XX driver (module D2XX_Unit_NET) and the MFM 3000 instrument behind it:
' the FT_* members the program calls, in the shapes its callers use, written from those callers.
' The device list, handles and receive queue are simulated here; the instrument that answers is
' MFM3000Simulator (MFM3000Simulator.vb).
Module D2XX_Unit_NET

    'Status values
    Friend Const FT_OK As Integer = 0
    Private Const FT_INVALID_HANDLE As Integer = 1
    Private Const FT_DEVICE_NOT_FOUND As Integer = 2
    Private Const FT_DEVICE_NOT_OPENED As Integer = 3

    'Flags and line settings
    Friend Const FT_OPEN_BY_SERIAL_NUMBER As Integer = 1
    Friend Const FT_PURGE_RX As Integer = 1
    Friend Const FT_PURGE_TX As Integer = 2
    Friend Const FT_BITS_8 As Byte = 8
    Friend Const FT_DATA_BITS_8 As Byte = 8
    Friend Const FT_STOP_BITS_1 As Byte = 0
    Friend Const FT_PARITY_NONE As Byte = 0
    Friend Const FT_FLOW_RTS_CTS As Integer = &H100
    Friend Const FT_XON As Byte = &H11
    Friend Const FT_XOFF As Byte = &H13
    Friend Const XON As Byte = 17
    Friend Const XOFF As Byte = 19

    'Shared variables of the callers
    Friend FT_Status As Integer
    Friend FT_CurrentHandle(3) As Integer
    Friend FT_RxQ_Bytes As Integer
    Friend FT_In_Buffer() As Byte
    Friend FT_Serial_Number As String

    'The one simulated device: its open handle (0 = closed) and the bytes waiting for the host
    Private mintOpenHandle As Integer
    Private mintLastHandle As Integer
    Private mlstRxQueue As New List(Of Byte)

    Friend Function FT_GetNumberOfDevices(ByRef intNumberOfDevices As Integer, ByVal strArg As String, ByVal intFlags As Integer) As Integer
        ' An empty FTSerial in the settings means no device is attached.
        intNumberOfDevices = If(MFM3000Simulator.FTSerial = "", 0, 1)
        Return FT_OK
    End Function

    ''' <summary>Writes the serial of the device at intIndex into strBuffer, ended by a NUL.</summary>
    Friend Function FT_GetDeviceString(ByVal intIndex As Integer, ByRef strBuffer As String, ByVal intFlags As Integer) As Integer
        If intIndex <> 0 Then Return FT_DEVICE_NOT_FOUND
        strBuffer = MFM3000Simulator.FTSerial & vbNullChar
        Return FT_OK
    End Function

    Friend Function FT_OpenBySerialNumber(ByVal strSerial As String, ByVal intFlags As Integer, ByRef intHandle As Integer) As Integer
        If strSerial <> MFM3000Simulator.FTSerial Then Return FT_DEVICE_NOT_FOUND
        ' Like the driver, a device already open on another handle cannot be opened again.
        If mintOpenHandle <> 0 Then Return FT_DEVICE_NOT_OPENED
        mintLastHandle = mintLastHandle + 1
        mintOpenHandle = mintLastHandle
        intHandle = mintOpenHandle
        Return FT_OK
    End Function

    Friend Function FT_Close(ByVal intHandle As Integer) As Integer
        If intHandle = 0 Or intHandle <> mintOpenHandle Then Return FT_INVALID_HANDLE
        mintOpenHandle = 0
        mlstRxQueue.Clear()
        Return FT_OK
    End Function

    Friend Function FT_ResetDevice(ByVal intHandle As Integer) As Integer
        Return FT_Purge(intHandle, FT_PURGE_RX Or FT_PURGE_TX)
    End Function

    Friend Function FT_Purge(ByVal intHandle As Integer, ByVal intMask As Integer) As Integer
        If intHandle = 0 Or intHandle <> mintOpenHandle Then Return FT_INVALID_HANDLE
        If (intMask And FT_PURGE_RX) <> 0 Then mlstRxQueue.Clear()
        If (intMask And FT_PURGE_TX) <> 0 Then MFM3000Simulator.ResetInput()
        Return FT_OK
    End Function

    Friend Function FT_SetBaudRate(ByVal intHandle As Integer, ByVal intBaudRate As Integer) As Integer
        Return CheckHandle(intHandle)
    End Function

    Friend Function FT_SetDataCharacteristics(ByVal intHandle As Integer, ByVal bytWordLength As Byte, ByVal bytStopBits As Byte, ByVal bytParity As Byte) As Integer
        Return CheckHandle(intHandle)
    End Function

    Friend Function FT_SetFlowControl(ByVal intHandle As Integer, ByVal intFlowControl As Integer, ByVal bytXon As Byte, ByVal bytXoff As Byte) As Integer
        Return CheckHandle(intHandle)
    End Function

    Friend Function FT_SetRts(ByVal intHandle As Integer) As Integer
        Return CheckHandle(intHandle)
    End Function

    Friend Function FT_SetDtr(ByVal intHandle As Integer) As Integer
        Return CheckHandle(intHandle)
    End Function

    ''' <summary>Hands the first intCount characters of strOutput to the instrument.</summary>
    Friend Function FT_Write_String(ByVal intHandle As Integer, ByVal strOutput As String, ByVal intCount As Integer, ByRef intWritten As Integer) As Integer
        Dim intLoop As Integer

        intWritten = 0
        If CheckHandle(intHandle) <> FT_OK Then Return FT_INVALID_HANDLE
        For intLoop = 1 To Math.Min(intCount, Len(strOutput))
            mlstRxQueue.AddRange(MFM3000Simulator.Receive(CByte(AscW(Mid(strOutput, intLoop, 1)) And 255)))
            intWritten = intWritten + 1
        Next intLoop
        Return FT_OK
    End Function

    Friend Function FT_GetQueueStatus(ByVal intHandle As Integer, ByRef intRxBytes As Integer) As Integer
        intRxBytes = 0
        If CheckHandle(intHandle) <> FT_OK Then Return FT_INVALID_HANDLE
        intRxBytes = mlstRxQueue.Count
        Return FT_OK
    End Function

    ''' <summary>Reads up to intCount queued bytes into strBuffer, one character per byte.</summary>
    Friend Function FT_Read_String(ByVal intHandle As Integer, ByRef strBuffer As String, ByVal intCount As Integer, ByRef intRead As Integer) As Integer
        Dim bytRead() As Byte = TakeBytes(intHandle, intCount)

        If bytRead Is Nothing Then Return FT_INVALID_HANDLE
        intRead = bytRead.Length
        strBuffer = New String(Array.ConvertAll(bytRead, Function(b As Byte) ChrW(b)))
        Return FT_OK
    End Function

    ''' <summary>
    ''' Reads up to intCount queued bytes into FT_In_Buffer; the caller passes FT_In_Buffer(0).
    ''' </summary>
    Friend Function FT_Read_Bytes(ByVal intHandle As Integer, ByRef bytFirst As Byte, ByVal intCount As Integer, ByRef intRead As Integer) As Integer
        Dim bytRead() As Byte = TakeBytes(intHandle, intCount)

        If bytRead Is Nothing Then Return FT_INVALID_HANDLE
        intRead = bytRead.Length
        If FT_In_Buffer Is Nothing OrElse FT_In_Buffer.Length < intRead Then ReDim FT_In_Buffer(intRead)
        Array.Copy(bytRead, FT_In_Buffer, intRead)
        If intRead > 0 Then bytFirst = bytRead(0)
        Return FT_OK
    End Function

    Private Function TakeBytes(ByVal intHandle As Integer, ByVal intCount As Integer) As Byte()
        Dim bytRead() As Byte

        If CheckHandle(intHandle) <> FT_OK Then Return Nothing
        intCount = Math.Max(0, Math.Min(intCount, mlstRxQueue.Count))
        bytRead = mlstRxQueue.GetRange(0, intCount).ToArray()
        mlstRxQueue.RemoveRange(0, intCount)
        Return bytRead
    End Function

    Private Function CheckHandle(ByVal intHandle As Integer) As Integer
        If intHandle = 0 Or intHandle <> mintOpenHandle Then Return FT_INVALID_HANDLE
        Return FT_OK
    End Function

End Module
