' Downloads the spectra stored on a measuring device over an FTDI D2XX USB link, then sends the
' device an erase command. FetchInit sends a status query and resets the state. Each later
' FetchTimer call first drains received bytes through CommunicationTimer, which joins STX/ETX
' frames, checks the three-digit checksum and passes payloads to ReadStorageHandlerMessage. That
' parser sets mintCount and advances mintSpectrumNo. FetchTimer reads those fields to choose the
' next step: query status again, request the next spectrum, write the file, erase, or finish. The
' shared gflagUSBSend flag allows one outstanding request; it is set after each send and cleared
' on a reply or after five silent seconds.
Option Strict Off
Option Explicit On 
Friend Class clsMFMStorageFetch

  Private Const ClassName As String = "clsMFMStorageFetch" ' Name of the Class module for Error handling

  Private mflagFetchActive As Boolean 'True = fetch phase is active
  ''' <summary>
  ''' Set once all spectra have been received and written to file; an ACK handled in
  ''' CommunicationTimer clears it again.
  ''' </summary>
  Private mflagReceiveFinished As Boolean
  ''' <summary>
  ''' Set after the erase command has gone out; the next FetchTimer call with no pending send then
  ''' ends the fetch.
  ''' </summary>
  Private mflagReceiveCompleted As Boolean
  ''' <summary>
  ''' Next spectrum to request: -1 while waiting for the status reply, 1 to mintCount while loading,
  ''' mintCount + 1 once every spectrum has been parsed.
  ''' </summary>
  Private mintSpectrumNo As Integer
  ''' <summary>
  ''' Indexed by gintCurrentDeviceNo, so device numbers 0 to 3 fit; it holds only the focus field of
  ''' the last parsed spectrum.
  ''' </summary>
  Private mintFocus(3) As Integer
  ''' <summary>
  ''' Stored spectrum count from the status reply: -1 unknown, 0 none, otherwise the last spectrum
  ''' number to request.
  ''' </summary>
  Private mintCount As Integer

  Private mstrStatusText As String
  ''' <summary>
  ''' Receive buffer kept between CommunicationTimer calls, so a frame split over several reads is
  ''' joined before parsing.
  ''' </summary>
  Private mstrUSBRec As String

  ''' <summary>
  ''' FetchInit sets this, and FetchTimer clears it after the erase has gone out or when the device
  ''' reports no stored values.
  ''' </summary>
  Friend Property InProgress() As Boolean
    Get
      InProgress = mflagFetchActive
    End Get
    Set(ByVal Value As Boolean)
      mflagFetchActive = Value
    End Set
  End Property


  Friend Property CurrentSpectrumNo() As Integer
    Get
      CurrentSpectrumNo = mintSpectrumNo

    End Get
    Set(ByVal Value As Integer)
      mintSpectrumNo = Value
    End Set
  End Property

  Friend Property StoredSpectrumCount() As Integer
    Get
      StoredSpectrumCount = mintCount

    End Get
    Set(ByVal Value As Integer)
      mintCount = Value

    End Set
  End Property

  Friend Property StatusText() As String
    Get
      StatusText = mstrStatusText
    End Get
    Set(ByVal Value As String)
      mstrStatusText = Value
    End Set
  End Property


  ''' <summary>
  ''' Without a licence it only shows the message and returns, leaving every field, including
  ''' InProgress, unchanged.
  ''' </summary>
  Friend Sub FetchInit()

    Const ConstStorage As String = ":STAT:SYST?"
    Dim strStringSend As String
    Dim strCommand As String

    If gflagDeviceLicence = False Then
      Call LicenceMessage()
      Exit Sub
    End If

    strCommand = ConstStorage
    ' If the open fails nothing is sent, but the state below is still reset, so FetchTimer's first
    ' branch retries the status query.
    If OpenUSBDevice(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
      ' Frame layout used for every request: STX, command text, checksum as three decimal digits
      ' (a checksum of 7 gives "007"), ETX.
      strStringSend = Chr(STX) & strCommand & Format(Checksum(strCommand), "000") & Chr(ETX)
      MFMSendString(strStringSend)
      ' Marks a request as outstanding; FetchTimer sends nothing new until CommunicationTimer
      ' clears this on a reply or timeout.
      gflagUSBSend = True
    End If

    ' -1 means the status reply has not arrived yet. FetchTimer repeats the status query until
    ' ReadStorageHandlerMessage sets the count and starts at spectrum 1.
    mintCount = -1

    mintSpectrumNo = -1

    mflagFetchActive = True
    mflagReceiveFinished = False
    mflagReceiveCompleted = False

    CommLogWrite(Now.ToString & " " & "Loading...")
    mstrStatusText = "Loading..."

  End Sub

  ''' <summary>
  ''' Advances the fetch by at most one step per call, after processing any received bytes, so it
  ''' has to be called repeatedly until InProgress turns False.
  ''' </summary>
  Friend Sub FetchTimer()
    Const stringLoading As String = ":FETC:SPECT:STOR?"
    Const stringStatus As String = ":STAT:SYST?"

    Dim strStringSend As String

    ' Runs first, so a reply that arrived since the last call updates mintCount, mintSpectrumNo
    ' and gflagUSBSend before the decisions below.
    Call CommunicationTimer()

    ' The status reply has not been handled yet and none is pending, so the query is sent again.
    If mintSpectrumNo = -1 Then
      If gflagUSBSend = False Then
        If OpenUSBDevice(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
          MFMSendString(Chr(STX) & stringStatus & Format(Checksum(stringStatus), "000") & Chr(ETX))
          gflagUSBSend = True
        End If
      End If
      Exit Sub
    End If


    ' With a known count, successive calls run these steps in order: request spectra 1 to
    ' mintCount, write the file, send the erase, then finish.
    If mintCount > 0 Then
      ' Example: with mintCount = 3, spectra 1, 2 and 3 are requested one per reply; after the
      ' third reply mintSpectrumNo is 4 and the next branch runs.
      If mintSpectrumNo > 0 And mintSpectrumNo <= mintCount And gflagUSBSend = False Then

        ' The request carries the spectrum number, e.g. ":FETC:SPECT:STOR?2;" for the second one.
        strStringSend = stringLoading & mintSpectrumNo.ToString & ";"
        If OpenUSBDevice(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
          MFMSendString(Chr(STX) & strStringSend & Format(Checksum(strStringSend), "000") & Chr(ETX))
          gflagUSBSend = True
        End If

        Exit Sub
      End If

      ' Runs once per fetch, because the flags set below keep it from matching again.
      If mintSpectrumNo > mintCount And mflagReceiveFinished = False And mflagReceiveCompleted = False Then

        '******************************************
        ' hier die Spektren einlesen, testen und weiter verarbeiten
        StoredMeasurementFileWrite(mintCount)

        CommLogWrite(Now.ToString & " " & "Loading done!")
        mstrStatusText = "Loading done!"

        ' The erase branch then runs on the next call, not in this one.
        mflagReceiveFinished = True
        Exit Sub


      End If

      'clear the Storage of the mfm3000 to save the mesurements on the harddrive
      If mflagReceiveFinished = True And mflagReceiveCompleted = False And gflagUSBSend = False Then
        strStringSend = ":SYST:ERASE;" 'clear the storage
        If OpenUSBDevice(gstrUSBDeviceName(gintCurrentDeviceNo), 115000) Then
          MFMSendString(Chr(STX) & strStringSend & Format(Checksum(strStringSend), "000") & Chr(ETX))
          gflagUSBSend = True
        End If
        ' The send flag is dropped right away, so the finishing branch does not wait for a reply
        ' to the erase and runs on the next call.
        gflagUSBSend = False
        mflagReceiveCompleted = True
        Exit Sub
      End If

      If mflagReceiveCompleted = True And gflagUSBSend = False Then
        ' With the count at -1 and mintSpectrumNo above it, later calls match no branch and do
        ' nothing.
        mintCount = -1
        mflagFetchActive = False
      End If

      Exit Sub
    End If

    ' A zero count from the status reply ends the fetch at once; no spectrum is requested and
    ' nothing is erased.
    If mintCount = 0 Then
      mstrStatusText = "No stored values!"
      mflagFetchActive = False
    End If

  End Sub


  ''' <summary>
  ''' Reads whatever the USB receive queue holds and appends it to mstrUSBRec. Once a complete frame
  ''' or a control byte is present, it dispatches it and clears gflagUSBSend so the next request can
  ''' go out.
  ''' </summary>
  Private Sub CommunicationTimer()
    Dim ThisChar As Byte
    Dim pstrStringRec As String
    Dim lngBytesRead As Integer
    Dim STXpos, ETXpos As Integer
    Dim intStep As Integer

    Const cProcedure As String = "clsMFMStorageFetch_CommunicationTimer"


    intStep = 0

    Try

      ' A handle of zero, as the error branches below leave it, means there is nothing to read.
      If D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo) = 0 Then Exit Sub

      intStep = 1
      'still something in the RX-Buffer?
      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_GetQueueStatus(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo), D2XX_Unit_NET.FT_RxQ_Bytes)

      intStep = 2
      If D2XX_Unit_NET.FT_Status <> D2XX_Unit_NET.FT_OK Then
        ErrorLogWrite(cProcedure, "FT_GetQueueStatus error " & D2XX_Unit_NET.FT_Status.ToString)
        ' Zeroing the handle makes later calls return at the check above.
        D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo) = 0
        Exit Sub
      End If

      intStep = 3
      If D2XX_Unit_NET.FT_RxQ_Bytes <= 0 Then
        ' With nothing received, it waits up to five seconds after gdateUSBSend. After that the
        ' partial buffer is dropped and the send flag cleared, so FetchTimer repeats the same
        ' request.
        If DateDiff(DateInterval.Second, gdateUSBSend, Now) < 5 Then
          Exit Sub
        Else
          mstrUSBRec = Nothing
          gflagUSBSend = False
          Exit Sub
        End If
      End If


      ' The buffer is one character longer than the queued byte count; the Left below trims it to
      ' the bytes actually read.
      pstrStringRec = Space(D2XX_Unit_NET.FT_RxQ_Bytes + 1)
      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_Read_String(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo), pstrStringRec, D2XX_Unit_NET.FT_RxQ_Bytes, lngBytesRead)

      intStep = 4

      If D2XX_Unit_NET.FT_Status <> D2XX_Unit_NET.FT_OK Then
        ErrorLogWrite(cProcedure, "FT_Read_String error " & D2XX_Unit_NET.FT_Status.ToString)
        D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo) = 0
        Exit Sub
      End If


      intStep = 5
      pstrStringRec = Left(pstrStringRec, lngBytesRead)

      mstrUSBRec = mstrUSBRec & pstrStringRec

      If gflagCommLogging Then CommLogWrite("Receive: " & mstrUSBRec)

      ' ETX is searched for only after the first STX, so a stray ETX before it is not taken as a
      ' frame end.
      STXpos = InStr(mstrUSBRec, Chr(STX), CompareMethod.Binary)
      ETXpos = InStr(STXpos + 1, mstrUSBRec, Chr(ETX), CompareMethod.Binary)


      ' These flags describe only the latest data and are cleared before it is classified.
      gflagAck = False
      gflagNAck = False
      gflagBusy = False

      ' Example: with STX at 1, payload "ABC", checksum "123" and ETX at 8, the checksum is Mid
      ' from 5 for 3 characters. The payload is Mid from 2 for 8 - 1 - 4 = 3 characters. Under
      ' Option Strict Off the three digits convert implicitly into the Byte ThisChar.
      If STXpos > 0 And ETXpos > 0 Then
        'check for string with checksum

        ThisChar = Mid(mstrUSBRec, ETXpos - 3, 3)

        ' Bytes after the ETX are dropped along with the frame, because the buffer is cleared
        ' below whatever the checksum result.
        mstrUSBRec = Mid(mstrUSBRec, STXpos + 1, ETXpos - STXpos - 4)
        If Checksum(mstrUSBRec) = ThisChar Then
          ReadStorageHandlerMessage(mstrUSBRec)
        Else
          ' A mismatch is only logged. mintSpectrumNo stays unchanged, so FetchTimer requests the
          ' same spectrum or status again once the send flag is cleared below.
          ErrorLogWrite(cProcedure, "Checksum Error " & Checksum(mstrUSBRec).ToString & " >< " & ThisChar.ToString)
        End If

        mstrUSBRec = Nothing
        gflagUSBSend = False

      ElseIf InStr(mstrUSBRec, Chr(ACK), CompareMethod.Binary) > 0 Then
        ' A full frame is checked first; otherwise an ACK, NAK or CAN byte anywhere in the buffer
        ' ends the wait. Clearing mflagReceiveFinished here cannot rerun the file write once
        ' mflagReceiveCompleted is True.
        gflagAck = True
        mstrUSBRec = Nothing
        gflagUSBSend = False

        mflagReceiveFinished = False

      ElseIf InStr(mstrUSBRec, Chr(NAK), CompareMethod.Binary) > 0 Then
        gflagNAck = True
        mstrUSBRec = Nothing
        gflagUSBSend = False

      ElseIf InStr(mstrUSBRec, Chr(CAN), CompareMethod.Binary) > 0 Then
        ' Data matching none of these cases stays in mstrUSBRec for the next call.
        gflagBusy = True
        mstrUSBRec = Nothing
        gflagUSBSend = False

      End If

    Catch exc As Exception

      mstrUSBRec = Nothing
      ' intStep shows which stage had been reached when the exception occurred.
      ErrorLogWrite(cProcedure, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message & " #" & intStep.ToString)

      MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & cProcedure, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Try

  End Sub


  ''' <summary>
  ''' Each field is the text up to the next ";". A missing ";" gives Left a negative length, which
  ''' throws; the Catch logs it and shows a message, and mintSpectrumNo does not advance.
  ''' </summary>
  Private Sub ReadStorageHandlerMessage(ByVal strString As String)
    Dim strPart As String
    Dim intPos As Integer
    Dim intValue As Integer

    Const cProcedure As String = "clsMFMStorageFetch_ReadStorageHandlerMessage"

    Try


      ' Example status payload ":STAT:SYST=2;1;0;5;0;" gives power mode 2, battery status 1, boot
      ' error 0, mintCount 5 and log status 0.
      If InStr(strString, ":STAT:SYST=", CompareMethod.Binary) > 0 Then
        'powerofftimer pruefen
        intPos = InStr(strString, "=", CompareMethod.Binary)
        strPart = Mid(strString, intPos + 1)

        intPos = InStr(strPart, ";", CompareMethod.Binary)
        gintPowerMode(gintCurrentDeviceNo) = CInt(Left(strPart, intPos - 1))

        'batteriestatus pruefen
        strPart = Mid(strPart, intPos + 1)
        intPos = InStr(strPart, ";", CompareMethod.Binary)
        gintBatteryStatus(gintCurrentDeviceNo) = CInt(Left(strPart, intPos - 1))

        'bootstatus pruefen
        strPart = Mid(strPart, intPos + 1)
        intPos = InStr(strPart, ";", CompareMethod.Binary)
        gintBootError(gintCurrentDeviceNo) = CInt(Left(strPart, intPos - 1))

        'storage count pruefen
        strPart = Mid(strPart, intPos + 1)
        intPos = InStr(strPart, ";", CompareMethod.Binary)
        mintCount = CInt(Left(strPart, intPos - 1))

        'loggface status pruefen
        strPart = Mid(strPart, intPos + 1)
        intPos = InStr(strPart, ";", CompareMethod.Binary)
        gintLoggStatus(gintCurrentDeviceNo) = CInt(Left(strPart, intPos - 1))

        ' Moving off -1 ends FetchTimer's status retries and makes spectrum 1 the first one
        ' requested.
        mintSpectrumNo = 1

        Exit Sub
      End If

      ' Both reply forms are stored at index mintSpectrumNo, the number most recently requested.
      If InStr(strString, ":FETC:SPECT:COMP=", CompareMethod.Binary) > 0 Or InStr(strString, ":FETC:SPECT:STOR=", CompareMethod.Binary) > 0 Then
        'werte einlesen----------------------------------------------------------------------------------------------------
        intPos = InStr(strString, "=", CompareMethod.Binary)
        strPart = Mid(strString, intPos + 1)

        intPos = InStr(strPart, ";", CompareMethod.Binary)

        With gclsStoredMeasurement

          ' The first field holds 14 digits: the year in characters 1 to 4, then month, day, hour,
          ' minute and second as two digits each; milliseconds are set to zero.
          .MeasPositionDate(mintSpectrumNo) = New Date(CInt(Left(strPart, 4)), CInt(Mid(strPart, 5, 2)), CInt(Mid(strPart, 7, 2)), CInt(Mid(strPart, 9, 2)), CInt(Mid(strPart, 11, 2)), CInt(Mid(strPart, 13, 2)), 0)

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          ' The focus is kept only in this class and is not copied into gclsStoredMeasurement.
          mintFocus(gintCurrentDeviceNo) = CInt(Left(strPart, intPos - 1)) 'reading  focus

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          .BandStandardNo(mintSpectrumNo, 1) = CInt(Left(strPart, intPos - 1))

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          .LowFreqLimit(mintSpectrumNo, 1) = CInt(Left(strPart, intPos - 1))

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          .HighFreqLimit(mintSpectrumNo, 1) = CInt(Left(strPart, intPos - 1))

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          .ZoomMode(mintSpectrumNo, 1) = CInt(Left(strPart, intPos - 1))

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          ' The "." in the payload is replaced with DecimalSeparator before CSng, which parses
          ' with the current culture.
          .RMSValue(mintSpectrumNo, 1) = CSng(Left(strPart, intPos - 1).Replace(".", DecimalSeparator))

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          .HighValue(mintSpectrumNo, 1) = CSng(Left(strPart, intPos - 1).Replace(".", DecimalSeparator))

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          .FreqHiValue(mintSpectrumNo, 1) = CSng(Left(strPart, intPos - 1).Replace(".", DecimalSeparator))

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          .SecondValue(mintSpectrumNo, 1) = CSng(Left(strPart, intPos - 1).Replace(".", DecimalSeparator))

          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)
          .FreqSecondValue(mintSpectrumNo, 1) = CSng(Left(strPart, intPos - 1).Replace(".", DecimalSeparator))


          strPart = Mid(strPart, intPos + 1)
          intPos = InStr(strPart, ";", CompareMethod.Binary)

          ' The spectrum is 295 values of two hexadecimal digits each, e.g. "1F" becomes 31;
          ' strPart is shortened by two characters per value.
          For intValue = 1 To 295
            .MeasValue(mintSpectrumNo, 1, intValue) = CInt("&H" & Left(strPart, 2))
            strPart = Mid(strPart, 3)

          Next

        End With

        ' Advancing the number lets FetchTimer request the next spectrum; once it exceeds
        ' mintCount, the file is written.
        mintSpectrumNo = mintSpectrumNo + 1


      End If

    Catch exc As Exception

      ErrorLogWrite(cProcedure, exc.Source & ": " & exc.GetType.ToString & "/" & exc.Message)

      MessageBox.Show(LanguageGlobal.gstrLge_UnexpectedError & ":" & exc.GetType.ToString & "/" & exc.Message & "/" & cProcedure, "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Try

  End Sub

  ''' <summary>
  ''' Opens the device by serial number and configures it, returning False with a message box at the
  ''' first nonzero status. Each send in this class reopens the device here, so the purge discards
  ''' any reply still queued.
  ''' </summary>
  Private Function OpenUSBDevice(ByVal str As String, ByVal lngBaud As Integer) As Boolean


    Const cProcedure As String = "clsMFMStorageFetch_OpenUSBDevice"

    OpenUSBDevice = False

    Try

      ' If device already open - close first
      If D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo) <> 0 Then
        CloseUSBDevice()
      End If

      ' In D2XX the flag 1 selects opening by serial number; the new handle is written into
      ' FT_CurrentHandle for the current device.
      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_OpenBySerialNumber(str, 1, D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo))

      If D2XX_Unit_NET.FT_Status <> 0 Then
        MessageBox.Show("USB device error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Function
      End If

      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_ResetDevice(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo))
      If D2XX_Unit_NET.FT_Status <> 0 Then
        MessageBox.Show("USB device reset error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Function
      End If

      ' Purge mask 3 clears both the receive and transmit buffers.
      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_Purge(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo), 3)
      If D2XX_Unit_NET.FT_Status <> 0 Then
        MessageBox.Show("USB device purge error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Function
      End If

      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_SetBaudRate(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo), lngBaud)
      If D2XX_Unit_NET.FT_Status <> 0 Then
        MessageBox.Show("USB device baudrate error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Function
      End If

      ' In D2XX terms this is 8 data bits, one stop bit and no parity.
      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_SetDataCharacteristics(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo), 8, 0, 0)
      If D2XX_Unit_NET.FT_Status <> 0 Then
        MessageBox.Show("USB device parameter error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Function
      End If

      ' 256 selects RTS/CTS flow control; 17 and 19 are the XON and XOFF characters passed with
      ' it.
      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_SetFlowControl(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo), 256, 17, 19)
      If D2XX_Unit_NET.FT_Status <> 0 Then
        MessageBox.Show("USB device flow error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Function
      End If

      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_SetRts(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo))
      If D2XX_Unit_NET.FT_Status <> 0 Then
        MessageBox.Show("USB device RTS error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Function
      End If

      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_SetDtr(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo))
      If D2XX_Unit_NET.FT_Status <> 0 Then
        MessageBox.Show("USB device DTR error!", "MFM 3000 Software", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Exit Function
      End If

      OpenUSBDevice = True

    Catch exc As Exception

      MessageBox.Show(exc.Source & ": " & exc.Message)

      ErrorLogWrite(cProcedure, exc.Source & ": " & exc.Message)

    End Try

  End Function


  ''' <summary>
  ''' Zeroes the handle only when FT_Close succeeds; on failure the old value stays until
  ''' OpenUSBDevice overwrites it with the next open.
  ''' </summary>
  Private Sub CloseUSBDevice()

    Const cProcedure As String = "clsMFMStorageFetch_CloseUSBDevice"

    Try

      D2XX_Unit_NET.FT_Status = D2XX_Unit_NET.FT_Close(D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo))

      If D2XX_Unit_NET.FT_Status <> 0 Then
        Exit Sub
      End If

      D2XX_Unit_NET.FT_CurrentHandle(gintCurrentDeviceNo) = 0

    Catch exc As Exception

      MessageBox.Show(exc.Source & ": " & exc.Message)

      ErrorLogWrite(cProcedure, exc.Source & ": " & exc.Message)

    End Try


  End Sub
End Class
