' Stand-in for the FTDI D2XX driver and the MFM 3000 instrument behind it: this is the instrument.
' It answers the program's protocol (STX cmd ddd ETX frames, ACK/NAK/CAN, XMODEM-CRC spectra) with
' frames computed from its state. The state comes from a settings file of key=value lines, named
' by the environment variable MFM_SIMULATOR or else MFMSimulator.txt in the application folder;
' without a file the defaults below hold. Keys: FTSerial, InstrumentType, SerialNo, Standard,
' LowFreq, HighFreq, Zoom, RMS, Frequency, Harmonic, MeasureSeconds, BadPacket, Refuse, and one
' Stored=yyyyMMddHHmmss,standard,rms,frequency line per spectrum held in memory.
Imports System.Globalization

Friend Class MFM3000Simulator

    Friend Structure HeldSpectrum
        Dim MeasDate As Date
        Dim Standard As Integer
        Dim RMS As Double
        Dim Frequency As Double
    End Structure

    'State (changeable in memory)
    Friend Shared FTSerial As String
    Friend Shared InstrumentType As Integer
    Friend Shared SerialNo As Integer
    Friend Shared Standard As Integer            'band standard 1..5 of a measurement
    Friend Shared LowFreq As Integer             'band limits in Hz
    Friend Shared HighFreq As Integer
    Friend Shared Zoom As Integer                'zoom mode 0..4
    Friend Shared RMS As Double                  'field level: nT (standard 1) or weighted %
    Friend Shared Frequency As Double            'fundamental of the field, Hz
    Friend Shared Harmonic As Double             'third harmonic relative to the fundamental
    Friend Shared MeasureSeconds As Double       'measuring time after :SYST:START (CAN meanwhile)
    Friend Shared BadPacket As Integer           'XMODEM packet sent first with a wrong CRC (0 = none)
    Friend Shared Refuse As String               'commands answered with NAK, comma separated
    Friend Shared Stored As New List(Of HeldSpectrum)

    'Protocol state
    Private Shared mstrFrame As String           'Nothing outside STX..ETX
    Private Shared mdateStart As Date            'start of the last measurement
    Private Shared mflagMeasured As Boolean
    Private Shared mstrXmodemType As String      'HIGH or LOW while a transfer is on, else Nothing
    Private Shared mintPacketNo As Integer       '0 = waiting for "C", count + 1 = EOT sent
    Private Shared mflagBadSent As Boolean

    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    Shared Sub New()
        Dim strFile As String = Environment.GetEnvironmentVariable("MFM_SIMULATOR")

        If String.IsNullOrEmpty(strFile) Then strFile = IO.Path.Combine(Application.StartupPath, "MFMSimulator.txt")
        LoadSettings(strFile)
    End Sub

    ''' <summary>Sets the defaults, then the keys of strFile if it exists.</summary>
    Friend Shared Sub LoadSettings(ByVal strFile As String)
        Dim strKey As String
        Dim strValue As String
        Dim intPos As Integer

        FTSerial = "MFM3000B" : InstrumentType = 3000 : SerialNo = 1234
        Standard = 1 : LowFreq = 5 : HighFreq = 400000 : Zoom = 0
        RMS = 250 : Frequency = 50 : Harmonic = 0.2 : MeasureSeconds = 3
        BadPacket = 0 : Refuse = ""
        Stored.Clear()
        mflagMeasured = False
        mstrXmodemType = Nothing
        mstrFrame = Nothing

        If IO.File.Exists(strFile) Then
            For Each strLine As String In IO.File.ReadAllLines(strFile)
                intPos = InStr(strLine, "=")
                If intPos > 1 And Not strLine.TrimStart().StartsWith("#") Then
                    strKey = Trim(Left(strLine, intPos - 1)).ToUpperInvariant()
                    strValue = Trim(Mid(strLine, intPos + 1))
                    Select Case strKey
                        Case "FTSERIAL" : FTSerial = strValue
                        Case "INSTRUMENTTYPE" : InstrumentType = CInt(strValue)
                        Case "SERIALNO" : SerialNo = CInt(strValue)
                        Case "STANDARD" : Standard = CInt(strValue)
                        Case "LOWFREQ" : LowFreq = CInt(strValue)
                        Case "HIGHFREQ" : HighFreq = CInt(strValue)
                        Case "ZOOM" : Zoom = CInt(strValue)
                        Case "RMS" : RMS = Double.Parse(strValue, Inv)
                        Case "FREQUENCY" : Frequency = Double.Parse(strValue, Inv)
                        Case "HARMONIC" : Harmonic = Double.Parse(strValue, Inv)
                        Case "MEASURESECONDS" : MeasureSeconds = Double.Parse(strValue, Inv)
                        Case "BADPACKET" : BadPacket = CInt(strValue)
                        Case "REFUSE" : Refuse = strValue
                        Case "STORED" : AddStored(strValue)
                    End Select
                End If
            Next
        Else
            ' With no file the memory holds three spectra.
            AddStored("20240115100000,1,120,50")
            AddStored("20240115110000,1,250,60")
            AddStored("20240115120000,1,480,16.7")
        End If
    End Sub

    Friend Shared Sub AddStored(ByVal strValue As String)
        Dim strPart() As String = strValue.Split(","c)
        Dim spcNew As HeldSpectrum

        spcNew.MeasDate = Date.ParseExact(Trim(strPart(0)), "yyyyMMddHHmmss", Inv)
        spcNew.Standard = CInt(strPart(1))
        spcNew.RMS = Double.Parse(strPart(2), Inv)
        spcNew.Frequency = Double.Parse(strPart(3), Inv)
        Stored.Add(spcNew)
    End Sub

    ''' <summary>Forgets a partly received command frame (purge or reset of the port).</summary>
    Friend Shared Sub ResetInput()
        mstrFrame = Nothing
    End Sub

    ''' <summary>Takes one byte from the host and returns the bytes the instrument sends back.</summary>
    Friend Shared Function Receive(ByVal bytIn As Byte) As Byte()
        If bytIn = 2 Then
            mstrFrame = ""
            mstrXmodemType = Nothing
        ElseIf mstrFrame IsNot Nothing Then
            If bytIn = 3 Then
                Dim strFrame As String = mstrFrame
                mstrFrame = Nothing
                Return Command(strFrame)
            End If
            mstrFrame = mstrFrame & ChrW(bytIn)
        ElseIf mstrXmodemType IsNot Nothing Then
            Return Xmodem(bytIn)
        End If
        Return New Byte() {}
    End Function

#Region "Commands"

    Private Shared Function Command(ByVal strFrame As String) As Byte()
        Dim strCommand As String
        Dim intNo As Integer
        Dim flagBusy As Boolean = mflagMeasured And (Now - mdateStart).TotalSeconds < MeasureSeconds

        ' A frame is the command followed by its checksum in three digits.
        If Len(strFrame) < 4 OrElse Not IsNumeric(Right(strFrame, 3)) Then Return New Byte() {21}
        strCommand = Left(strFrame, Len(strFrame) - 3)
        If CInt(Right(strFrame, 3)) <> Checksum(strCommand) Then Return New Byte() {21}
        If Array.IndexOf(Refuse.Split(","c), strCommand) >= 0 Then Return New Byte() {21}

        Select Case strCommand
            Case ":SYST:CONFIG?"
                Return Frame(":SYST:CONFIG=" & InstrumentType & ";" & SerialNo & ";0;0;0;" & Stored.Count & ";0;0;0;0;")
            Case ":STAT:SYST?"
                Return Frame(":STAT:SYST=0;0;0;" & Stored.Count & ";0;")
        End Select

        ' While a measurement runs the other commands are answered with CAN (busy).
        If flagBusy Then Return New Byte() {24}

        Select Case strCommand
            Case ":SYST:START"
                mdateStart = Now
                mflagMeasured = True
                Return New Byte() {6}
            Case ":FETC:SPECT:COMP?"
                If Not mflagMeasured Then mdateStart = Now
                Return Frame(":FETC:SPECT:COMP=" & SpectrumText(mdateStart, Standard, RMS, Frequency))
            Case ":SYST:ERASE;"
                Stored.Clear()
                Return New Byte() {6}
            Case ":FETC:SPECT:HIGH?;", ":FETC:SPECT:LOW?;"
                mstrXmodemType = Mid(strCommand, 13, Len(strCommand) - 14)
                mintPacketNo = 0
                mflagBadSent = False
                Return New Byte() {6}
        End Select

        If strCommand.StartsWith(":FETC:SPECT:STOR?") And strCommand.EndsWith(";") Then
            If Integer.TryParse(Mid(strCommand, 18, Len(strCommand) - 18), intNo) AndAlso intNo >= 1 And intNo <= Stored.Count Then
                With Stored(intNo - 1)
                    Return Frame(":FETC:SPECT:STOR=" & SpectrumText(.MeasDate, .Standard, .RMS, .Frequency))
                End With
            End If
        End If
        Return New Byte() {21}
    End Function

    ''' <summary>Sum of the character codes mod 256, as the program's Checksum.</summary>
    Friend Shared Function Checksum(ByVal strText As String) As Integer
        Dim intSum As Integer = 0

        For Each chrOne As Char In strText
            intSum = (intSum + AscW(chrOne)) Mod 256
        Next
        Return intSum
    End Function

    Private Shared Function Frame(ByVal strPayload As String) As Byte()
        Dim strFrame As String = ChrW(2) & strPayload & Checksum(strPayload).ToString("000") & ChrW(3)

        Return Array.ConvertAll(strFrame.ToCharArray(), Function(c As Char) CByte(AscW(c)))
    End Function

