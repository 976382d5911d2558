''' <summary>
''' Fills a set of shared gstrLge_ text variables with English wording for the program's menus,
''' labels, prompts, alarm names and messages, and also builds an English descriptive paragraph on
''' request. SetEnglish only assigns values and has no branches, so every variable listed in it
''' receives exactly the literal shown each time it runs. The text is held in those shared variables
''' rather than passed around, so it reaches other code only through them. Their value at any moment
''' is whatever the most recent assignment to them left. EngMonitorInfoText reads none of those
''' variables and returns its paragraph independently of them.
''' </summary>
Module LanguageEnglish

    ''' <summary>
    ''' Holds the module's own name as text and is kept private, so it is visible only inside this
    ''' module; renaming the module does not update this constant, which must be edited by hand to
    ''' stay in step.
    ''' </summary>
    Private Const mstrMODULE As String = "LanguageEnglish"

    ''' <summary>
    ''' Assigns each listed gstrLge_ variable its English text with one plain assignment per
    ''' variable, so the order of the lines has no effect on the result. Calling it again is
    ''' harmless and gives the same values. Any earlier text in these variables, whatever set it, is
    ''' overwritten by this call. A variable not named here keeps whatever value it already had.
    ''' Being Friend, it can be called from anywhere in the same assembly but not from outside it.
    ''' </summary>
    Friend Sub SetEnglish()

#Region "Set English language"
        ' The blank lines within the region group the assignments roughly by the first letter
        ' after the gstrLge_ prefix; they are only for reading and change nothing at run time.
        gstrLge_AckDifference = "Ack Difference"
        gstrLge_Activation = "Activation"
        gstrLge_ActiveAlarms = "Active alarms"

        gstrLge_Administration = "Administration"
        gstrLge_Adress = "Adress"
        gstrLge_Alarm = "Alarm"
        ' These values begin or end mid-sentence, for example "Failed sending alarm to" with no
        ' object and no trailing space. Text joined to them has to supply its own separating space
        ' and the rest of the sentence.
        gstrLge_Alarm_FailedSendingAlarmTo = "Failed sending alarm to"
        gstrLge_Alarm_FailedSendingDataTo = "Failed sending data to"
        gstrLge_Alarm_NoContactSince = "No contact since"
        gstrLge_AlarmCall = "Alarm Call"
        gstrLge_AlarmMsgOnScreen = "Show alarm messages"
        gstrLge_AlarmVolume = "Alarm volume"
        gstrLge_All = "All"
        gstrLge_AllDistricts = "All districts"
        gstrLge_AnswerCommand = "Answer command"
        gstrLge_AttachFile = "Attached File"
        gstrLge_AutoBackup = "Automatic Backup"
        gstrLge_AutomaticCalls = "Automatic Calls"
        gstrLge_AutoPrinterName = "Automatic Printout"

        gstrLge_Backup = "Backup"
        gstrLge_BarsPerDecade = "Bars/Decade"
        gstrLge_Battery = "Battery"
        gstrLge_BaudRate = "Baud Rate"
        gstrLge_Board = "Board"
        gstrLge_BurstLength = "Burst length"
        gstrLge_Busy = "Busy"

        gstrLge_Calculate = "Calculate"
        gstrLge_Calibrate = "Calibrate"
        gstrLge_Calibration = "Calibration"
        gstrLge_CalibrationLog = "Calibration log"
        gstrLge_CallCommand = "Call command"
        gstrLge_Calling = "Calling"
        gstrLge_Cancel = "Cancel"
        gstrLge_CanNotFindDatabase = "Can not find database"
        gstrLge_CanNotOpen = "Can not open"
        gstrLge_CanNotOpenComPort = "Can not open Comport"
        ' Values marked with the trailing asterisk comment are assigned exactly like all the
        ' others; the marker has no effect on the stored text.
        gstrLge_CantFindEncompass = "Can't find Encompass!" '*
        gstrLge_CantReadCfgFile = "Can't read the station's configuration file!" '*
        gstrLge_Capacity = "Capacity"
        gstrLge_Changed = "Changed"
        gstrLge_Channel = "Channel"
        gstrLge_Checksum = "Check sum"
        gstrLge_Close = "Close"
        gstrLge_Color = "Color"
        ' Different variables may hold identical English text, as gstrLge_Channel and
        ' gstrLge_CommChannel both hold "Channel". Each is a separate variable, so changing the
        ' wording of one leaves the other as it is, and each must be edited on its own.
        gstrLge_CommChannel = "Channel"
        gstrLge_CommType = "Communication type"
        gstrLge_Communication = "Communication"
        gstrLge_CommunicationError = "Communication error"
        ' The leading dot is part of the stored label, so it appears wherever this value is shown
        ' as is.
        gstrLge_ConfigFileName = ".CFG-File"
        gstrLge_Configuration = "Configuration"
        gstrLge_Configure = "Configure"
        gstrLge_Connect = "Connect"
        gstrLge_Connecting = "Connecting"
        gstrLge_Consumption = "Consumption"
        gstrLge_Contact = "Contact"
        gstrLge_ConvertData = "Convert data"
        gstrLge_CopyTo = "Copy to"
        gstrLge_CountryCode = "Country Code"
        gstrLge_Create = "Create"

        gstrLge_Danish = "Danish"
        gstrLge_Database = "Database"
        gstrLge_DatabaseCare = "Database care"
        ' Full-sentence messages such as this one carry their own closing punctuation, unlike the
        ' short labels around them, so text placed after them starts a new sentence.
        gstrLge_DatabaseIsUpdated = "The database is updated!"
        gstrLge_DatabaseMustBeUpdated = "The database must be updated or is not fully accessible on the network!" '*
        gstrLge_DataCommunicationChannel = "Data Communication Channel"
        gstrLge_DataFetchingFrom = "Data Fetching from"
        gstrLge_DataFetchInSequence = "Data Fetching in sequence"
        gstrLge_DataStopBits = "Data/Stopbits"
        gstrLge_DataTransferInProgress = "Data Transfer in Progress..."
        gstrLge_Date = "Date"
        gstrLge_Date_Time = "Date/Time"
        ' Unlike the words around it, this value is a date pattern written as text, not a
        ' translated label. Changing its letters changes the pattern it describes rather than just
        ' the wording shown to the user.
        gstrLge_DateFormat = "yyyy-mm-dd"
        gstrLge_Day = "Day"
        gstrLge_Days = "Days"
        gstrLge_DeadVolume = "Dead Volume"

        ' The prompt embeds its own expected input pattern in parentheses and ends with a colon,
        ' so it reads as a label placed directly before an entry field.
        gstrLge_DeleteBeforePeriod = "Delete all logg data before (yyyy-mm):"
        gstrLge_DeleteLogg = "Delete Logg data"
        gstrLge_DeletingCompleted = "Deleting completed!"
        gstrLge_DeletingInProgress = "Deleting in progress..."
        gstrLge_Deliveries = "Deliveries"
        gstrLge_Delivery = "Delivery"
        gstrLge_DeliveryDecreaseTimeLimit = "Volume Decrease Time"
        gstrLge_DeliveryincreaseTimeLimit = "Volume Increase Time"
        gstrLge_DeliveryIncreaseVolumeLimit = "Volume Increase Limit"
        gstrLge_DeliveryInProgress = "Delivery in progress"
        gstrLge_DeliveryInternalControl = "Internal Delivery Control"
        gstrLge_DeliveryMinVolume = "Min Delivery Volume"
        gstrLge_DeliveryRegistration = "Delivery Registration"
        ' Units are written into some label texts, here kg/l. Changing the unit in the text only
        ' changes what is displayed; nothing in this module converts or checks any value.
        gstrLge_Density = "Density kg/l"
        gstrLge_Department = "Department"
        gstrLge_DialCommand = "Dialing Command"
        gstrLge_Difference = "Difference"
        gstrLge_DirectCommPort = "Direct Communication Port No:"
        gstrLge_Directories = "Directories"
        gstrLge_DisableAll = "Disable All"
        gstrLge_Disconnect = "Disconnect"
        gstrLge_Disconnecting = "Disconnecting"
        gstrLge_District = "District"
        gstrLge_DistrictReport = "District Report"
        gstrLge_Division = "Division"
        ' Fragments such as this one and the "is ..." values further down have no subject of their
        ' own. The item they describe has to be placed before them, with a separating space added
        ' outside this value.
        gstrLge_DoesntCommunicate = "doesn´t communicate"
        gstrLge_DomainName = "Domain Name"
        gstrLge_DuplicateStationName = "Duplicate Station Name!"
        gstrLge_EmailAdress = "E-mail Adress" '*
        gstrLge_EnableAll = "Enable All"
        gstrLge_Enabled = "Enabled"
        gstrLge_EncompassAlarm = "Encompass alarms"
        gstrLge_EndVolume = "End Volume"
        gstrLge_English = "English"
        gstrLge_Erase = "Erase"
        gstrLge_EraseDataBefore = "Erase data before"
        gstrLge_Error = "Error"
        gstrLge_ErrorMessages = "Error messages"
        gstrLge_Events_AlarmSentTo = "Sent alarm to"
        gstrLge_Events_DataReceivedFrom = "Data received from"
        gstrLge_Events_DataSentTo = "Sent data to"
        gstrLge_Export = "Export"
        gstrLge_Exposure = "Exposure"
        gstrLge_External = "External"

        gstrLge_Failed = "Failed"
        gstrLge_Fetch = "Fetch"
        gstrLge_FileName = "File Name"
        gstrLge_Finnish = "Finnish"
        gstrLge_French = "French"
        gstrLge_From = "From"
        gstrLge_Fueling = "Fueling"
        gstrLge_FunctionAlarm = "Function Alarm"

        gstrLge_General = "General"
        gstrLge_Generate = "Generate"
        gstrLge_German = "German"
        gstrLge_Graphic = "Graphic"
        gstrLge_Group = "Group"
        gstrLge_Group_Tank = "Group/Tank"

        gstrLge_HangingUp = "Hanging Up"
        gstrLge_HangUp = "Hang up"
        gstrLge_HangupCommand = "Hang up command"
        ' This fragment ends at "procedure" with no trailing space or punctuation, so any name
        ' that follows it needs its own leading space.
        gstrLge_HasOccurred = "has occurred in procedure"
        gstrLge_HidePassword = "Hide password"
        gstrLge_HighVolumeAlarm = "High volume alarm"
        gstrLge_HighVolumeWarning = "High volume warning"
        gstrLge_History = "History"
        gstrLge_HostAdress = "Host Adress"
        gstrLge_HostCallCommand = "Host call command"
        gstrLge_HostComputer = "Host Computer"
        gstrLge_HostName = "Host Name"
        gstrLge_Hours = "Hours"

        gstrLge_Import = "Import"
        gstrLge_IncomingCall = "Incoming call"
        gstrLge_Information = "Information"
        ' The value is shorter than the variable name suggests; the trailing comment records the
        ' longer wording, but only the literal on the left is stored.
        gstrLge_InitCommand = "Initiation" 'Initiation command
        gstrLge_Initiating = "Initiating..."
        gstrLge_Input = "Input"
        gstrLge_Instrument = "Instrument"
        gstrLge_Interface = "Interface"
        gstrLge_Internal = "Internal"
        gstrLge_Interrupted = "Interrupted"
        gstrLge_Interval = "Interval"
        gstrLge_IsDestroyed = "is destroyed, try to repair?"
        gstrLge_IsErased = "is Erased"
        gstrLge_IsLogged = "is logged"

        gstrLge_Language = "Language"
        gstrLge_Lasts = "Lasts"
        gstrLge_Latest = "Latest"
        gstrLge_LeakageAlarm = "Leakage Alarm"
        gstrLge_LeakRate = "Leak Rate"
        gstrLge_Level = "Level"
        gstrLge_LevelBalance = "Level balance"
        gstrLge_LevelMeasError = "Level Measure Alarm"
        gstrLge_LevelMeasSystem = "Level Measure System"
        gstrLge_LimitValue = "Limit value"
        gstrLge_Line = "Line"
        gstrLge_LineChart = "Line Chart"
        gstrLge_Listening = "Listening"
        ' The three litres entries differ in form: a plain unit word, a per-five-minute rate and
        ' an abbreviated per-day rate. Each is used as its own string, so making them consistent
        ' means editing each separately.
        gstrLge_Litres = "litres"
        gstrLge_LitresPro5Minutes = "litres/5min"
        gstrLge_LitresProDay = "l/day"
        gstrLge_Local = "Local"
        gstrLge_Logging = "Logging"
        gstrLge_LoggingInterval = "Logging interval"
        gstrLge_LowerFreq = "Lower frequency"
        gstrLge_LowPressureAlarm = "Low Pressure Alarm"
        gstrLge_LowVolume = "Low Volume"
        gstrLge_LowVolumeAlarm = "Low volume alarm"
        gstrLge_LowVolumeWarning = "Low volume warning"

        gstrLge_Marker = "Marker"
        gstrLge_MaxLevel = "Max Level"
        gstrLge_MaxPoints = "Max Points"
        gstrLge_MaxValue = "Max Value"
        gstrLge_MaxWaterLevel = "Max Water"
        gstrLge_MaxVolume = "Max Volume"
        ' Values are taken literally, including spacing, so "MeanValue" is stored and shown as one
        ' word exactly as written.
        gstrLge_MeanValue = "MeanValue"
        gstrLge_MeasCount = "Measurements"
        gstrLge_MeasInterval = "Meas interval"
        gstrLge_MeasuredVolumeLasts = "Measured Volume Lasts"
        gstrLge_Measurement = "Measurement"
        gstrLge_MeasurementInProgress = "Measurement in progress"
        gstrLge_MeasurementStopped = "Measurement stopped"
        gstrLge_MeasValueUpdate = "Measure Value Update"
        gstrLge_Millimeters = "millimeters"
        gstrLge_Milliseconds = "millisec"
        gstrLge_MinLevel = "Min Level"
        gstrLge_Minutes = "Minutes"
        gstrLge_MinValue = "Min Value"
        gstrLge_MinVolume = "Min Volume"

        ' The gstrLge_Mnu_ group holds top-level menu captions, and the gstrLge_MnuComm_,
        ' gstrLge_MnuConfig_, gstrLge_MnuFile_, gstrLge_MnuHist_, gstrLge_MnuInfo_ and
        ' gstrLge_MnuReports_ groups below it hold captions for entries grouped under those
        ' prefixes. gstrLge_Mnu_About and gstrLge_MnuInfo_About both hold "About" but remain
        ' separate variables.
        gstrLge_Mnu_About = "About"
        gstrLge_Mnu_Comm = "Communication"
        gstrLge_Mnu_CreateDatabase = "Create Database"
        gstrLge_Mnu_Exit = "Exit"
        gstrLge_Mnu_File = "File"
        gstrLge_Mnu_History = "History"
        gstrLge_Mnu_ImportStation = "Station Import"
        gstrLge_Mnu_Info = "Info"
        gstrLge_Mnu_Manual = "Manual"
        gstrLge_Mnu_Open = "Open"
        gstrLge_Mnu_OpenDatabase = "Open Database"
        gstrLge_Mnu_Primary = "Primary"
        gstrLge_Mnu_Print = "Print"
        gstrLge_Mnu_Priority = "Priority"
        gstrLge_Mnu_Reports = "Reports"
        gstrLge_Mnu_Save = "Save"
        gstrLge_Mnu_Secondary = "Secondary"
        gstrLge_Mnu_UpdateDatabase = "Update Database"
        ' Here the trailing comments repeat or restate the value; only the quoted literal on the
        ' left is assigned.
        gstrLge_MnuComm_DataFetch = "Data Fetching" 'Data Fetching
        gstrLge_MnuComm_DataSend = "Data Sending" 'Data Sending
        gstrLge_MnuComm_EmailSend = "Send Email" '*
        gstrLge_MnuComm_EmptyCallQueue = "Empty Call Queue" 'Empty call queue
        gstrLge_MnuComm_FTPSend = "Send FTP" '*
        gstrLge_MnuComm_Logg = "Comm Logg" 'Communication logging
        gstrLge_MnuComm_OnLine = "OnLine" 'On-Line
        gstrLge_MnuComm_SequenceCall = "Sequence Call"
        gstrLge_MnuComm_ServiceMode = "Service mode" 'Service
        gstrLge_MnuComm_StartMeasurement = "Start Measurement" 'Start Measurement
        gstrLge_MnuComm_StopMeasurement = "Stop Measurement" 'Stop Measurement
        gstrLge_MnuConfig_Comm = "Communication Configuration" '*
        gstrLge_MnuConfig_Company = "Company Configuration"
        gstrLge_MnuConfig_DDE = "DDE Configuration" '*
        gstrLge_MnuConfig_Delivery = "Delivery Configuration"
        gstrLge_MnuConfig_DistrArea = "Distribution area Configuration"
        gstrLge_MnuConfig_District = "District Configuration"
        gstrLge_MnuConfig_Email = "Email Configuration" '*
        gstrLge_MnuConfig_FTP = "FTP Configuration" '*
        gstrLge_MnuConfig_Input = "Input Configuration"
        gstrLge_MnuConfig_Object = "Object Configuration"
        gstrLge_MnuConfig_ObjectGroup = "Object Group Configuration"
        gstrLge_MnuConfig_Output = "Output Configuration"
        gstrLge_MnuConfig_PointOfSales = "Point-of-Sales-Configuration"
        gstrLge_MnuConfig_Product = "Product Configuration" '*
        gstrLge_MnuConfig_PumpTankMap = "Pump-Tank Map"
        gstrLge_MnuConfig_PumpTankMapping = "Pump-Tank Mapping" '*
        gstrLge_MnuConfig_Receiver = "Calling Configuration" '*
        gstrLge_MnuConfig_Station = "Station Configuration"
        gstrLge_MnuConfig_System = "System Configuration"
        gstrLge_MnuConfig_Tank = "Tank Configuration"
        gstrLge_MnuConfig_Truck = "Truck Configuration"
        ' This caption is a single word even though its neighbours end in "Configuration", so the
        ' wording of entries in this group is not uniform and must be checked one by one when
        ' edited.
        gstrLge_MnuConfig_User = "User"
        gstrLge_MnuConfig_WebService = "Web Service Configuration"
        gstrLge_MnuFile_Config = "Configuration"
        gstrLge_MnuFile_Convert = "Convert Data"
        gstrLge_MnuFile_Service = "Service"

        ' History captions partly overlap other groups, as "Deliveries" is also stored in
        ' gstrLge_Deliveries and gstrLge_MnuReports_Delivery. Editing any one of these three
        ' leaves the other two unchanged.
        gstrLge_MnuHist_Alarm = "Alarms"
        gstrLge_MnuHist_Delivery = "Deliveries"
        gstrLge_MnuHist_Events = "Events"
        gstrLge_MnuHist_Fillings = "Fillings"
        gstrLge_MnuHist_Inventory = "Inventory"
        gstrLge_MnuHist_InventoryLevel = "Product Level History" '*
        gstrLge_MnuHist_InventoryTemperature = "Temperature History" '*
        gstrLge_MnuHist_InventoryWater = "Water Level History" '*
        gstrLge_MnuHist_InventoryVolume = "Product Volume History" '*
        gstrLge_MnuHist_PumpDeclination = "Pump declination" '*
        gstrLge_MnuHist_Reconciliation = "Reconciliation" '*

        gstrLge_MnuInfo_About = "About"
        gstrLge_MnuReports_AlarmReport = "Alarm Report"
        gstrLge_MnuReports_Delivery = "Deliveries"
        gstrLge_MnuReports_PrintAutoReport = "Print Auto Report"
        gstrLge_MnuReports_ReOrderReport = "Reorder Report"
        gstrLge_MnuReports_Station = "Station Report"
        gstrLge_MnuReports_Ullage = "Ullage Report"
        gstrLge_MnuReports_Water = "Water Level Report"
        gstrLge_Mode = "Mode"
        gstrLge_ModemCommunication = "Modem Communication"
        gstrLge_ModemPhoneNo = "Modem Phone No"
        gstrLge_Month = "Month"
        gstrLge_Mother = "Mother"
        gstrLge_Movement = "Movement"
        gstrLge_Msg_ConvertDatabaseFrom = "Convert database from"
        gstrLge_Msg_EraseCompany = "Erase Company?" '* '“Radera Verksamhetsområde?”
        gstrLge_Msg_EraseDistrArea = "Erase Distribution Area?"
        gstrLge_Msg_EraseDistrict = "Erase District?"
        gstrLge_Msg_EraseProduct = "Erase Product?"
        gstrLge_Msg_EraseStation = "Erase Station?"
        gstrLge_Msg_EraseUser = "Erase User?"
        gstrLge_MsgBody = "Message Body" '*
        gstrLge_MsgSubject = "Message Subject" '*
        ' This message names the program itself inside its text, so renaming the program means
        ' editing this literal as well.
        gstrLge_MustRestart = "You have to restart MFM 3000 Software for the change to work!" '*

        gstrLge_Name = "Name"
        gstrLge_NetVolume = "Net Volume"
        gstrLge_NetworkCommunication = "Network Communication"
        gstrLge_New = "New"
        gstrLge_NewCompany = "New company"
        gstrLge_NewDistrArea = "New distribution area"
        gstrLge_NewDistrict = "New district"
        gstrLge_NewProduct = "New product"
        gstrLge_NewStation = "New station"
        gstrLge_NewUser = "New user"
        gstrLge_Next = "Next"
        gstrLge_NoAnswer = "No Answer"
        gstrLge_NominalVolume = "Nominal volume"
        gstrLge_NoOfCallRetries = "Number of Call Tryings"
        gstrLge_NoOfQuests = "Max Quests"
        gstrLge_NoOfRingsToAnswer = "Number of ring signals"
        gstrLge_Norwegian = "Norwegian"
        gstrLge_NotCorrectVolume = "Not Correct Volume!"
        gstrLge_NotUsed = "Not used"
        ' The value "No" follows the same pattern as "Phone No" and "Order No" elsewhere in this
        ' list and is stored as those two letters only.
        gstrLge_Number = "No"

        gstrLge_Object = "Object"
        gstrLge_Objectgroup = "Object group"
        gstrLge_OldVolumes = "Old volumes"
        gstrLge_OnlyHighWater = "Only High Water"
        gstrLge_Open = "Open"
        gstrLge_Options = "Options"
        gstrLge_OrderNo = "Order No"
        gstrLge_Organization = "Organization"
        gstrLge_Output = "Output"
        gstrLge_Overfilled = "Overfilled"

        gstrLge_Parity = "Parity"
        gstrLge_Passed = "Passed"
        gstrLge_Password = "Password"
        gstrLge_Path = "Path"
        gstrLge_Percent = "Percent"
        gstrLge_Period = "Period"
        gstrLge_PhoneNo = "Phone No"
        gstrLge_Port = "Port"
        gstrLge_Power = "Power"
        gstrLge_Print = "Print"
        gstrLge_ProbeAlarm = "Probe Alarm"
        gstrLge_ProbeCommunicationAlarm = "Probe Communication Alarm"
        gstrLge_ProbeNoAnswerError = "Probe No Answer Alarm"
        gstrLge_ProbeNotConfiguredError = "Probe Not Configured Alarm"
        gstrLge_ProbeReducedAccuracyError = "Probe Reduced Accuracy Alarm"
        gstrLge_ProbeTempMeasError = "Temperature Measure Alarm"
        gstrLge_ProbeType = "Probe Type" '*
        gstrLge_Product = "Product"
        gstrLge_ProductCode = "Product Code"
        gstrLge_ProductName = "Product Name"
        gstrLge_Project = "Project"
        gstrLge_Protocol = "Protocol"
        gstrLge_Publishing = "Publishing"
        gstrLge_Pump = "Pump"

        gstrLge_Receive = "Receive"
        ' Text in trailing comments on these lines is not part of the assigned value; only the
        ' quoted literal reaches the variable.
        gstrLge_RecipientName = "Recipient Name" 'Mottagarens namn
        gstrLge_ReconciliationAlarm = "Reconciliation Alarm" '*
        gstrLge_ReconciliationInterval = "Reconciliation Interval" '*
        gstrLge_Remarks = "Remarks"
        gstrLge_RemoteAccessService = "Remote Access Service" '*
        gstrLge_RemoteHostName = "Remote Host" '*
        gstrLge_Reorder = "Reorder"
        gstrLge_ReorderVolume = "Reorder volume"
        gstrLge_RepairCompress = "Repair/Compress"
        gstrLge_ReportFetchInProgress = "Report fetching in progress..."
        gstrLge_ReportTime = "Report Time" '*
        gstrLge_Reset = "Reset"
        gstrLge_ResetCommand = "Reset command"
        gstrLge_Resolution = "Resolution"
        gstrLge_Result = "Result"
        gstrLge_RetryInterval = "Retry interval" '**
        gstrLge_Round = "Round"

        gstrLge_SafetyVolume = "Safety Volume" '*
        gstrLge_Sales = "Sales"
        gstrLge_SatelliteCallCommand = "Satellite call command"
        gstrLge_SatelliteComputer = "Satellite computer"
        gstrLge_SatelliteStationNo = "Satellite ID No"
        gstrLge_Save = "Save"
        gstrLge_Saved = "Saved"
        gstrLge_Search = "Search"
        gstrLge_Sec = "Sec."
        gstrLge_Select = "Select"
        gstrLge_Selected = "Selected"
        gstrLge_SelectedUllage = "Selected Ullage"
        gstrLge_Send = "Send"
        gstrLge_SenderName = "Sender Name" 'Avsändarens namn
        gstrLge_SendingInterval = "Sending interval"
        gstrLge_SerialCommPortNo = "Serial Communication Port No:"
        gstrLge_SerialCommunication = "Serial Communication"
        gstrLge_SerialNo = "Serial number"
        gstrLge_Set = "Set"
        ' The gstrLge_Short entries hold compact forms alongside fuller labels elsewhere, for
        ' example "TotVolume" here versus "Capacity" in gstrLge_Capacity. Shortening or
        ' lengthening one has no effect on its counterpart.
        gstrLge_ShortCapacity = "TotVolume"
        gstrLge_ShortDeliveryDate = "Dlv Date"
        gstrLge_ShortMeasuredVolume = "Volume"
        gstrLge_ShortSelected = "Sel."
        gstrLge_ShortTemperature = "Temp"
        gstrLge_ShowPassword = "Show password"
        gstrLge_Signal = "Signal"
        gstrLge_SMSNo = "GSM-Phoneno"
        gstrLge_Spectrum = "Spectrum"
        gstrLge_SpectrumInterval = "Spectrum interval"
        gstrLge_Square = "Square"
        gstrLge_Standard = "Standard"
        gstrLge_Start = "Start"
        gstrLge_StartMethod = "Start method"
        gstrLge_StartWindowState = "Start Window State"
        gstrLge_StartVolume = "Start Volume"
        gstrLge_Station = "Station"
        gstrLge_StationName = "Station Name"
        gstrLge_StationNo = "Station ID"
        gstrLge_Stations = "Stations"
        gstrLge_Status = "Status"
        gstrLge_Stop = "Stop"
        gstrLge_Stored = "Stored"
        gstrLge_Sum = "Sum"
        ' These confirmation prompts end without a question mark or trailing space, so whatever
        ' completes the question, such as a period or a station name, has to add both.
        gstrLge_SureAboutDeletingLoggBefore = "Are you sure about deleting all logg data before"
        gstrLge_SureAboutImportingStation = "Are you sure about importing the station"
        gstrLge_SureAboutRepairingDatabase = "Are you sure about repairing the database?"
        gstrLge_SureAboutStoppingMeasurement = "Are you sure about stopping measurement?"
        gstrLge_SureAboutUpdatingDatabase = "Are you sure about updating the database?"
        gstrLge_Swedish = "Swedish"
        gstrLge_SystemAlarm = "System Alarm"
        gstrLge_SystemName = "System Name"

        gstrLge_Tank = "Tank"
        gstrLge_TankConfig = "Tank Configuration"
        gstrLge_TankNo = "Tank no"
        gstrLge_TankTable = "Tank Table"
        gstrLge_TankVolume = "Tank Volume"
        gstrLge_TCPPort = "TCP Port" '*
        gstrLge_TeleFaxNo = "Telefax No"
        gstrLge_Temperature = "Temperature"
        gstrLge_Text = "Text"
        gstrLge_TheftAlarm = "Theft Alarm"
        gstrLge_Thermometer = "Thermometer"
        gstrLge_Time = "Time"
        gstrLge_TimeOut = "TimeOut"
        gstrLge_Times = "Times"
        gstrLge_To = "To"
        gstrLge_ToCommandModeCommand = "To command mode"
        gstrLge_ToleranceAlarm = "Tolerance Alarm"
        gstrLge_TotalUllage = "Total Ullage"
        gstrLge_Type = "Type"

        gstrLge_Ullage = "Ullage"
        gstrLge_UllageFactor = "Ullage Factor"
        ' This phrase has no closing punctuation or detail of its own; any explanation of the
        ' error must be appended to it.
        gstrLge_UnexpectedError = "An unexpected error"
        gstrLge_Units = "Units"
        gstrLge_Unknown = "Unknown"
        gstrLge_UnZoom = "Unzoom"
        gstrLge_Update = "Update"
        gstrLge_UserName = "User Name"
        gstrLge_UpperFreq = "Upper frequency"

        gstrLge_Water = "Water"
        gstrLge_WaterLevel = "Water Level"
        gstrLge_WaterLevelAlarm = "Water alarm"
        gstrLge_WaterLevelWarning = "Water warning"
        gstrLge_WaveInterval = "Wave Interval"
        ' Assignments are not strictly alphabetical here, as this line sits among the W entries.
        ' Since each line is independent, moving lines to reorder them changes nothing at run
        ' time.
        gstrLge_Velocity = "Sonic speed mm/s"
        gstrLge_Win_Device = "Device"
        gstrLge_Win_Folder = "Folder"
        gstrLge_Win_Location = "Location"

        gstrLge_Visible = "Visible"
        gstrLge_Volume = "Volume"
        gstrLge_VolumeDecreaseAlarm = "Volume Decrease"
        gstrLge_VolumeDecreaseInProgress = "Volume decrease in progress"
        gstrLge_VolumeIncreaseAlarm = "Volume Increase"
        gstrLge_VolumeIncreaseInProgress = "Volume increase in progress"
        gstrLge_VolumeUnit = "Volume Unit"

        ' The message carries its own exclamation mark, so it is complete as it stands and needs
        ' no further text.
        gstrLge_WrongPassword = "Wrong password, try again!"

        gstrLge_Year = "Year"
        ' Ends the English set; variables assigned earlier in this procedure keep these values
        ' until some later assignment changes them.
        gstrLge_Year_Week = "Year-Week"

#End Region

    End Sub

    ''' <summary>
    ''' Builds one English paragraph on each call by appending fixed pieces and returns it. It reads
    ''' and writes no shared state, so its result is the same whichever language text the gstrLge_
    ''' variables currently hold. Being Public inside a module, it needs no instance and is reached
    ''' through the module's name.
    ''' </summary>
    Public Function EngMonitorInfoText() As String
        ' The variable starts uninitialised, but the first line assigns it before any append, so
        ' the later appends always build on a real string.
        Dim retStr As String

        ' Each piece ends with a space, so sentences stay separated when the next piece is added.
        ' Pieces that also begin with a space produce a double space at that join in the returned
        ' text.
        retStr = "lorrevexMonitor is a Windows software for monitoring and data aquisition "
        retStr += "in cisterns at gas stations, in fuel storages etc. "
        ' This sentence is spread over three appends. Its spacing comes entirely from the spaces
        ' at the edges of the pieces, so splitting or merging them means checking those spaces
        ' again.
        retStr += "The development started 1995 in cooperation with Anders Holm, "
        retStr += " lorrevex AB and Per Lindqvist, Northfield Systems AB, "
        retStr += " both from Stockholm Sweden. "
        retStr += "The development continues and is guided by your wishes and critic, "
        retStr += " all reactions are welcome. "
        ' The three literals are first joined with the ampersand across continued lines and then
        ' appended as one unit; the result is the same as three separate appends.
        retStr += "lorrevexMonitor logs locally Volume, Level, Temperature, Water level and " & _
                  "Deliveries and relays these data on request at telephone call from lorrevexTank, " & _
                  "another PC program from lorrevex for depoes etc. "
        ' This is the last piece, so the paragraph returned ends with this colon.
        retStr += "lorrevexMonitor can fetch data from several different systems:"

        ' A fresh string is returned each call; callers may keep or change their copy without
        ' affecting later calls.
        Return retStr
    End Function


End Module
