''' <summary>
''' Holds every interface text as a module-level field, so one shared copy serves all forms in the
''' assembly. Friend keeps the texts out of reach of other assemblies. SetLanguage chooses which
''' language routine runs for the current language number.
''' </summary>
Module LanguageGlobal

    ''' <summary>
    ''' Private and constant, so the module name it holds is visible only inside this module.
    ''' </summary>
    Private Const cstrFileName As String = "LanguageGlobal"

    ''' <summary>
    ''' None of these fields has an initializer here, so each one is Nothing until something assigns
    ''' it. Reading a text before SetLanguage has run therefore gives Nothing rather than an empty
    ''' string.
    ''' </summary>
    Friend gstrLge_AckDifference As String
    ''' <summary>
    ''' Every field from here down is Friend inside a Module, so its members are shared and any code
    ''' in this assembly can read or overwrite them by bare name. A direct assignment elsewhere
    ''' changes that text for every form until a later SetLanguage call assigns it again.
    ''' </summary>
    Friend gstrLge_Activation As String
    Friend gstrLge_ActiveAlarms As String
    Friend gstrLge_Administration As String
    ''' <summary>
    ''' The spelling Adress is part of the identifier, so code that reads this text must use it as
    ''' written. Renaming the field means changing every reference in the assembly, or those
    ''' references stop compiling.
    ''' </summary>
    Friend gstrLge_Adress As String
    Friend gstrLge_Alarm As String
    ''' <summary>
    ''' The Alarm_ part of these names creates no grouping in the language. Each field is a separate
    ''' variable, and each must be assigned on its own.
    ''' </summary>
    Friend gstrLge_Alarm_FailedSendingAlarmTo As String
    Friend gstrLge_Alarm_FailedSendingDataTo As String
    Friend gstrLge_Alarm_NoContactSince As String
    Friend gstrLge_AlarmCall As String
    Friend gstrLge_AlarmMsgOnScreen As String
    Friend gstrLge_AlarmVolume As String
    Friend gstrLge_All As String
    Friend gstrLge_AllDistricts As String
    Friend gstrLge_AnswerCommand As String
    Friend gstrLge_AttachFile As String
    Friend gstrLge_AutoBackup As String
    Friend gstrLge_AutomaticCalls As String
    Friend gstrLge_AutoPrinterName As String
    Friend gstrLge_Backup As String
    Friend gstrLge_BarsPerDecade As String
    Friend gstrLge_Battery As String
    Friend gstrLge_BaudRate As String
    Friend gstrLge_Board As String
    Friend gstrLge_BurstLength As String
    Friend gstrLge_Busy As String
    Friend gstrLge_Calculate As String
    Friend gstrLge_CallCommand As String
    Friend gstrLge_Calling As String
    Friend gstrLge_Calibrate As String
    Friend gstrLge_Calibration As String
    Friend gstrLge_CalibrationLog As String
    Friend gstrLge_Cancel As String
    Friend gstrLge_CanNotFindDatabase As String
    Friend gstrLge_CanNotOpen As String
    Friend gstrLge_CanNotOpenComPort As String
    Friend gstrLge_CantFindEncompass As String
    Friend gstrLge_CantReadCfgFile As String
    Friend gstrLge_Capacity As String
    Friend gstrLge_Changed As String
    Friend gstrLge_Channel As String
    Friend gstrLge_Checksum As String
    Friend gstrLge_Close As String
    Friend gstrLge_Color As String
    Friend gstrLge_CommChannel As String
    Friend gstrLge_CommType As String
    Friend gstrLge_Communication As String
    Friend gstrLge_CommunicationError As String
    Friend gstrLge_ConfigFileName As String
    Friend gstrLge_Configuration As String
    Friend gstrLge_Configure As String
    Friend gstrLge_Connect As String
    Friend gstrLge_Connecting As String
    Friend gstrLge_Consumption As String
    Friend gstrLge_Contact As String
    Friend gstrLge_ConvertData As String
    Friend gstrLge_CopyTo As String
    Friend gstrLge_CountryCode As String
    Friend gstrLge_Create As String
    ''' <summary>
    ''' The eight fields Danish, English, Finnish, French, German, Norwegian, Spanish and Swedish
    ''' have the same names as the eight routines SetLanguage chooses among. They are ordinary texts
    ''' like the rest, and changing one does not change which routine runs.
    ''' </summary>
    Friend gstrLge_Danish As String
    Friend gstrLge_Database As String
    Friend gstrLge_DatabaseCare As String
    Friend gstrLge_DatabaseIsUpdated As String
    Friend gstrLge_DatabaseMustBeUpdated As String
    Friend gstrLge_DataCommunicationChannel As String
    Friend gstrLge_DataFetchingFrom As String
    Friend gstrLge_DataFetchInSequence As String
    Friend gstrLge_DataStopBits As String
    Friend gstrLge_DataTransferInProgress As String
    Friend gstrLge_Date As String
    Friend gstrLge_Date_Time As String
    Friend gstrLge_DateFormat As String
    ''' <summary>
    ''' Day and Days are separate fields, and neither is derived from the other. If one stays
    ''' Nothing, the other is not affected.
    ''' </summary>
    Friend gstrLge_Day As String
    Friend gstrLge_Days As String
    Friend gstrLge_DeadVolume As String
    Friend gstrLge_DeleteBeforePeriod As String
    Friend gstrLge_DeleteLogg As String
    Friend gstrLge_DeletingCompleted As String
    Friend gstrLge_DeletingInProgress As String
    Friend gstrLge_Deliveries As String
    Friend gstrLge_Delivery As String
    Friend gstrLge_DeliveryDecreaseTimeLimit As String
    ''' <summary>
    ''' Visual Basic identifiers ignore case, so a reference written as
    ''' gstrLge_DeliveryIncreaseTimeLimit reaches this same field. For the same reason, no second
    ''' field may be declared whose name differs from this one only in letter case.
    ''' </summary>
    Friend gstrLge_DeliveryincreaseTimeLimit As String
    Friend gstrLge_DeliveryIncreaseVolumeLimit As String
    Friend gstrLge_DeliveryInProgress As String
    Friend gstrLge_DeliveryInternalControl As String
    Friend gstrLge_DeliveryMinVolume As String
    Friend gstrLge_DeliveryRegistration As String
    Friend gstrLge_Density As String
    Friend gstrLge_Department As String
    Friend gstrLge_DialCommand As String
    Friend gstrLge_Difference As String
    Friend gstrLge_DirectCommPort As String
    Friend gstrLge_Directories As String
    Friend gstrLge_DisableAll As String
    Friend gstrLge_Disconnect As String
    Friend gstrLge_Disconnecting As String
    Friend gstrLge_District As String
    Friend gstrLge_DistrictReport As String
    Friend gstrLge_Division As String
    Friend gstrLge_DoesntCommunicate As String
    Friend gstrLge_DomainName As String
    Friend gstrLge_DuplicateStationName As String
    ''' <summary>
    ''' Like gstrLge_Adress and gstrLge_HostAdress, this name keeps the spelling Adress, and every
    ''' reference must match it.
    ''' </summary>
    Friend gstrLge_EmailAdress As String
    Friend gstrLge_EnableAll As String
    Friend gstrLge_Enabled As String
    Friend gstrLge_EncompassAlarm As String
    Friend gstrLge_EndVolume As String
    Friend gstrLge_English As String
    Friend gstrLge_Erase As String
    Friend gstrLge_EraseDataBefore As String
    Friend gstrLge_Error As String
    Friend gstrLge_ErrorMessages As String
    Friend gstrLge_Events_AlarmSentTo As String
    Friend gstrLge_Events_DataReceivedFrom As String
    Friend gstrLge_Events_DataSentTo As String
    Friend gstrLge_Export As String
    Friend gstrLge_Exposure As String
    Friend gstrLge_External As String
    Friend gstrLge_Failed As String
    Friend gstrLge_Fetch As String
    Friend gstrLge_FileName As String
    Friend gstrLge_Finnish As String
    Friend gstrLge_French As String
    Friend gstrLge_From As String
    Friend gstrLge_Fueling As String
    Friend gstrLge_FunctionAlarm As String
    Friend gstrLge_General As String
    Friend gstrLge_Generate As String
    Friend gstrLge_German As String
    Friend gstrLge_Graphic As String
    Friend gstrLge_Group As String
    Friend gstrLge_Group_Tank As String
    Friend gstrLge_HangingUp As String
    Friend gstrLge_HangUp As String
    Friend gstrLge_HangupCommand As String
    Friend gstrLge_HasOccurred As String
    Friend gstrLge_HidePassword As String
    Friend gstrLge_HighVolumeAlarm As String
    Friend gstrLge_HighVolumeWarning As String
    Friend gstrLge_History As String
    Friend gstrLge_HostAdress As String
    Friend gstrLge_HostCallCommand As String
    Friend gstrLge_HostComputer As String
    Friend gstrLge_HostName As String
    Friend gstrLge_Hours As String
    Friend gstrLge_Import As String
    Friend gstrLge_IncomingCall As String
    Friend gstrLge_Information As String
    Friend gstrLge_InitCommand As String
    Friend gstrLge_Initiating As String
    Friend gstrLge_Input As String
    Friend gstrLge_Instrument As String
    Friend gstrLge_Interface As String
    Friend gstrLge_Internal As String
    Friend gstrLge_Interrupted As String
    Friend gstrLge_Interval As String
    Friend gstrLge_IsDestroyed As String
    Friend gstrLge_IsErased As String
    Friend gstrLge_IsLogged As String
    Friend gstrLge_Language As String
    Friend gstrLge_Lasts As String
    Friend gstrLge_Latest As String
    Friend gstrLge_LeakageAlarm As String
    Friend gstrLge_LeakRate As String
    Friend gstrLge_Level As String
    Friend gstrLge_LevelBalance As String
    Friend gstrLge_LevelMeasError As String
    Friend gstrLge_LevelMeasSystem As String
    Friend gstrLge_LimitValue As String
    Friend gstrLge_Line As String
    Friend gstrLge_LineChart As String
    Friend gstrLge_Listening As String
    Friend gstrLge_Litres As String
    Friend gstrLge_LitresPro5Minutes As String
    Friend gstrLge_LitresProDay As String
    Friend gstrLge_Local As String
    Friend gstrLge_Logging As String
    Friend gstrLge_LoggingInterval As String
    Friend gstrLge_LowerFreq As String
    Friend gstrLge_LowPressureAlarm As String
    Friend gstrLge_LowVolume As String
    Friend gstrLge_LowVolumeAlarm As String
    Friend gstrLge_LowVolumeWarning As String
    Friend gstrLge_Marker As String
    Friend gstrLge_MaxLevel As String
    Friend gstrLge_MaxPoints As String
    Friend gstrLge_MaxValue As String
    Friend gstrLge_MaxWaterLevel As String
    Friend gstrLge_MaxVolume As String
    Friend gstrLge_MeanValue As String
    Friend gstrLge_MeasCount As String
    Friend gstrLge_MeasInterval As String
    Friend gstrLge_MeasuredVolumeLasts As String
    Friend gstrLge_Measurement As String
    Friend gstrLge_MeasurementInProgress As String
    Friend gstrLge_MeasurementStopped As String
    Friend gstrLge_MeasValueUpdate As String
    Friend gstrLge_Millimeters As String
    Friend gstrLge_Milliseconds As String
    Friend gstrLge_MinLevel As String
    Friend gstrLge_MinValue As String
    Friend gstrLge_Minutes As String
    Friend gstrLge_MinVolume As String
    ''' <summary>
    ''' The fields from here through gstrLge_MnuReports_Water are declared like every other text and
    ''' get no value in this module. A new field added to this block stays Nothing in every language
    ''' until some routine assigns it.
    ''' </summary>
    Friend gstrLge_Mnu_About As String
    Friend gstrLge_Mnu_Comm As String
    Friend gstrLge_Mnu_CreateDatabase As String
    Friend gstrLge_Mnu_Exit As String
    Friend gstrLge_Mnu_File As String
    Friend gstrLge_Mnu_History As String
    Friend gstrLge_Mnu_ImportStation As String
    Friend gstrLge_Mnu_Info As String
    Friend gstrLge_Mnu_Manual As String
    Friend gstrLge_Mnu_Open As String
    Friend gstrLge_Mnu_OpenDatabase As String
    Friend gstrLge_Mnu_Primary As String
    Friend gstrLge_Mnu_Print As String
    Friend gstrLge_Mnu_Priority As String
    Friend gstrLge_Mnu_Reports As String
    Friend gstrLge_Mnu_Save As String
    Friend gstrLge_Mnu_Secondary As String
    Friend gstrLge_Mnu_UpdateDatabase As String
    Friend gstrLge_MnuComm_DataFetch As String
    Friend gstrLge_MnuComm_DataSend As String
    Friend gstrLge_MnuComm_EmailSend As String
    Friend gstrLge_MnuComm_EmptyCallQueue As String
    Friend gstrLge_MnuComm_FTPSend As String
    Friend gstrLge_MnuComm_Logg As String
    Friend gstrLge_MnuComm_OnLine As String
    Friend gstrLge_MnuComm_SequenceCall As String
    Friend gstrLge_MnuComm_ServiceMode As String
    Friend gstrLge_MnuComm_StartMeasurement As String
    Friend gstrLge_MnuComm_StopMeasurement As String
    Friend gstrLge_MnuConfig_Comm As String
    Friend gstrLge_MnuConfig_Company As String
    Friend gstrLge_MnuConfig_DDE As String
    Friend gstrLge_MnuConfig_Delivery As String
    Friend gstrLge_MnuConfig_DistrArea As String
    Friend gstrLge_MnuConfig_District As String
    Friend gstrLge_MnuConfig_Email As String
    Friend gstrLge_MnuConfig_FTP As String
    Friend gstrLge_MnuConfig_Input As String
    Friend gstrLge_MnuConfig_Object As String
    Friend gstrLge_MnuConfig_ObjectGroup As String
    Friend gstrLge_MnuConfig_Output As String
    Friend gstrLge_MnuConfig_PointOfSales As String
    Friend gstrLge_MnuConfig_Product As String
    ''' <summary>
    ''' PumpTankMap and PumpTankMapping are distinct fields despite their shared stem, so assigning
    ''' one leaves the other unchanged.
    ''' </summary>
    Friend gstrLge_MnuConfig_PumpTankMap As String
    Friend gstrLge_MnuConfig_PumpTankMapping As String
    Friend gstrLge_MnuConfig_Receiver As String
    Friend gstrLge_MnuConfig_Station As String
    Friend gstrLge_MnuConfig_System As String
    Friend gstrLge_MnuConfig_Tank As String
    Friend gstrLge_MnuConfig_Truck As String
    Friend gstrLge_MnuConfig_User As String
    Friend gstrLge_MnuConfig_WebService As String
    Friend gstrLge_MnuFile_Config As String
    Friend gstrLge_MnuFile_Convert As String
    Friend gstrLge_MnuFile_Service As String
    Friend gstrLge_MnuHist_Alarm As String
    Friend gstrLge_MnuHist_Delivery As String
    Friend gstrLge_MnuHist_Events As String
    Friend gstrLge_MnuHist_Fillings As String
    Friend gstrLge_MnuHist_Inventory As String
    Friend gstrLge_MnuHist_InventoryLevel As String
    Friend gstrLge_MnuHist_InventoryTemperature As String
    Friend gstrLge_MnuHist_InventoryWater As String
    Friend gstrLge_MnuHist_InventoryVolume As String
    Friend gstrLge_MnuHist_LeakTest As String
    Friend gstrLge_MnuHist_PumpDeclination As String
    Friend gstrLge_MnuHist_Reconciliation As String
    Friend gstrLge_MnuInfo_About As String
    Friend gstrLge_MnuReports_AlarmReport As String
    Friend gstrLge_MnuReports_Delivery As String
    Friend gstrLge_MnuReports_PrintAutoReport As String
    Friend gstrLge_MnuReports_ReOrderReport As String
    Friend gstrLge_MnuReports_Station As String
    Friend gstrLge_MnuReports_Ullage As String
    Friend gstrLge_MnuReports_Water As String
    Friend gstrLge_Mode As String
    Friend gstrLge_ModemCommunication As String
    Friend gstrLge_ModemPhoneNo As String
    Friend gstrLge_Month As String
    Friend gstrLge_Mother As String
    Friend gstrLge_Movement As String
    Friend gstrLge_Msg_ConvertDatabaseFrom As String
    Friend gstrLge_Msg_EraseCompany As String
    Friend gstrLge_Msg_EraseDistrArea As String
    Friend gstrLge_Msg_EraseDistrict As String
    Friend gstrLge_Msg_EraseProduct As String
    Friend gstrLge_Msg_EraseStation As String
    Friend gstrLge_Msg_EraseUser As String
    Friend gstrLge_MsgBody As String
    Friend gstrLge_MsgSubject As String
    Friend gstrLge_MustRestart As String
    Friend gstrLge_Name As String
    Friend gstrLge_NetVolume As String
    Friend gstrLge_NetworkCommunication As String
    Friend gstrLge_New As String
    Friend gstrLge_NewCompany As String
    Friend gstrLge_NewDistrArea As String
    Friend gstrLge_NewDistrict As String
    Friend gstrLge_NewProduct As String
    Friend gstrLge_NewStation As String
    Friend gstrLge_NewUser As String
    Friend gstrLge_Next As String
    Friend gstrLge_NoAnswer As String
    Friend gstrLge_NominalVolume As String
    Friend gstrLge_NoOfCallRetries As String
    Friend gstrLge_NoOfQuests As String
    Friend gstrLge_NoOfRingsToAnswer As String
    Friend gstrLge_Norwegian As String
    Friend gstrLge_NotCorrectVolume As String
    Friend gstrLge_NotUsed As String
    Friend gstrLge_Number As String
    Friend gstrLge_Object As String
    ''' <summary>
    ''' Objectgroup here and MnuConfig_ObjectGroup are two fields only because their prefixes
    ''' differ. Letter case alone would not have made them distinct.
    ''' </summary>
    Friend gstrLge_Objectgroup As String
    Friend gstrLge_OldVolumes As String
    Friend gstrLge_OnlyHighWater As String
    Friend gstrLge_Open As String
    Friend gstrLge_Options As String
    Friend gstrLge_OrderNo As String
    Friend gstrLge_Organization As String
    Friend gstrLge_Output As String
    Friend gstrLge_Overfilled As String
    Friend gstrLge_Parity As String
    Friend gstrLge_Passed As String
    Friend gstrLge_Password As String
    Friend gstrLge_Path As String
    Friend gstrLge_Percent As String
    Friend gstrLge_Period As String
    Friend gstrLge_PhoneNo As String
    Friend gstrLge_Port As String
    Friend gstrLge_Power As String
    Friend gstrLge_Print As String
    Friend gstrLge_ProbeAlarm As String
    Friend gstrLge_ProbeCommunicationAlarm As String
    Friend gstrLge_ProbeNoAnswerError As String
    Friend gstrLge_ProbeNotConfiguredError As String
    Friend gstrLge_ProbeReducedAccuracyError As String
    Friend gstrLge_ProbeTempMeasError As String
    Friend gstrLge_ProbeType As String
    Friend gstrLge_Product As String
    Friend gstrLge_ProductCode As String
    Friend gstrLge_ProductName As String
    Friend gstrLge_Project As String
    Friend gstrLge_Protocol As String
    Friend gstrLge_Publishing As String
    Friend gstrLge_Pump As String
    Friend gstrLge_Receive As String
    Friend gstrLge_RecipientName As String
    Friend gstrLge_ReconciliationAlarm As String
    Friend gstrLge_ReconciliationInterval As String
    Friend gstrLge_Remarks As String
    Friend gstrLge_RemoteAccessService As String
    Friend gstrLge_RemoteHostName As String
    Friend gstrLge_Reorder As String
    Friend gstrLge_ReorderVolume As String
    Friend gstrLge_RepairCompress As String
    Friend gstrLge_ReportFetchInProgress As String
    Friend gstrLge_ReportTime As String
    Friend gstrLge_Reset As String
    Friend gstrLge_ResetCommand As String
    Friend gstrLge_Resolution As String
    Friend gstrLge_Result As String
    Friend gstrLge_RetryInterval As String
    Friend gstrLge_Round As String
    Friend gstrLge_SafetyVolume As String
    Friend gstrLge_Sales As String
    Friend gstrLge_SatelliteCallCommand As String
    Friend gstrLge_SatelliteComputer As String
    Friend gstrLge_SatelliteStationNo As String
    Friend gstrLge_Save As String
    Friend gstrLge_Saved As String
    Friend gstrLge_Search As String
    Friend gstrLge_Sec As String
    Friend gstrLge_Select As String
    Friend gstrLge_Selected As String
    Friend gstrLge_SelectedUllage As String
    Friend gstrLge_Send As String
    Friend gstrLge_SenderName As String
    Friend gstrLge_SendingInterval As String
    Friend gstrLge_SerialCommPortNo As String
    Friend gstrLge_SerialCommunication As String
    Friend gstrLge_SerialNo As String
    Friend gstrLge_Set As String
    Friend gstrLge_ShortCapacity As String
    Friend gstrLge_ShortDeliveryDate As String
    Friend gstrLge_ShortMeasuredVolume As String
    Friend gstrLge_ShortSelected As String
    Friend gstrLge_ShortTemperature As String
    Friend gstrLge_ShowPassword As String
    Friend gstrLge_Signal As String
    Friend gstrLge_SMSNo As String
    Friend gstrLge_Spanish As String
    Friend gstrLge_Spectrum As String
    Friend gstrLge_SpectrumInterval As String
    Friend gstrLge_Square As String
    Friend gstrLge_Standard As String
    Friend gstrLge_Start As String
    Friend gstrLge_StartMethod As String
    Friend gstrLge_StartWindowState As String
    Friend gstrLge_StartVolume As String
    Friend gstrLge_Station As String
    Friend gstrLge_StationName As String
    Friend gstrLge_StationNo As String
    Friend gstrLge_Stations As String
    Friend gstrLge_Status As String
    Friend gstrLge_Stop As String
    Friend gstrLge_Stored As String
    Friend gstrLge_Sum As String
    Friend gstrLge_SureAboutDeletingLoggBefore As String
    Friend gstrLge_SureAboutImportingStation As String
    Friend gstrLge_SureAboutRepairingDatabase As String
    Friend gstrLge_SureAboutStoppingMeasurement As String
    Friend gstrLge_SureAboutUpdatingDatabase As String
    Friend gstrLge_Swedish As String
    Friend gstrLge_SystemAlarm As String
    Friend gstrLge_SystemName As String
    Friend gstrLge_Tank As String
    Friend gstrLge_TankConfig As String
    Friend gstrLge_TankNo As String
    Friend gstrLge_TankTable As String
    Friend gstrLge_TankVolume As String
    Friend gstrLge_TCPPort As String
    Friend gstrLge_TeleFaxNo As String
    Friend gstrLge_Temperature As String
    Friend gstrLge_Text As String
    Friend gstrLge_TheftAlarm As String
    Friend gstrLge_Thermometer As String
    Friend gstrLge_Time As String
    Friend gstrLge_TimeOut As String
    Friend gstrLge_Times As String
    Friend gstrLge_To As String
    Friend gstrLge_ToCommandModeCommand As String
    Friend gstrLge_ToleranceAlarm As String
    Friend gstrLge_TotalUllage As String
    Friend gstrLge_Type As String
    Friend gstrLge_Ullage As String
    Friend gstrLge_UllageFactor As String
    Friend gstrLge_UnexpectedError As String
    Friend gstrLge_Units As String
    Friend gstrLge_Unknown As String
    Friend gstrLge_UnZoom As String
    Friend gstrLge_Update As String
    Friend gstrLge_UpperFreq As String
    Friend gstrLge_UserName As String
    Friend gstrLge_Water As String
    Friend gstrLge_WaterLevel As String
    Friend gstrLge_WaterLevelAlarm As String
    Friend gstrLge_WaterLevelWarning As String
    Friend gstrLge_WaveInterval As String
    ''' <summary>
    ''' The alphabetical run breaks here, with Velocity, the Win_ fields and Visible sitting among
    ''' the W names. Nothing in the module depends on declaration order, so a new field may go
    ''' anywhere in the list.
    ''' </summary>
    Friend gstrLge_Velocity As String
    Friend gstrLge_Win_Device As String
    Friend gstrLge_Win_Folder As String
    Friend gstrLge_Win_Location As String
    Friend gstrLge_Visible As String
    Friend gstrLge_Volume As String
    Friend gstrLge_VolumeDecreaseAlarm As String
    Friend gstrLge_VolumeDecreaseInProgress As String
    Friend gstrLge_VolumeIncreaseAlarm As String
    Friend gstrLge_VolumeIncreaseInProgress As String
    Friend gstrLge_VolumeUnit As String
    Friend gstrLge_WrongPassword As String
    Friend gstrLge_Year As String
    ''' <summary>
    ''' SetLanguage resets no field before it calls a routine. Any field the chosen routine leaves
    ''' unassigned keeps what an earlier call stored, or Nothing if no call ever assigned it.
    ''' Switching languages can therefore leave some texts in the earlier language. No lock is taken
    ''' either, so code that reads these fields while a routine runs may see a mix of the old and
    ''' new languages.
    ''' </summary>
    Friend gstrLge_Year_Week As String

    ''' <summary>
    ''' Picks one language routine from the current language number, and always calls exactly one of
    ''' them. Because no Case is left empty, no number leaves the choice unmade.
    ''' </summary>
    Friend Sub SetLanguage()

        ' The number is read once per call. Setting a new language number does nothing here until
        ' SetLanguage runs again, so callers that change the language must call it afterwards.
        Select Case PelsalixGlobal.gintCurLanguageNo
            ' The numbers 1 through 8 map in this order to Swedish, English, Danish, Spanish,
            ' Norwegian, Finnish, French and German. For example, 3 selects Danish and 8 selects
            ' German.
            Case 1
                ' A Visual Basic Select Case runs only the first matching branch and never falls
                ' through. After SetSwedish returns, control leaves the Select, and no second
                ' routine runs in the same call.
                SetSwedish()
            ' English is reached two ways: by number 2, and by any number the cases below do not
            ' match.
            Case 2
                ' Case 2 and Case Else call the same routine, so a call with 2 and a call with 0
                ' both run SetEnglish. Any change to how English is loaded belongs inside
                ' SetEnglish, so that both paths stay alike.
                SetEnglish()
            ' Each Case from here tests one constant. A list such as Case 3, 9 would send two
            ' numbers to one routine without adding a branch. A new language number needs its own
            ' Case placed before Case Else, because Case Else catches every value not matched
            ' above it.
            Case 3
                SetDanish()
            Case 4
                SetSpanish()
            Case 5
                SetNorwegian()
            Case 6
                SetFinnish()
            Case 7
                SetFrench()
            Case 8
                SetGerman()
            ' Any value outside 1 through 8 falls back to English, such as 0, a negative number or
            ' 9. A language number that was never set, or was stored out of range, still leaves
            ' the texts in English.
            Case Else
                ' SetLanguage catches nothing, so an exception raised inside whichever routine
                ' runs passes to the caller of SetLanguage. Fields assigned before the failure
                ' keep their new values, and the rest keep their old ones.
                SetEnglish()
        End Select

    End Sub

End Module