#End Region

#Region "Field"

    ''' <summary>Lines of the field: the fundamental and its third harmonic, RMS together.</summary>
    Private Shared Sub FieldLines(ByVal dblRMS As Double, ByVal dblFreq As Double, ByRef dblAmp() As Double, ByRef dblLineFreq() As Double)
        Dim dblFirst As Double = dblRMS / Math.Sqrt(1 + Harmonic * Harmonic)

        dblAmp = New Double() {dblFirst, dblFirst * Harmonic}
        dblLineFreq = New Double() {dblFreq, 3 * dblFreq}
    End Sub

    ''' <summary>Noise floor at point k: a twentieth of the level, with a ripple.</summary>
    Private Shared Function Floor(ByVal dblRMS As Double, ByVal k As Integer) As Double
        Return dblRMS / 20 * (0.75 + 0.25 * Math.Sin(0.7 * k))
    End Function

    ''' <summary>Frequency of bin k (1..295) in a zoom mode, as the spectrum graph draws it.</summary>
    Private Shared Function BinFrequency(ByVal intZoom As Integer, ByVal k As Integer) As Double
        Select Case intZoom
            Case 1 : Return 5 + (k - 1) / 295 * 395
            Case 2 : Return 100 * 10 ^ ((k - 1) / 183.5)
            Case 3 : Return 1000 * 10 ^ ((k - 1) / 183.5)
            Case 4 : Return 10000 * 10 ^ ((k - 1) / 183.5)
            Case Else : Return 5 * 10 ^ ((k - 1) / 59.96)
        End Select
    End Function

    ''' <summary>
    ''' The fields after "=" of a COMP or STOR reply: date; 0; standard; low; high; zoom; RMS; high
    ''' value; its frequency; second value; its frequency; 295 bins of two hex digits;
    ''' </summary>
    Private Shared Function SpectrumText(ByVal dateMeas As Date, ByVal intStandard As Integer, ByVal dblRMS As Double, ByVal dblFreq As Double) As String
        Dim dblAmp() As Double = Nothing
        Dim dblLineFreq() As Double = Nothing
        Dim dblBin(295) As Double
        Dim dblSum As Double = 0
        Dim intFirst As Integer = -1
        Dim intSecond As Integer = -1
        Dim intLine As Integer
        Dim k As Integer
        Dim intNearest As Integer
        Dim intValue As Integer
        Dim sbText As New Text.StringBuilder

        FieldLines(dblRMS, dblFreq, dblAmp, dblLineFreq)
        For k = 1 To 295
            dblBin(k) = Floor(dblRMS, k) ^ 2
        Next
        For intLine = 0 To dblAmp.Length - 1
            ' RMS, highest and second value count the lines inside the band limits.
            If dblAmp(intLine) > 0 And dblLineFreq(intLine) >= LowFreq And dblLineFreq(intLine) <= HighFreq Then
                dblSum = dblSum + dblAmp(intLine) ^ 2
                If intFirst < 0 OrElse dblAmp(intLine) > dblAmp(intFirst) Then
                    intSecond = intFirst
                    intFirst = intLine
                ElseIf intSecond < 0 OrElse dblAmp(intLine) > dblAmp(intSecond) Then
                    intSecond = intLine
                End If
            End If
            ' A line inside the range of the zoom mode lands in its nearest bin.
            If dblLineFreq(intLine) >= BinFrequency(Zoom, 1) * 0.99 And dblLineFreq(intLine) <= BinFrequency(Zoom, 295) * 1.01 Then
                intNearest = 1
                For k = 2 To 295
                    If Math.Abs(Math.Log(BinFrequency(Zoom, k) / dblLineFreq(intLine))) < Math.Abs(Math.Log(BinFrequency(Zoom, intNearest) / dblLineFreq(intLine))) Then intNearest = k
                Next
                dblBin(intNearest) = dblBin(intNearest) + dblAmp(intLine) ^ 2
            End If
        Next

        sbText.Append(dateMeas.ToString("yyyyMMddHHmmss", Inv) & ";0;" & intStandard & ";" & LowFreq & ";" & HighFreq & ";" & Zoom & ";")
        sbText.Append(Math.Sqrt(dblSum).ToString("0.0##", Inv) & ";")
        sbText.Append(If(intFirst < 0, "0;0", dblAmp(intFirst).ToString("0.0##", Inv) & ";" & dblLineFreq(intFirst).ToString("0.0#", Inv)) & ";")
        sbText.Append(If(intSecond < 0, "0;0", dblAmp(intSecond).ToString("0.0##", Inv) & ";" & dblLineFreq(intSecond).ToString("0.0#", Inv)) & ";")
        For k = 1 To 295
            ' 23 steps a decade above 10 nT (standard 1) or 0.01 % (the weighted standards).
            intValue = CInt(Math.Round(23 * Math.Log10(Math.Max(0.000001, Math.Sqrt(dblBin(k))) / If(intStandard = 1, 10, 0.01))))
            sbText.Append(Math.Max(0, Math.Min(255, intValue)).ToString("X2"))
        Next
        sbText.Append(";")
        Return sbText.ToString()
    End Function

#End Region

#Region "XMODEM"

    ''' <summary>Answers "C", ACK, NAK and CAN during a HIGH or LOW spectrum transfer.</summary>
    Private Shared Function Xmodem(ByVal bytIn As Byte) As Byte()
        Dim intCount As Integer = If(mstrXmodemType = "HIGH", 256, 75)

        If bytIn = 24 Then
            mstrXmodemType = Nothing
        ElseIf mintPacketNo = 0 Then
            If bytIn = AscW("C"c) Then
                mintPacketNo = 1
                Return Packet(mintPacketNo)
            End If
        ElseIf bytIn = 6 Or bytIn = 21 Then
            ' ACK moves on, NAK repeats the packet (or the EOT).
            If bytIn = 6 Then mintPacketNo = mintPacketNo + 1
            If mintPacketNo <= intCount Then Return Packet(mintPacketNo)
            If mintPacketNo = intCount + 1 Then Return New Byte() {4}
            mstrXmodemType = Nothing
        End If
        Return New Byte() {}
    End Function

    ''' <summary>
    ''' SOH, packet number mod 256, its complement, 32 points as little-endian Single (value times
    ''' 100), CRC-16/XMODEM high byte then low byte.
    ''' </summary>
    Private Shared Function Packet(ByVal intNo As Integer) As Byte()
        Dim bytPacket(132) As Byte
        Dim dblAmp() As Double = Nothing
        Dim dblLineFreq() As Double = Nothing
        Dim dblStep As Double = If(mstrXmodemType = "HIGH", 1000000.0 / 16384, 96000.0 / 7 / 16384)
        Dim dblPoint As Double
        Dim intPoint As Integer
        Dim intLine As Integer
        Dim intCRC As Integer = 0
        Dim k As Integer

        FieldLines(RMS, Frequency, dblAmp, dblLineFreq)
        bytPacket(0) = 1
        bytPacket(1) = CByte(intNo Mod 256)
        bytPacket(2) = CByte(255 - intNo Mod 256)
        For k = 0 To 31
            intPoint = (intNo - 1) * 32 + k
            dblPoint = Floor(RMS, intPoint) ^ 2
            For intLine = 0 To dblAmp.Length - 1
                If Math.Abs(intPoint * dblStep - dblLineFreq(intLine)) <= dblStep / 2 Then dblPoint = dblPoint + dblAmp(intLine) ^ 2
            Next
            BitConverter.GetBytes(CSng(Math.Sqrt(dblPoint) * 100)).CopyTo(bytPacket, 3 + 4 * k)
        Next
        For k = 3 To 130
            intCRC = intCRC Xor (CInt(bytPacket(k)) << 8)
            For intBit As Integer = 1 To 8
                intCRC = If((intCRC And &H8000) <> 0, ((intCRC << 1) Xor &H1021) And &HFFFF, (intCRC << 1) And &HFFFF)
            Next
        Next
        bytPacket(131) = CByte(intCRC >> 8)
        bytPacket(132) = CByte(intCRC And 255)
        ' The packet named by BadPacket goes out once with a wrong CRC.
        If intNo = BadPacket And Not mflagBadSent Then
            mflagBadSent = True
            bytPacket(132) = CByte(bytPacket(132) Xor 255)
        End If
        Return bytPacket
    End Function

#End Region

End Class
