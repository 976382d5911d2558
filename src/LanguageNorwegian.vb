' Loads the Norwegian interface text into the program's shared language fields and builds a
' Norwegian "about" paragraph. SetNorwegian writes one string into each LanguageGlobal.gstrLge_
' field it names, replacing whatever value the field held before, so screens, menus and messages
' that read those fields afterwards show this wording. The sub keeps no state of its own and reads
' nothing, so calling it again just writes the same values a second time. NorwMonitorInfoText is
' independent of the sub: it returns a new string on each call and touches no shared field. Both
' members are Friend, so only code in the same assembly can call them.
Option Strict Off

Friend Module LanguageNorwegian

    ''' <summary>
    ''' Private constant holding this module's own name as text, visible only inside the module.
    ''' </summary>
    Private Const mstrModuleName As String = "LanguageNorwegian"

    '------------------------------------------------------------------------------
    '------------------------------------------------------------------------------
    '                           SetNorwegian
    '------------------------------------------------------------------------------
    Friend Sub SetNorwegian()
        ' Every statement in this sub is a plain assignment of a literal to a field of
        ' LanguageGlobal. No statement reads another field, so the order of the assignments has no
        ' effect on the result, and a field the sub does not name keeps whatever value it already
        ' had.
        LanguageGlobal.gstrLge_AckDifference = "Ack Differens"
        LanguageGlobal.gstrLge_Activation = "Aktivisering"
        LanguageGlobal.gstrLge_ActiveAlarms = "Aktive alarmer"
        LanguageGlobal.gstrLge_Administration = "Administration"
        LanguageGlobal.gstrLge_Adress = "Adresse"
        LanguageGlobal.gstrLge_Alarm = "Alarm"
        ' These three values stop mid-phrase with no trailing space. Code that appends a station
        ' name or a time after one of them has to supply the separating space itself.
        LanguageGlobal.gstrLge_Alarm_FailedSendingAlarmTo = "Kunne ikke sende alarm til"
        LanguageGlobal.gstrLge_Alarm_FailedSendingDataTo = "Kunne ikke sende data til"
        LanguageGlobal.gstrLge_Alarm_NoContactSince = "Ingen kontakt siden"
        LanguageGlobal.gstrLge_AlarmCall = "Alarmoppringing"
        LanguageGlobal.gstrLge_AlarmMsgOnScreen = "Visa alarmmeddelanden"
        LanguageGlobal.gstrLge_AlarmVolume = "Alarmvolum"
        LanguageGlobal.gstrLge_All = "Alle"
        ' The leading space is part of the stored value, so anything that shows, compares or sorts
        ' this text sees the space as its first character.
        LanguageGlobal.gstrLge_AllDistricts = " Alle distrikt"
        LanguageGlobal.gstrLge_AnswerCommand = "Svarkommando"
        LanguageGlobal.gstrLge_AttachFile = "Vedlagt fil"
        LanguageGlobal.gstrLge_AutomaticCalls = "Automatoppringing"
        LanguageGlobal.gstrLge_AutoPrinterName = "Automatisk utskrift"
        LanguageGlobal.gstrLge_BarsPerDecade = "Staplar/Dekad"
        LanguageGlobal.gstrLge_Battery = "Batteri"
        LanguageGlobal.gstrLge_BaudRate = "Hastighet"
        LanguageGlobal.gstrLge_Board = "Kort"
        LanguageGlobal.gstrLge_BurstLength = "Burstlängd"
        LanguageGlobal.gstrLge_Busy = "Opptatt"

        ' Blank lines here only break the assignments into loose alphabetical groups by field
        ' name. They have no effect on what is assigned.
        LanguageGlobal.gstrLge_Calculate = "Kalkyl"

        LanguageGlobal.gstrLge_Calibrate = "Calibrate"
        LanguageGlobal.gstrLge_Calibration = "Calibration"
        LanguageGlobal.gstrLge_CalibrationLog = "Kalibreringslogg"
        LanguageGlobal.gstrLge_CallCommand = "Uppringkommando"

        ' Progress words such as this one and the connect, disconnect and hang-up forms further
        ' down are short status texts. They end with no punctuation, unlike the longer message
        ' sentences.
        LanguageGlobal.gstrLge_Calling = "Ringer opp"
        LanguageGlobal.gstrLge_Cancel = "Avbryt"
        LanguageGlobal.gstrLge_CanNotFindDatabase = "Finner ikke databasen"

        LanguageGlobal.gstrLge_CanNotOpen = "Kan ikke åpne"
        LanguageGlobal.gstrLge_CanNotOpenComPort = "Kan ikke åpne kommunikasjonsporten"
        LanguageGlobal.gstrLge_CantFindEncompass = "Finner ikke Encompass!"
        LanguageGlobal.gstrLge_CantReadCfgFile = "Kan ikke lese stasjonens konfigureringsfil!"
        LanguageGlobal.gstrLge_Capacity = "Totalvolum"
        LanguageGlobal.gstrLge_Changed = "Endret"
        LanguageGlobal.gstrLge_Channel = "Kanal"
        LanguageGlobal.gstrLge_Checksum = "Checksumma"

        LanguageGlobal.gstrLge_Close = "Lukk"

        LanguageGlobal.gstrLge_Color = "Farge"
        LanguageGlobal.gstrLge_CommChannel = "Kanal"
        LanguageGlobal.gstrLge_CommType = "Kommunikationstyp"
        LanguageGlobal.gstrLge_Communication = "Kommunikasjon"
        LanguageGlobal.gstrLge_CommunicationError = "Communication error"
        ' The value starts with a period, so the visible label begins with the file extension it
        ' refers to.
        LanguageGlobal.gstrLge_ConfigFileName = ".CFG-filNavn"
        LanguageGlobal.gstrLge_Configuration = "Konfigurasjon"
        LanguageGlobal.gstrLge_Configure = "Konfigurere"

        LanguageGlobal.gstrLge_Connect = "Anslut"
        LanguageGlobal.gstrLge_Connecting = "Kobler til"
        LanguageGlobal.gstrLge_Consumption = "Forbruk"

        LanguageGlobal.gstrLge_Contact = "Kontaktmann"
        LanguageGlobal.gstrLge_ConvertData = "Konvertere data"
        LanguageGlobal.gstrLge_CopyTo = "Kopi til"
        LanguageGlobal.gstrLge_CountryCode = "Landskod"
        LanguageGlobal.gstrLge_Create = "Lage"
        LanguageGlobal.gstrLge_Danish = "Dansk"

        LanguageGlobal.gstrLge_Database = "Database"
        LanguageGlobal.gstrLge_DatabaseCare = "Databasvård"
        LanguageGlobal.gstrLge_DatabaseIsUpdated = "Databasen er oppdatert!"
        LanguageGlobal.gstrLge_DatabaseMustBeUpdated = "Databasen må oppdateres eller är ej fullt åtkomlig via nätverket!"
        LanguageGlobal.gstrLge_DataCommunicationChannel = "Datakommunikasjonskanal"
        LanguageGlobal.gstrLge_DataFetchingFrom = "Datahenting fra"
        LanguageGlobal.gstrLge_DataFetchInSequence = "Datahenting i sekvens"

        LanguageGlobal.gstrLge_DataStopBits = "Data/Stopbits"
        LanguageGlobal.gstrLge_DataTransferInProgress = "Dataoverføring pågår..."

        LanguageGlobal.gstrLge_Date = "Dato"
        LanguageGlobal.gstrLge_Date_Time = "Datum/Tid"
        ' Unlike the labels around it, this value is a date pattern. Whatever formats dates with
        ' it reads the letters as year, month and day placeholders, so editing it changes how
        ' dates are laid out, not just the wording.
        LanguageGlobal.gstrLge_DateFormat = "yyyy-mm-dd"

        LanguageGlobal.gstrLge_Day = "Dag"

        ' Day and Days hold different words, not singular and plural of the same one. Days uses
        ' the word for a full 24-hour period, which matches the per-day unit set further down
        ' under LitresProDay.
        LanguageGlobal.gstrLge_Days = "Døgn"
        LanguageGlobal.gstrLge_DeadVolume = "Dödvolym"
        ' The prompt carries its own input hint in parentheses and ends with a colon. The hint
        ' asks for a four-digit year and a two-digit month, so a caller that validates the entry
        ' should expect that shape.
        LanguageGlobal.gstrLge_DeleteBeforePeriod = "Slett alle loggdata før (åååå-mm):"
        LanguageGlobal.gstrLge_DeleteLogg = "Slett Loggdata"
        LanguageGlobal.gstrLge_DeletingCompleted = "Sletting ferdig!"
        LanguageGlobal.gstrLge_DeletingInProgress = "Sletting pågår..."

        LanguageGlobal.gstrLge_Deliveries = "Leveringer"
        LanguageGlobal.gstrLge_Delivery = "Levering"
        LanguageGlobal.gstrLge_DeliveryDecreaseTimeLimit = "Volymminskningstid"
        LanguageGlobal.gstrLge_DeliveryincreaseTimeLimit = "Volymökningstid"
        LanguageGlobal.gstrLge_DeliveryIncreaseVolumeLimit = "Volymökningsgräns"
        LanguageGlobal.gstrLge_DeliveryInProgress = "Levering pågår"
        LanguageGlobal.gstrLge_DeliveryInternalControl = "Intern Leveranskontroll"
        LanguageGlobal.gstrLge_DeliveryMinVolume = "Minsta leveransvolym"
        LanguageGlobal.gstrLge_DeliveryRegistration = "Leveringsregistrering"
        LanguageGlobal.gstrLge_Density = "Tetthet kg/l"
        LanguageGlobal.gstrLge_Department = "Avdelning"
        LanguageGlobal.gstrLge_DialCommand = "Oppringing"
        LanguageGlobal.gstrLge_Difference = "Differens"
        ' Both port labels, this one and SerialCommPortNo further down, end with a colon, so a
        ' number placed after them needs no extra punctuation.
        LanguageGlobal.gstrLge_DirectCommPort = "Direkte kommunikasjonsportnr:"
        LanguageGlobal.gstrLge_Directories = "Dataområden"

        LanguageGlobal.gstrLge_DisableAll = "Avmarkera alla"
        LanguageGlobal.gstrLge_Disconnect = "Kobla ned"
        LanguageGlobal.gstrLge_Disconnecting = "Kobler ned"

        LanguageGlobal.gstrLge_District = "Distrikt"
        LanguageGlobal.gstrLge_DistrictReport = "Distriktsrapport"
        LanguageGlobal.gstrLge_Division = "Fördelning"
        LanguageGlobal.gstrLge_DoesntCommunicate = "doesn´t communicate"

        LanguageGlobal.gstrLge_DomainName = "Domenenavn"
        LanguageGlobal.gstrLge_DuplicateStationName = "Stasjonsnavnet finnes allerede!"

        LanguageGlobal.gstrLge_EmailAdress = "E-mail adresse"
        LanguageGlobal.gstrLge_EnableAll = "Markera alla"
        LanguageGlobal.gstrLge_Enabled = "Aktiv"
        LanguageGlobal.gstrLge_EncompassAlarm = "Encompass alarmer"
        LanguageGlobal.gstrLge_EndVolume = "Slutvolym"
        LanguageGlobal.gstrLge_English = "Engelsk"
        LanguageGlobal.gstrLge_Erase = "Slett"
        LanguageGlobal.gstrLge_EraseDataBefore = "Erase data before"

        ' Error is a one-word heading, while ErrorMessages is a plural label for a list. Both are
        ' set so screens can use either form.
        LanguageGlobal.gstrLge_Error = "Fejl"
        LanguageGlobal.gstrLge_ErrorMessages = "Feilmeldinger"

        ' The Events_ values, like the Alarm_ ones above, stop right before a target name or
        ' address and have no trailing space.
        LanguageGlobal.gstrLge_Events_AlarmSentTo = "Sendt alarm til"
        LanguageGlobal.gstrLge_Events_DataReceivedFrom = "Mottaget data från"
        LanguageGlobal.gstrLge_Events_DataSentTo = "Sendt data til"

        ' Several action words in this part (Export, Fetch, Generate, Import) are bare verbs for
        ' buttons or menu items and carry no punctuation or ellipsis.
        LanguageGlobal.gstrLge_Export = "Exportera"
        LanguageGlobal.gstrLge_Exposure = "Exponering"
        LanguageGlobal.gstrLge_External = "Extern"

        LanguageGlobal.gstrLge_Failed = "Ikke Godkjent"
        LanguageGlobal.gstrLge_Fetch = "Hämta"
        LanguageGlobal.gstrLge_FileName = "Filnavn"
        LanguageGlobal.gstrLge_Finnish = "Finska"
        LanguageGlobal.gstrLge_French = "Franska"

        LanguageGlobal.gstrLge_From = "Fra"
        LanguageGlobal.gstrLge_Fueling = "Tankning"
        LanguageGlobal.gstrLge_FunctionAlarm = "Funktionsalarm"

        LanguageGlobal.gstrLge_General = "Generell"

        LanguageGlobal.gstrLge_Generate = "Generera"
        LanguageGlobal.gstrLge_German = "Tyska"
        LanguageGlobal.gstrLge_Graphic = "Grafikk"
        LanguageGlobal.gstrLge_Group = "Grupp"

        LanguageGlobal.gstrLge_HangingUp = "Avslutter samtale"
        LanguageGlobal.gstrLge_HangUp = "Avslutt"
        LanguageGlobal.gstrLge_HangupCommand = "Avslutningskommando"
        ' The trailing space is part of the value, so a procedure name appended straight after it
        ' reads as a separate word. Removing the space would run the two words together.
        LanguageGlobal.gstrLge_HasOccurred = "har oppstått i prosedyren "

        LanguageGlobal.gstrLge_HidePassword = "Skjul passord"

        ' The high and low volume texts come in pairs: an alarm text and a warning text for each
        ' level. The water level fields further down follow the same alarm and warning pattern.
        LanguageGlobal.gstrLge_HighVolumeAlarm = "Høynivåalarm"
        LanguageGlobal.gstrLge_HighVolumeWarning = "Høynivåvarsel"

        LanguageGlobal.gstrLge_History = "Historikk"
        LanguageGlobal.gstrLge_HostAdress = "Vertsmaskinadresse"
        LanguageGlobal.gstrLge_HostCallCommand = "Vertsoppringning"
        LanguageGlobal.gstrLge_HostComputer = "Vertsmaskin"
        LanguageGlobal.gstrLge_HostName = "Vertsmaskin navn"

        LanguageGlobal.gstrLge_Hours = "Timmar"

        LanguageGlobal.gstrLge_Import = "Importera"
        LanguageGlobal.gstrLge_IncomingCall = "Innkommende samtale"
        LanguageGlobal.gstrLge_Information = "Informasjon"
        LanguageGlobal.gstrLge_InitCommand = "Initiering"
        LanguageGlobal.gstrLge_Initiating = "Initierer..."
        LanguageGlobal.gstrLge_Input = "Innsignal"

        LanguageGlobal.gstrLge_Instrument = "Instrument"
        LanguageGlobal.gstrLge_Interface = "Interface"
        LanguageGlobal.gstrLge_Internal = "Intern"
        LanguageGlobal.gstrLge_Interrupted = "Avbrudd"
        LanguageGlobal.gstrLge_Interval = "Intervall"
        ' These values begin with a lower-case word and no leading space. They read as the second
        ' half of a sentence whose subject, such as a file or record name, is placed in front of
        ' them by the caller together with a space.
        LanguageGlobal.gstrLge_IsDestroyed = "er skadet, skal jeg forsøke reparere?"
        LanguageGlobal.gstrLge_IsErased = "er slettet"
        ' Unlike the fragments just above, this value is a complete sentence with its own capital
        ' letter and final period.
        LanguageGlobal.gstrLge_IsLogged = "Hendelsen er logget for senare analyse."

        LanguageGlobal.gstrLge_Language = "Språk"
        LanguageGlobal.gstrLge_Lasts = "Varer"
        LanguageGlobal.gstrLge_Latest = "Senaste"
        LanguageGlobal.gstrLge_LeakageAlarm = "Lekkasjealarm"
        LanguageGlobal.gstrLge_LeakRate = "Lekkasjemengde"
        LanguageGlobal.gstrLge_Level = "Nivå"
        LanguageGlobal.gstrLge_LevelBalance = "Nivåbalans"
        LanguageGlobal.gstrLge_LevelMeasError = "Nivåmätfel"
        LanguageGlobal.gstrLge_LevelMeasSystem = "Nivåmätsystem"
        LanguageGlobal.gstrLge_LimitValue = "Grenseverdi"
        LanguageGlobal.gstrLge_Line = "Linje"
        LanguageGlobal.gstrLge_LineChart = "Linjediagram"
        LanguageGlobal.gstrLge_Listening = "Lytter"
        ' Unit labels are lower case and short, so they can follow a number directly. LitresProDay
        ' uses an abbreviated unit, and LitresPro5Minutes puts the interval straight into the
        ' text.
        LanguageGlobal.gstrLge_Litres = "liter"
        LanguageGlobal.gstrLge_LitresPro5Minutes = "liter/5min"
        LanguageGlobal.gstrLge_LitresProDay = "l/døgn"

        LanguageGlobal.gstrLge_Local = "Lokal"
        LanguageGlobal.gstrLge_Logging = "Logges"
        LanguageGlobal.gstrLge_LoggingInterval = "Loggningsintervall"
        LanguageGlobal.gstrLge_LowerFreq = "Lägre frekvens"
        LanguageGlobal.gstrLge_LowPressureAlarm = "Lavtrycksalarm"
        LanguageGlobal.gstrLge_LowVolume = "Lavvolum"
        LanguageGlobal.gstrLge_LowVolumeAlarm = "Lavnivåalarm"
        LanguageGlobal.gstrLge_LowVolumeWarning = "Lavnivåvarsel"

        ' The Max and Min fields form pairs (level, value, volume), and MaxWaterLevel and
        ' MaxPoints extend the same naming. Each pair has to be set together for both ends of a
        ' range to show in Norwegian.
        LanguageGlobal.gstrLge_Marker = "Markör"
        LanguageGlobal.gstrLge_MaxLevel = "Maxnivå"
        LanguageGlobal.gstrLge_MaxPoints = "Max Punkter"
        LanguageGlobal.gstrLge_MaxValue = "Maxverdi"
        LanguageGlobal.gstrLge_MaxWaterLevel = "Maxvannivå"
        LanguageGlobal.gstrLge_MaxVolume = "Maxvolum"
        LanguageGlobal.gstrLge_MeanValue = "Medelvärde"
        LanguageGlobal.gstrLge_MeasCount = "Mätningar"
        LanguageGlobal.gstrLge_MeasInterval = "Mätintervall"
        LanguageGlobal.gstrLge_MeasuredVolumeLasts = "Aktuellt volym varer"
        LanguageGlobal.gstrLge_Measurement = "Måling"
        LanguageGlobal.gstrLge_MeasurementInProgress = "Måling pågår"
        LanguageGlobal.gstrLge_MeasurementStopped = "Måling stoppet"
        LanguageGlobal.gstrLge_MeasValueUpdate = "Måleverdioppdatering"
        LanguageGlobal.gstrLge_Millimeters = "millimeter"
        LanguageGlobal.gstrLge_Milliseconds = "millisek"
        LanguageGlobal.gstrLge_MinLevel = "Minnivå"
        LanguageGlobal.gstrLge_Minutes = "Minuter"
        LanguageGlobal.gstrLge_MinValue = "Minverdi"
        LanguageGlobal.gstrLge_MinVolume = "Minvolum"

        ' The Mnu_ values are top-level menu captions. Some words, such as Open, History and Save,
        ' get the same text as the general fields for those words set elsewhere in this sub, so a
        ' change to one does not carry over to the other.
        LanguageGlobal.gstrLge_Mnu_About = "Om"
        LanguageGlobal.gstrLge_Mnu_Comm = "Kommunikasjon"
        LanguageGlobal.gstrLge_Mnu_CreateDatabase = "Lage database"
        LanguageGlobal.gstrLge_Mnu_Exit = "Avslutt"
        LanguageGlobal.gstrLge_Mnu_File = "Arkiv"
        LanguageGlobal.gstrLge_Mnu_History = "Historikk"
        LanguageGlobal.gstrLge_Mnu_ImportStation = "StasjonsImport"
        LanguageGlobal.gstrLge_Mnu_Info = "Info"
        LanguageGlobal.gstrLge_Mnu_Manual = "Manuell"
        LanguageGlobal.gstrLge_Mnu_Open = "Åpne"
        LanguageGlobal.gstrLge_Mnu_OpenDatabase = "Öppna database"
        LanguageGlobal.gstrLge_Mnu_Primary = "Primær"
        LanguageGlobal.gstrLge_Mnu_Print = "Utskrift"
        LanguageGlobal.gstrLge_Mnu_Priority = "Prioritet"
        LanguageGlobal.gstrLge_Mnu_Reports = "Rapporter"
        LanguageGlobal.gstrLge_Mnu_Save = "Lagre"
        LanguageGlobal.gstrLge_Mnu_Secondary = "Sekundær"
        LanguageGlobal.gstrLge_Mnu_UpdateDatabase = "Uppdatera database"

        ' The MnuComm_ values are captions for the communication submenu. Most are verb phrases
        ' for commands that start an action.
        LanguageGlobal.gstrLge_MnuComm_DataFetch = "Datahenting"
        LanguageGlobal.gstrLge_MnuComm_DataSend = "Datasending"
        LanguageGlobal.gstrLge_MnuComm_EmailSend = "Send Email"
        LanguageGlobal.gstrLge_MnuComm_EmptyCallQueue = "Töm uppringningskö"
        LanguageGlobal.gstrLge_MnuComm_FTPSend = "Send FTP"
        LanguageGlobal.gstrLge_MnuComm_Logg = "Kommunikasjonslogg"
        LanguageGlobal.gstrLge_MnuComm_OnLine = "OnLine"
        LanguageGlobal.gstrLge_MnuComm_SequenceCall = "Sekvensoppringning"
        LanguageGlobal.gstrLge_MnuComm_ServiceMode = "Serviceposisjon"
        LanguageGlobal.gstrLge_MnuComm_StartMeasurement = "Starta Måling"
        LanguageGlobal.gstrLge_MnuComm_StopMeasurement = "Stoppa Måling"

        ' The MnuConfig_ values name configuration screens. Most add a suffix meaning
        ' "configuration" to a noun, so each caption is one long compound word or a hyphenated
        ' phrase.
        LanguageGlobal.gstrLge_MnuConfig_Comm = "Kommunikasjonskonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_Company = "Bolagskonfiguration"
        LanguageGlobal.gstrLge_MnuConfig_DDE = "DDE-konfiguration"
        LanguageGlobal.gstrLge_MnuConfig_Delivery = "Leveranskonfiguration"
        LanguageGlobal.gstrLge_MnuConfig_DistrArea = "Distributionsområdeskonfiguration"
        LanguageGlobal.gstrLge_MnuConfig_District = "Distriktskonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_Email = "Email-konfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_FTP = "FTP-konfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_Input = "Innsignalkonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_Object = "Objektkonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_ObjectGroup = "Objektgruppskonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_Output = "Utsignalskonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_PointOfSales = "Point-of-Sales-konfiguration"
        LanguageGlobal.gstrLge_MnuConfig_Product = "Varekonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_PumpTankMap = "Pump-Tank Map"
        LanguageGlobal.gstrLge_MnuConfig_PumpTankMapping = "Pump-Tank Mapping"
        LanguageGlobal.gstrLge_MnuConfig_Receiver = "Oppringningskonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_Station = "Stasjonskonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_System = "Systemkonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_Tank = "Tankkonfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_Truck = "Truck-konfigurasjon"
        LanguageGlobal.gstrLge_MnuConfig_User = "User"
        LanguageGlobal.gstrLge_MnuConfig_WebService = "Web Service konfiguration"

        ' The MnuFile_ captions reuse text that also appears under Configuration and ConvertData,
        ' assigned separately above.
        LanguageGlobal.gstrLge_MnuFile_Config = "Konfigurasjon"
        LanguageGlobal.gstrLge_MnuFile_Convert = "Konvertere data"
        LanguageGlobal.gstrLge_MnuFile_Service = "Service"

        ' The MnuHist_ captions name history views. The Inventory entries split measurement
        ' history into level, temperature, water and product volume.
        LanguageGlobal.gstrLge_MnuHist_Alarm = "Alarmer"
        LanguageGlobal.gstrLge_MnuHist_Delivery = "Leveringer"
        LanguageGlobal.gstrLge_MnuHist_Events = "Hendelser"
        LanguageGlobal.gstrLge_MnuHist_Fillings = "Fillings"
        LanguageGlobal.gstrLge_MnuHist_Inventory = "Måling"
        LanguageGlobal.gstrLge_MnuHist_InventoryLevel = "Nivåhistorikk"
        LanguageGlobal.gstrLge_MnuHist_InventoryTemperature = "Temperaturhistorikk"
        LanguageGlobal.gstrLge_MnuHist_InventoryWater = "Vannhistorikk"
        LanguageGlobal.gstrLge_MnuHist_InventoryVolume = "Produktvolumhistorikk"
        LanguageGlobal.gstrLge_MnuHist_LeakTest = "Läckagetester"
        LanguageGlobal.gstrLge_MnuHist_PumpDeclination = "Pump declination"
        LanguageGlobal.gstrLge_MnuHist_Reconciliation = "Reconciliation"

        LanguageGlobal.gstrLge_MnuInfo_About = "About"

        ' The MnuReports_ captions name the report menu entries. Delivery here repeats the text of
        ' MnuHist_Delivery and Deliveries, each stored in its own field.
        LanguageGlobal.gstrLge_MnuReports_AlarmReport = "Alarmrapport"
        LanguageGlobal.gstrLge_MnuReports_Delivery = "Leveringer"
        LanguageGlobal.gstrLge_MnuReports_PrintAutoReport = "Utskrift autorapport"
        LanguageGlobal.gstrLge_MnuReports_ReOrderReport = "Bestillingsrapport"
        LanguageGlobal.gstrLge_MnuReports_Station = "Stasjonsrapport"
        LanguageGlobal.gstrLge_MnuReports_Ullage = "Ullagerapport"
        LanguageGlobal.gstrLge_MnuReports_Water = "Vannivårapport"

        LanguageGlobal.gstrLge_Mode = "Mode"
        LanguageGlobal.gstrLge_ModemCommunication = "Modemkommunikasjon"
        LanguageGlobal.gstrLge_ModemPhoneNo = "ModemTlfNr"
        LanguageGlobal.gstrLge_Month = "Måned"
        LanguageGlobal.gstrLge_Mother = "Moder"
        LanguageGlobal.gstrLge_Movement = "Rörelse"
        LanguageGlobal.gstrLge_Msg_ConvertDatabaseFrom = "Konvertere database fra"

        ' Each Msg_Erase value is a yes/no question ending in "?", asked before a record of that
        ' kind is removed. The matching New values further down label the creation of the same
        ' record kinds.
        LanguageGlobal.gstrLge_Msg_EraseCompany = "Slett Bolag?"
        LanguageGlobal.gstrLge_Msg_EraseDistrArea = "Slett Distributionsområde?"
        LanguageGlobal.gstrLge_Msg_EraseDistrict = "Slett Distrikt?"
        LanguageGlobal.gstrLge_Msg_EraseProduct = "Slett Produkt?"
        LanguageGlobal.gstrLge_Msg_EraseStation = "Slett Stasjon?"
        LanguageGlobal.gstrLge_Msg_EraseUser = "Slett Användare?"

        LanguageGlobal.gstrLge_MsgBody = "Melding"
        LanguageGlobal.gstrLge_MsgSubject = "Emne"
        ' A full sentence telling the user to restart before a change takes effect. It ends with
        ' "!" like the other warning sentences in this sub.
        LanguageGlobal.gstrLge_MustRestart = "Du må avslutte og starte på ny MFM 3000 Software for at endringen skal tre i kraft!"

        LanguageGlobal.gstrLge_Name = "Navn"
        LanguageGlobal.gstrLge_NetVolume = "Nettovolum"
        LanguageGlobal.gstrLge_NetworkCommunication = "Nätverkskommunikation"
        LanguageGlobal.gstrLge_New = "Ny"

        LanguageGlobal.gstrLge_NewCompany = "Nytt bolag"
        LanguageGlobal.gstrLge_NewDistrArea = "Nytt distributionsområde"
        LanguageGlobal.gstrLge_NewDistrict = "Nytt distrikt"
        LanguageGlobal.gstrLge_NewProduct = "Ny produkt"
        LanguageGlobal.gstrLge_NewStation = "Ny stasjon"
        LanguageGlobal.gstrLge_NewUser = "Ny användare"

        LanguageGlobal.gstrLge_Next = "Neste"
        LanguageGlobal.gstrLge_NoAnswer = "Ikke svar"
        LanguageGlobal.gstrLge_NominalVolume = "Nominal volume"
        LanguageGlobal.gstrLge_NoOfCallRetries = "Antal Uppringningsförsök"
        LanguageGlobal.gstrLge_NoOfQuests = "Max frågeantal"
        LanguageGlobal.gstrLge_NoOfRingsToAnswer = "Antall RingFørSvar"
        ' The language names in this sub (Danish, English, Finnish, French, German, Norwegian,
        ' Spanish, Swedish) are each written as this set shows them, so a language picker reading
        ' these fields lists every option in Norwegian wording.
        LanguageGlobal.gstrLge_Norwegian = "Norsk"
        LanguageGlobal.gstrLge_NotCorrectVolume = "Har ikke gitt korrekt volumverdi!"
        ' Starts in lower case, so it reads as a status after a preceding item name rather than as
        ' a standalone label.
        LanguageGlobal.gstrLge_NotUsed = "brukes ikke"

        LanguageGlobal.gstrLge_Number = "Nr"
        LanguageGlobal.gstrLge_Object = "Objekt"
        LanguageGlobal.gstrLge_Objectgroup = "Objektgrupp"
        LanguageGlobal.gstrLge_OldVolumes = "Gamla volumverdier"
        LanguageGlobal.gstrLge_OnlyHighWater = "Bare høyvann"
        LanguageGlobal.gstrLge_Open = "Åpne"
        LanguageGlobal.gstrLge_Options = "Alternativ"
        LanguageGlobal.gstrLge_OrderNo = "Ordernr"
        LanguageGlobal.gstrLge_Organization = "Organisation"
        LanguageGlobal.gstrLge_Output = "Utsignal"
        LanguageGlobal.gstrLge_Overfilled = "Overfilled"

        LanguageGlobal.gstrLge_Parity = "Paritet"
        ' Passed and Failed are set as a pair of result words. Failed is assigned further up under
        ' the F fields.
        LanguageGlobal.gstrLge_Passed = "Godkjent"
        LanguageGlobal.gstrLge_Password = "Passord"
        LanguageGlobal.gstrLge_Path = "Sökvei"
        LanguageGlobal.gstrLge_Percent = "Prosent"
        LanguageGlobal.gstrLge_Period = "Periode"
        LanguageGlobal.gstrLge_PhoneNo = "Telefonnr"
        LanguageGlobal.gstrLge_Port = "Port"
        LanguageGlobal.gstrLge_Power = "Kraft"
        LanguageGlobal.gstrLge_Print = "Utskrift"
        LanguageGlobal.gstrLge_ProbeAlarm = "Givaralarm"
        LanguageGlobal.gstrLge_ProbeCommunicationAlarm = "Givarkommunikationsalarm"
        LanguageGlobal.gstrLge_ProbeNoAnswerError = "Givare svarar ej"
        LanguageGlobal.gstrLge_ProbeNotConfiguredError = "Givare ej konfigurerad"
        LanguageGlobal.gstrLge_ProbeReducedAccuracyError = "Givare reducerad noggrannhet"
        LanguageGlobal.gstrLge_ProbeTempMeasError = "Temperaturmätfel"
        LanguageGlobal.gstrLge_ProbeType = "Probetype"
        LanguageGlobal.gstrLge_Product = "Vare"
        LanguageGlobal.gstrLge_ProductCode = "Varekode"
        LanguageGlobal.gstrLge_ProductName = "Varenavn"
        LanguageGlobal.gstrLge_Project = "Projekt"
        LanguageGlobal.gstrLge_Protocol = "Protokoll"
        LanguageGlobal.gstrLge_Publishing = "Publisering"
        LanguageGlobal.gstrLge_Pump = "Pump"

        LanguageGlobal.gstrLge_Receive = "Mottag"
        LanguageGlobal.gstrLge_RecipientName = "Mottagernavn"
        LanguageGlobal.gstrLge_ReconciliationAlarm = "ReconciliationsAlarm"
        LanguageGlobal.gstrLge_ReconciliationInterval = "Reconciliationsintervall"
        LanguageGlobal.gstrLge_Remarks = "Anm."
        LanguageGlobal.gstrLge_RemoteAccessService = "Fjerntilkobling"
        LanguageGlobal.gstrLge_RemoteHostName = "Fjärrdator"
        LanguageGlobal.gstrLge_Reorder = "Best.punkt"
        LanguageGlobal.gstrLge_ReorderVolume = "Bestillingsvolum"
        LanguageGlobal.gstrLge_RepairCompress = "Repair/Compress"
        LanguageGlobal.gstrLge_ReportFetchInProgress = "Rapporthenting pågår..."
        LanguageGlobal.gstrLge_ReportTime = "Rapporttid"
        LanguageGlobal.gstrLge_Reset = "Återställ"
        LanguageGlobal.gstrLge_ResetCommand = "Återställkommando"
        LanguageGlobal.gstrLge_Resolution = "Oppløsning"
        LanguageGlobal.gstrLge_Result = "Resultat"
        LanguageGlobal.gstrLge_RetryInterval = "Retry interval"
        LanguageGlobal.gstrLge_Round = "Runde"

        LanguageGlobal.gstrLge_SafetyVolume = "Skyddsvolym"
        LanguageGlobal.gstrLge_Sales = "Försäljn"
        LanguageGlobal.gstrLge_SatelliteCallCommand = "Satellittoppringing"
        LanguageGlobal.gstrLge_SatelliteComputer = "SatellittComputer"
        LanguageGlobal.gstrLge_SatelliteStationNo = "SatellittIDnr"
        LanguageGlobal.gstrLge_Save = "Lagre"
        LanguageGlobal.gstrLge_Saved = "Saved"

        LanguageGlobal.gstrLge_Search = "Sök"
        LanguageGlobal.gstrLge_Sec = "Sek."
        LanguageGlobal.gstrLge_Select = "Valg"
        LanguageGlobal.gstrLge_Selected = "Selected"
        LanguageGlobal.gstrLge_SelectedUllage = "Valgt Ullage"
        LanguageGlobal.gstrLge_Send = "Sänd"
        LanguageGlobal.gstrLge_SenderName = "Avsendernavn"
        LanguageGlobal.gstrLge_SendingInterval = "Sändningsintervall"
        LanguageGlobal.gstrLge_SerialCommPortNo = "Kommunikasjonsportnr:"
        LanguageGlobal.gstrLge_SerialCommunication = "Seriell Kommunikation"
        LanguageGlobal.gstrLge_SerialNo = "Serial number"
        LanguageGlobal.gstrLge_Set = "Sätt"
        ' The Short values are abbreviated forms of labels also set in full in this sub;
        ' ShortCapacity, for example, is a clipped form of the Capacity text. A change to one form
        ' is not copied to the other.
        LanguageGlobal.gstrLge_ShortCapacity = "Totvolum"
        LanguageGlobal.gstrLge_ShortDeliveryDate = "Levdag"
        LanguageGlobal.gstrLge_ShortMeasuredVolume = "MåltVolym"
        LanguageGlobal.gstrLge_ShortSelected = "Valgt"
        LanguageGlobal.gstrLge_ShortTemperature = "Temp"
        ' ShowPassword and HidePassword (set further up) form a toggle pair and must both be set
        ' for the switch to read correctly.
        LanguageGlobal.gstrLge_ShowPassword = "Vis Passord"
        LanguageGlobal.gstrLge_Signal = "Signal"
        LanguageGlobal.gstrLge_SMSNo = "SMS Nr."
        LanguageGlobal.gstrLge_Spanish = "Spansk"
        LanguageGlobal.gstrLge_Spectrum = "Spektrum"
        LanguageGlobal.gstrLge_SpectrumInterval = "Spektrumintervall"
        LanguageGlobal.gstrLge_Square = "Firkant"
        LanguageGlobal.gstrLge_Standard = "Standard"
        LanguageGlobal.gstrLge_Start = "Starta"
        LanguageGlobal.gstrLge_StartMethod = "Startmetod"
        LanguageGlobal.gstrLge_StartWindowState = "Windows størrelse ved start"
        LanguageGlobal.gstrLge_StartVolume = "Startvolym"
        LanguageGlobal.gstrLge_Station = "Stasjon"
        LanguageGlobal.gstrLge_StationName = "Stasjonsnavn"
        LanguageGlobal.gstrLge_StationNo = "StasjonsID"
        LanguageGlobal.gstrLge_Stations = "Stasjoner"
        LanguageGlobal.gstrLge_Status = "Status"
        LanguageGlobal.gstrLge_Stop = "Stopp"
        LanguageGlobal.gstrLge_Stored = "Lagrad"
        LanguageGlobal.gstrLge_Sum = "Sum"

        ' The three Sure prompts here differ in their endings: the deleting and importing prompts
        ' have no closing "?", so the caller can append a date or station name, while the
        ' repairing prompt is a complete question.
        LanguageGlobal.gstrLge_SureAboutDeletingLoggBefore = "Er du sikkker på at du vil slette alle loggdata før"
        LanguageGlobal.gstrLge_SureAboutImportingStation = "Er du sikker på at du vil importere stationen"
        LanguageGlobal.gstrLge_SureAboutRepairingDatabase = "Er du sikker på at du vil reparere databasen?"

        ' Complete yes/no question, asked before measurement is stopped.
        LanguageGlobal.gstrLge_SureAboutStoppingMeasurement = "Er du sikker på at du vil stoppe målingen?"

        LanguageGlobal.gstrLge_SureAboutUpdatingDatabase = "Er du sikker på at du vil oppdatere databasen?"
        LanguageGlobal.gstrLge_Swedish = "Svensk"
        LanguageGlobal.gstrLge_SystemAlarm = "System Alarm"
        LanguageGlobal.gstrLge_SystemName = "Systemnavn"

        LanguageGlobal.gstrLge_Tank = "Tank"
        LanguageGlobal.gstrLge_TankConfig = "Tankkonfigurering"
        LanguageGlobal.gstrLge_TankNo = "TankNr"
        LanguageGlobal.gstrLge_TankTable = "Tanktabell"
        LanguageGlobal.gstrLge_TankVolume = "Tankvolum"
        LanguageGlobal.gstrLge_TCPPort = "TCP Port"
        LanguageGlobal.gstrLge_TeleFaxNo = "Telefaxnr"
        LanguageGlobal.gstrLge_Temperature = "Temperatur"
        LanguageGlobal.gstrLge_Text = "Text"
        LanguageGlobal.gstrLge_TheftAlarm = "Stöldalarm"
        LanguageGlobal.gstrLge_Thermometer = "Termometer"
        LanguageGlobal.gstrLge_Time = "Tid"
        ' TimeOut, RetryInterval and the other interval labels name time settings. The unit words
        ' that go with them, such as Sec and Milliseconds, are separate fields.
        LanguageGlobal.gstrLge_TimeOut = "Ventetid"
        LanguageGlobal.gstrLge_Times = "Tidpunkter"
        LanguageGlobal.gstrLge_To = "Til"
        LanguageGlobal.gstrLge_ToCommandModeCommand = "Til KommandoMode"
        LanguageGlobal.gstrLge_ToleranceAlarm = "Toleransalarm"
        LanguageGlobal.gstrLge_TotalUllage = "Totalt Ullage"
        LanguageGlobal.gstrLge_Type = "Type"

        ' Ullage, TotalUllage and SelectedUllage keep "Ullage" inside the text, while UllageFactor
        ' uses a different compound word for the same idea.
        LanguageGlobal.gstrLge_Ullage = "Ullage"
        LanguageGlobal.gstrLge_UllageFactor = "Tomvolymfaktor"
        LanguageGlobal.gstrLge_UnexpectedError = "Uventet feil"
        LanguageGlobal.gstrLge_Units = "Enheter"
        LanguageGlobal.gstrLge_Unknown = "Ukjent"
        LanguageGlobal.gstrLge_UnZoom = "Zooma ut"
        LanguageGlobal.gstrLge_Update = "Oppdatere"
        LanguageGlobal.gstrLge_UserName = "Brukernavn"
        LanguageGlobal.gstrLge_UpperFreq = "Övre frekvens"

        LanguageGlobal.gstrLge_Water = "Vann"
        LanguageGlobal.gstrLge_WaterLevel = "Vannivå"
        LanguageGlobal.gstrLge_WaterLevelAlarm = "Vannalarm"
        LanguageGlobal.gstrLge_WaterLevelWarning = "Vannvarsel"
        LanguageGlobal.gstrLge_WaveInterval = "Vågintervall"

        ' The unit is part of the label text, so a value shown next to it needs no unit of its
        ' own.
        LanguageGlobal.gstrLge_Velocity = "Lydhast mm/s"
        ' The Win_ values label device, folder and location choices in dialogs.
        LanguageGlobal.gstrLge_Win_Device = "Tilkoble med"
        LanguageGlobal.gstrLge_Win_Folder = "Mappe"
        LanguageGlobal.gstrLge_Win_Location = "Oppringningssted"

        LanguageGlobal.gstrLge_Visible = "Synlig"
        LanguageGlobal.gstrLge_Volume = "Volum"
        ' The volume change fields come in pairs: an alarm name and an in-progress status that
        ' adds a word meaning "in progress".
        LanguageGlobal.gstrLge_VolumeDecreaseAlarm = "VolumReduksjon"
        LanguageGlobal.gstrLge_VolumeDecreaseInProgress = "VolumReduksjon pågår"
        LanguageGlobal.gstrLge_VolumeIncreaseAlarm = "Volumøkning"
        LanguageGlobal.gstrLge_VolumeIncreaseInProgress = "Volumøkning pågår"
        LanguageGlobal.gstrLge_VolumeUnit = "Volumenhet"
        LanguageGlobal.gstrLge_VolumeUnit = "Volumenhet"

        ' Complete sentence that both reports the error and asks the user to try again, ending
        ' with "!".
        LanguageGlobal.gstrLge_WrongPassword = "Feil passord, forsøk igjen!"

        ' Year_Week pairs year and week with a hyphen, matching the hyphenated year and month hint
        ' in the delete prompt above.
        LanguageGlobal.gstrLge_Year = "År"
        LanguageGlobal.gstrLge_Year_Week = "År-Vecka"
    End Sub

    ''' <summary>
    ''' Builds the Norwegian description paragraph by appending sentences to a local string and
    ''' returns it. No shared field is read or written, so the result depends only on the literals
    ''' below.
    ''' </summary>
    Friend Function NorwMonitorInfoText() As String
        Dim strInfo As String

        ' The first assignment uses = and later pieces use +=, so each call starts from this
        ' sentence rather than from any earlier text.
        strInfo = "lorrevexMonitor er et dataprogram for lokal overvåkning og datainnsamling i tanker på bensinstasjoner, i brenseldepot etc. "
        ' Each appended piece ends with a space, so the sentences join with one space between
        ' them.
        strInfo += "Utviklingen startet i 1995 i samarbeid mellom Lars Holm,  lorrevex AB og Per Dahl, Galnotec Datateknik AB,  begge fra Stockholm. "
        strInfo += "Utviklingen fortsetter og styres av dine ønsker og din kritikk,  alle reaksjoner er velkomne. "
        ' Longest sentence of the paragraph. It lists the logged quantities separated by commas
        ' and ends with a period and a space like the others.
        strInfo += "lorrevexMonitor logger lokalt Volum, Nivå, Temperatur, Vannivå og leveranser samt vidarebefordrer disse på begjæring vid oppringning per telefon til lorrevexTank, et annet PC-program fra lorrevex for depoer og lignende. "
        ' The last piece ends with a colon and no trailing space, so the returned text stops right
        ' after the colon.
        strInfo += "lorrevexMonitor kan hente måleverdier fra flera ulike målesystem:"

        ' Returns the finished text, built the same way on each call.
        Return strInfo
    End Function

End Module
