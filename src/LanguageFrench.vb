''' <summary>
''' Loads French interface text into the program's shared gstrLge_ string variables, and separately
''' returns a fixed information paragraph about the monitor program. SetFrench is a flat run of
''' independent assignments with no branching and no input, so the order of its lines has no effect
''' on the result and calling it twice leaves the same state as calling it once. Each variable it
''' assigns loses whatever text it held before, whether that came from another language or an
''' earlier call. Variables it does not assign keep their old values. Several values stay in
''' English, and several are lowercase fragments or end on a preposition, so they read as part of a
''' longer phrase. FrenchMonitorInfoText shares no state with SetFrench and does not depend on it
''' having run.
''' </summary>
Module LanguageFrench
    ''' <summary>
    ''' Private, so only code inside this module can read it. Its text matches the module's own
    ''' name, so renaming the module leaves this string unchanged unless it is edited by hand.
    ''' </summary>
    Private Const C_MODULE As String = "LanguageFrench"

    ''' <summary>
    ''' Friend scope makes this callable only from within the same assembly. It reads nothing and
    ''' returns nothing. Its whole effect is to overwrite each listed gstrLge_ variable with a
    ''' literal, so any text read from those variables before this runs is whatever they held then.
    ''' </summary>
    Friend Sub SetFrench()
        '' Constant translations

        gstrLge_AckDifference = "Cumul des écarts"
        gstrLge_Activation = "Activation"
        gstrLge_ActiveAlarms = "Alarmes actives"
        gstrLge_Administration = "Administration"
        gstrLge_Adress = "Adresse"
        gstrLge_Alarm = "Alarme"
        ' These three values stop at a preposition or time word ('à', 'vers', 'depuis') and name
        ' no target or time. On their own they are incomplete, and whatever text is placed after
        ' them becomes the object of the phrase.
        gstrLge_Alarm_FailedSendingAlarmTo = "Echec dans l'envoi d'une alarme à"
        gstrLge_Alarm_FailedSendingDataTo = "Echec dans l'envoi de données vers"
        gstrLge_Alarm_NoContactSince = "Pas de contact depuis"
        gstrLge_AlarmCall = "Appel d'Alarme"
        gstrLge_AlarmMsgOnScreen = "Show alarm messages"
        gstrLge_AlarmVolume = "Volume d'alarme"
        gstrLge_All = "Tout"
        gstrLge_AllDistricts = "Tous districts"
        gstrLge_AnswerCommand = "Commande de réponse"
        gstrLge_AttachFile = "Fichier attaché"
        gstrLge_AutoBackup = "Sauvegarde Automatique"
        gstrLge_AutomaticCalls = "Appels Automatiques"
        gstrLge_AutoPrinterName = "Impression Automatique"
        gstrLge_Backup = "Sauvegarde"
        ' English wording is still assigned here rather than left out. As a result, after
        ' SetFrench the variable holds this English text and not a value left over from a
        ' previously loaded language.
        gstrLge_BarsPerDecade = "Bars/Decade" 'no translation
        gstrLge_Battery = "Battery"
        gstrLge_BaudRate = "Baud Rate"  'no translation
        gstrLge_Board = "Board"
        gstrLge_BurstLength = "Burst length" 'no translation
        gstrLge_Busy = "Occupé"
        gstrLge_Calculate = "Calculer"
        gstrLge_Calibrate = "Calibrate" 'no translation
        gstrLge_Calibration = "Calibration"
        gstrLge_CalibrationLog = "Calibration log" 'no translation
        gstrLge_CallCommand = "Call command" 'no translation
        gstrLge_Calling = "Appel en cours"
        gstrLge_Cancel = "Annulation"
        gstrLge_CanNotFindDatabase = "Ne peut trouver la base de données"
        gstrLge_CanNotOpen = "Ne peut ouvrir"
        gstrLge_CanNotOpenComPort = "Ne peut ouvrir le port de communication"
        gstrLge_CantFindEncompass = "Can't find Encompass!" 'no translation
        gstrLge_CantReadCfgFile = "Ne parvient pas à lire le fichier de configuration de la station!"
        gstrLge_Capacity = "Capacité"
        gstrLge_Changed = "Changé"
        gstrLge_Channel = "Canal"
        gstrLge_Checksum = "Check sum" 'no translation
        gstrLge_Close = "Fermer"
        gstrLge_Color = "Couleur"
        gstrLge_CommChannel = "Canal"
        gstrLge_CommType = "Type de com"
        gstrLge_Communication = "Communication"
        gstrLge_CommunicationError = "Communication error" ' NOT TRANSLATED
        gstrLge_ConfigFileName = "Fichier de configuration"
        gstrLge_Configuration = "Configuration"
        gstrLge_Configure = "Configurer"
        gstrLge_Connect = "Connecter"
        gstrLge_Connecting = "Connexion"
        gstrLge_Consumption = "Consommation"
        gstrLge_Contact = "Contact"
        gstrLge_ConvertData = "Convertir les données"
        gstrLge_CopyTo = "Copier vers"
        gstrLge_CountryCode = "Code pays"
        gstrLge_Create = "Creér"
        gstrLge_Danish = "Danois"
        gstrLge_Database = "Base de données"
        gstrLge_DatabaseCare = "Database care"
        gstrLge_DatabaseIsUpdated = "Base de données mise à jour!"
        gstrLge_DatabaseMustBeUpdated = "La base de données doit être mise à jour ou n'est pas accessible sur le réseau!"
        gstrLge_DataCommunicationChannel = "Canal de communication"
        gstrLge_DataFetchingFrom = "Acquisition de données depuis"
        gstrLge_DataFetchInSequence = "Acquisition de données en séquence"
        gstrLge_DataStopBits = "Bits"
        gstrLge_DataTransferInProgress = "Transfert de données en cours..."
        gstrLge_Date = "Date"
        gstrLge_Date_Time = "Date/Time"
        ' Holds a date layout pattern rather than a word for display, which is why it keeps the
        ' same letters as the other entries instead of a French rendering.
        gstrLge_DateFormat = "yyyy-mm-dd"
        gstrLge_Day = "Jour"
        gstrLge_Days = "Jours"
        gstrLge_DeadVolume = "Volume mort"
        ' The hint inside this prompt spells the expected input with French letters (aaaa for the
        ' year, mm for the month). DateFormat above keeps its own letters, and the two are
        ' separate values, so editing one does not change the other.
        gstrLge_DeleteBeforePeriod = "Effacer tous les données loggées avant (aaaa-mm):"
        gstrLge_DeleteLogg = "Delete Logg data" 'no translation
        gstrLge_DeletingCompleted = "Suppression terminée!"
        gstrLge_DeletingInProgress = "Suppression en cours..."
        gstrLge_Deliveries = "Livraisons"
        gstrLge_Delivery = "Livraison"
        gstrLge_DeliveryDecreaseTimeLimit = "Temps de diminution de Volume"
        gstrLge_DeliveryincreaseTimeLimit = "Temps d'augmentation de Volume"
        gstrLge_DeliveryIncreaseVolumeLimit = "Limite d'augmentation de Volume"
        gstrLge_DeliveryInProgress = "Livraison en cours"
        gstrLge_DeliveryInternalControl = "Contrôle interne de livraison"
        gstrLge_DeliveryMinVolume = "Volume min de livraison"
        gstrLge_DeliveryRegistration = "Enregistrement de livraison"
        ' The unit is part of the label text itself, so a change of unit needs an edit to this
        ' string; no separate unit variable is combined with it here.
        gstrLge_Density = "Densité kg/l"
        gstrLge_Department = "Department" 'no translation
        gstrLge_DialCommand = "Commande de numérotation"
        gstrLge_Difference = "Différence"
        gstrLge_DirectCommPort = "Port de communication direct No:"
        gstrLge_Directories = "Répertoires"
        gstrLge_DisableAll = "Désactiver tout"
        gstrLge_Disconnect = "Disconnect" 'no translation
        gstrLge_Disconnecting = "Déconnexion"
        gstrLge_District = "District"
        gstrLge_DistrictReport = "Rapport de district"
        gstrLge_Division = "Division" 'no translation
        gstrLge_DoesntCommunicate = "Ne communique pas"
        gstrLge_DomainName = "Nom de domaine"
        gstrLge_DuplicateStationName = "Dupliquer le nom de station"
        gstrLge_EmailAdress = "Adresse Email"
        gstrLge_EnableAll = "Activer tout"
        gstrLge_Enabled = "Disponible"
        gstrLge_EncompassAlarm = "Encompass alarms"
        gstrLge_EndVolume = "Volume de fin"
        gstrLge_English = "Anglais"
        gstrLge_Erase = "Effacer"
        gstrLge_EraseDataBefore = "Erase data before" 'no translation
        gstrLge_Error = "Error"
        gstrLge_ErrorMessages = "Messages d'erreur"
        gstrLge_Events_AlarmSentTo = "Alarme envoyée à"
        gstrLge_Events_DataReceivedFrom = "Données reçues de"
        gstrLge_Events_DataSentTo = "Envoyer les données à"
        gstrLge_Export = "Export"
        gstrLge_Exposure = "Exposure"
        gstrLge_External = "Externe"
        gstrLge_Failed = "Echec"
        gstrLge_Fetch = "Atteindre"
        gstrLge_FileName = "Nom de fichier"
        gstrLge_Finnish = "Finlandais"
        gstrLge_French = "Français"
        gstrLge_From = "Depuis"
        gstrLge_Fueling = "Fueling" 'no translation
        gstrLge_FunctionAlarm = "Alarme de fonction"
        gstrLge_General = "General" 'no translation
        gstrLge_Generate = "Génerer"
        gstrLge_German = "Allemand"
        gstrLge_Graphic = "Graphique"
        gstrLge_Group = "Groupe"
        ' HangingUp and HangUp receive the identical text 'Raccroche'. Anything showing both shows
        ' the same word, so they cannot be told apart by their text.
        gstrLge_HangingUp = "Raccroche"
        gstrLge_HangUp = "Raccroche"
        gstrLge_HangupCommand = "Commande raccrocher"
        ' Starts with the lowercase verb 'est' and ends on 'la procédure' with no name after it.
        ' It therefore forms a phrase only once a subject is placed before it and a procedure name
        ' after it.
        gstrLge_HasOccurred = "est survenu dans la procédure"
        gstrLge_HidePassword = "Dissimuler le mot de passe"
        gstrLge_HighVolumeAlarm = "Alarme vol. haut"
        gstrLge_HighVolumeWarning = "Avert. vol. haut"
        gstrLge_History = "Historique"
        gstrLge_HostAdress = "Adresse de l'hôte"
        gstrLge_HostCallCommand = "Commande d'appel de l'hôte"
        gstrLge_HostComputer = "Ordinateur hôte"
        gstrLge_HostName = "Nom de l'hôte"
        gstrLge_Hours = "Heures"
        gstrLge_Import = "Import"
        gstrLge_IncomingCall = "Appel entrant"
        gstrLge_Information = "Information"
        gstrLge_InitCommand = "Lancement"
        gstrLge_Initiating = "Débute..."
        gstrLge_Input = "Entrée"
        gstrLge_Instrument = "Instrument"
        gstrLge_Interface = "Interface"
        gstrLge_Internal = "Interne"
        gstrLge_Interrupted = "Interrompu"
        gstrLge_Interval = "Intervale"
        ' A lowercase fragment with no subject that ends as a question. The thing said to be
        ' damaged must come from text placed before it.
        gstrLge_IsDestroyed = "est détruite. Essyer de réparer?"
        gstrLge_IsErased = "est effacé"
        gstrLge_IsLogged = "est connecté"
        gstrLge_Language = "Langue"
        gstrLge_Lasts = "Durées"
        gstrLge_Latest = "Latest" 'no translation
        gstrLge_LeakageAlarm = "Alarme de fuite"
        gstrLge_LeakRate = "Débit de fuite"
        gstrLge_Level = "Niveau"
        gstrLge_LevelBalance = "Level balance"
        gstrLge_LevelMeasError = "Level Measure Alarm"
        gstrLge_LevelMeasSystem = "Level Measure System"
        gstrLge_LimitValue = "Valeur limite"
        gstrLge_Line = "Line"
        gstrLge_LineChart = "Line Chart"
        gstrLge_Listening = "Ecoute"
        gstrLge_Litres = "litres" 'no translation needed
        ' Both rates keep their units as plain text. This one uses litres per five minutes and the
        ' next uses litres per day, so the two are not interchangeable labels.
        gstrLge_LitresPro5Minutes = "litres/5min"
        gstrLge_LitresProDay = "l/jour" 'French
        gstrLge_Local = "Local"
        gstrLge_Logging = "Connexion"
        gstrLge_LoggingInterval = "Logging interval" 'no translation
        gstrLge_LowerFreq = "Lower frequency" 'no translation
        gstrLge_LowPressureAlarm = "Alarme de pression basse"
        gstrLge_LowVolume = "Volume bas"
        gstrLge_LowVolumeAlarm = "Alarme vol. bas"
        gstrLge_LowVolumeWarning = "Avert. vol. bas"
        gstrLge_Marker = "Marker" 'no translation
        gstrLge_MaxLevel = "Niveau Max"
        gstrLge_MaxPoints = "Max Points"
        gstrLge_MaxValue = "Valeur max"
        gstrLge_MaxWaterLevel = "Eau max"
        gstrLge_MaxVolume = "Volume max"
        gstrLge_MeanValue = "MeanValue" 'no translation
        gstrLge_MeasCount = "Measurements" 'no translation
        gstrLge_MeasInterval = "Meas interval" 'no translation
        gstrLge_MeasuredVolumeLasts = "Volumes mesurés durent"
        gstrLge_Measurement = "Measurement"
        gstrLge_MeasurementInProgress = "Jaugeage en cours"
        gstrLge_MeasurementStopped = "Jaugeage arrété"
        gstrLge_MeasValueUpdate = "Mise à jour des valeurs de jaugeage"
        gstrLge_Millimeters = "millimetres"
        gstrLge_Milliseconds = "millisec"
        gstrLge_MinLevel = "Niveau min"
        gstrLge_Minutes = "Minutes"
        gstrLge_MinValue = "Valeur mini"
        gstrLge_MinVolume = "Volume min"
        ' The Mnu_, MnuComm_, MnuConfig_, MnuFile_, MnuHist_, MnuInfo_ and MnuReports_ prefixes
        ' group menu captions. Case is stored exactly as written, so captions assigned in
        ' lowercase, such as 'ouvrir' or 'sauver', keep that lowercase wherever the value is used.
        gstrLge_Mnu_About = "A propos de"
        gstrLge_Mnu_Comm = "Communication"
        gstrLge_Mnu_CreateDatabase = "Creér Base de données"
        gstrLge_Mnu_Exit = "Quitter"
        gstrLge_Mnu_File = "Fichier"
        gstrLge_Mnu_History = "Historique"
        gstrLge_Mnu_ImportStation = "Import de station"
        gstrLge_Mnu_Info = "Info"
        gstrLge_Mnu_Manual = "Manuel"
        gstrLge_Mnu_Open = "ouvrir"
        gstrLge_Mnu_OpenDatabase = "Ouvert Base de données"
        gstrLge_Mnu_Primary = "primaire"
        gstrLge_Mnu_Print = "imprimer"
        gstrLge_Mnu_Priority = "priorité"
        gstrLge_Mnu_Reports = "Rapports"
        gstrLge_Mnu_Save = "sauver"
        gstrLge_Mnu_Secondary = "Secondaire"
        gstrLge_Mnu_UpdateDatabase = "Mise à jour Base de données"
        gstrLge_MnuComm_DataFetch = "Données obtenues ..."
        gstrLge_MnuComm_DataSend = "Données envoyées"
        gstrLge_MnuComm_EmailSend = "Envoyer Email"
        gstrLge_MnuComm_EmptyCallQueue = "Vider la file d'attente appels"
        gstrLge_MnuComm_FTPSend = "Envoyer FTP"
        gstrLge_MnuComm_Logg = "Log des communications"
        gstrLge_MnuComm_OnLine = "en ligne"
        gstrLge_MnuComm_SequenceCall = "Sequence d'appel"
        gstrLge_MnuComm_ServiceMode = "Mode maintenance"
        gstrLge_MnuComm_StartMeasurement = "Démarrer le jaugeage"
        gstrLge_MnuComm_StopMeasurement = "Arréter le jaugeage"
        gstrLge_MnuConfig_Comm = "Configuration communications"
        gstrLge_MnuConfig_Company = "Configuration société"
        gstrLge_MnuConfig_DDE = "Configuration DDE"
        gstrLge_MnuConfig_Delivery = "Configuration livraison"
        gstrLge_MnuConfig_DistrArea = "Configuration zone de distribution"
        gstrLge_MnuConfig_District = "Configuration District"
        gstrLge_MnuConfig_Email = "Configuration Email"
        gstrLge_MnuConfig_FTP = "Configuration FTP"
        gstrLge_MnuConfig_Input = "Configuration entrées"
        gstrLge_MnuConfig_Object = "Configuration d'objets"
        gstrLge_MnuConfig_ObjectGroup = "Configuration de groupes d'objets"
        gstrLge_MnuConfig_Output = "Export de Configuration"
        gstrLge_MnuConfig_PointOfSales = "Configuration point de vente"
        gstrLge_MnuConfig_Product = "Configuration produit"
        ' PumpTankMap and PumpTankMapping are set to the same text, so the two variables hold
        ' equal strings after this method runs.
        gstrLge_MnuConfig_PumpTankMap = "Connexion cuves-Pompes"
        gstrLge_MnuConfig_PumpTankMapping = "Connexion cuves-Pompes"
        gstrLge_MnuConfig_Receiver = "Configuration appels"
        gstrLge_MnuConfig_Station = "Configuration station"
        gstrLge_MnuConfig_System = "Configuration système"
        gstrLge_MnuConfig_Tank = "Configuration cuve"
        gstrLge_MnuConfig_Truck = "Configuration camion"
        gstrLge_MnuConfig_User = "User" 'no translation
        gstrLge_MnuConfig_WebService = "configuration des services Web"
        gstrLge_MnuFile_Config = "Configuration"
        gstrLge_MnuFile_Convert = "Convertir les données"
        gstrLge_MnuFile_Service = "Service" 'no translation
        gstrLge_MnuHist_Alarm = "Alarmes"
        gstrLge_MnuHist_Delivery = "Livraison"
        gstrLge_MnuHist_Events = "Evenements"
        gstrLge_MnuHist_Fillings = "Fillings" 'no translation
        gstrLge_MnuHist_Inventory = "Inventaire"
        gstrLge_MnuHist_InventoryLevel = "Historique Niveau"
        gstrLge_MnuHist_InventoryTemperature = "Historique Temperature"
        gstrLge_MnuHist_InventoryWater = "Historique Eau"
        gstrLge_MnuHist_InventoryVolume = "Historique volume produit"
        gstrLge_MnuHist_LeakTest = "Test des cuves"
        gstrLge_MnuHist_PumpDeclination = "Pump declination" 'no translation
        gstrLge_MnuHist_Reconciliation = "Réconciliation"
        gstrLge_MnuInfo_About = "About" 'no translation
        gstrLge_MnuReports_AlarmReport = "rapport d'alarmes"
        gstrLge_MnuReports_Delivery = "Livraison"
        gstrLge_MnuReports_PrintAutoReport = "rapport d'impression auto"
        gstrLge_MnuReports_ReOrderReport = "rapport de commande"
        gstrLge_MnuReports_Station = "rapport de Station"
        gstrLge_MnuReports_Ullage = "rapport de creux"
        gstrLge_MnuReports_Water = "rapport de niveau d'eau"
        gstrLge_Mode = "Mode"
        gstrLge_ModemCommunication = "Communication modem"
        gstrLge_ModemPhoneNo = "No de téléphone du modem"
        gstrLge_Month = "Mois"
        gstrLge_Mother = "Mother" 'no translation
        gstrLge_Movement = "Mouvements"
        gstrLge_Msg_ConvertDatabaseFrom = "Convertir la base de données depuis"
        gstrLge_Msg_EraseCompany = "Supprimer la société?"
        gstrLge_Msg_EraseDistrArea = "Supprimer la zone de distribution?"
        gstrLge_Msg_EraseDistrict = "Supprimer le District?"
        gstrLge_Msg_EraseProduct = "Supprimer le produit?"
        gstrLge_Msg_EraseStation = "Supprimer la Station?"
        gstrLge_Msg_EraseUser = "Supprimer l'utilisateur?"
        gstrLge_MsgBody = "Corps du message"
        gstrLge_MsgSubject = "Sujet du message"
        gstrLge_MustRestart = "Vous devez relancerMFM 3000 Software pour que les changements soient pris en compte!"
        gstrLge_Name = "Nom"
        gstrLge_NetVolume = "Volume Net"
        gstrLge_NetworkCommunication = "Communication réseau"
        gstrLge_New = "Nouveau"
        gstrLge_NewCompany = "Nouvelle société"
        gstrLge_NewDistrArea = "Nouvelle zone de distribution"
        gstrLge_NewDistrict = "Nouveau district"
        gstrLge_NewProduct = "Nouveau produit"
        gstrLge_NewStation = "Nouvelle station"
        gstrLge_NewUser = "Nouvel utilisateur"
        gstrLge_Next = "Suivant"
        gstrLge_NoAnswer = "Pas de réponse"
        gstrLge_NominalVolume = "Nominal volume"
        gstrLge_NoOfCallRetries = "Number of Call Tryings" 'no translation
        gstrLge_NoOfQuests = "Max Quests"
        gstrLge_NoOfRingsToAnswer = "Nombre de sonneries"
        gstrLge_Norwegian = "Norvégien"
        gstrLge_NotCorrectVolume = "Volume incorrect!"
        gstrLge_NotUsed = "Pas utilisé"
        gstrLge_Number = "No"
        gstrLge_Object = "Objet"
        gstrLge_Objectgroup = "Object group" 'no translation
        gstrLge_OldVolumes = "Historique volumes"
        gstrLge_OnlyHighWater = "Niveau d'eau haut seul"
        gstrLge_Open = "ouvert"
        gstrLge_Options = "Options"
        gstrLge_OrderNo = "Commande No"
        gstrLge_Organization = "Organization" 'no translation
        gstrLge_Output = "Sortie"
        gstrLge_Overfilled = "Overfilled" ' NOT TRANSLATED
        gstrLge_Parity = "Parité"
        gstrLge_Passed = "Passé"
        gstrLge_Password = "Mot de passe"
        gstrLge_Path = "Chemin"
        ' Only the percent symbol is stored, with no surrounding space or number. Any value shown
        ' with it has to be placed next to this symbol wherever the two are combined.
        gstrLge_Percent = "%"
        gstrLge_Period = "Période"
        gstrLge_PhoneNo = "No de téléphone"
        gstrLge_Port = "Port"
        gstrLge_Power = "Power"
        gstrLge_Print = "Imprimer"
        gstrLge_ProbeAlarm = "Alarme sonde"
        gstrLge_ProbeCommunicationAlarm = "Probe Communication Alarm"
        gstrLge_ProbeNoAnswerError = "Probe No Answer Alarm"
        gstrLge_ProbeNotConfiguredError = "Probe Not Configured Alarm"
        gstrLge_ProbeReducedAccuracyError = "Probe Reduced Accuracy Alarm"
        gstrLge_ProbeTempMeasError = "Temperature Measure Alarm"
        gstrLge_ProbeType = "Type de sonde"
        gstrLge_Product = "Produit"
        gstrLge_ProductCode = "Code produit"
        gstrLge_ProductName = "Nom de produit"
        gstrLge_Project = "Project"
        gstrLge_Protocol = "Protocole"
        gstrLge_Publishing = "Publication"
        gstrLge_Pump = "Pump"
        gstrLge_Receive = "Reçu"
        gstrLge_RecipientName = "Destinataire"
        gstrLge_ReconciliationAlarm = "Alarme de réconciliation"
        gstrLge_ReconciliationInterval = "Réconciliation tout les"
        gstrLge_Remarks = "Remarques"
        gstrLge_RemoteAccessService = "Service d'accès distant"
        gstrLge_RemoteHostName = "Hote distant"
        gstrLge_Reorder = "Commande"
        gstrLge_ReorderVolume = "Réorganiser le Volume"
        gstrLge_RepairCompress = "Repair/Compress"
        gstrLge_ReportFetchInProgress = "Rapport en cours..."
        gstrLge_ReportTime = "Temps de rapport"
        gstrLge_Reset = "Réinit."
        gstrLge_ResetCommand = "Reset command" 'no translation
        gstrLge_Resolution = "Resolution"
        gstrLge_Result = "Resultat"
        gstrLge_RetryInterval = "Retry interval" ' no translation
        gstrLge_Round = "Round" 'no translation
        gstrLge_SafetyVolume = "Volume de sécurité"
        gstrLge_Sales = "Ventes"
        gstrLge_SatelliteCallCommand = "Commande d'appel satellite"
        gstrLge_SatelliteComputer = "Ordinateur Satellite"
        gstrLge_SatelliteStationNo = "Satellite No" 'no translation
        gstrLge_Save = "Enregist."
        gstrLge_Saved = "Saved"
        gstrLge_Search = "rechercher"
        gstrLge_Sec = "Sec." 'no translation
        gstrLge_Select = "Select" 'no translation
        gstrLge_Selected = "Selected" 'no translation
        gstrLge_SelectedUllage = "Creux sélectionné"
        gstrLge_Send = "Envoyer"
        gstrLge_SenderName = "Nom de l'expéditeur"
        gstrLge_SendingInterval = "Sending interval" 'no translation
        gstrLge_SerialCommPortNo = "Port de communication série No:"
        gstrLge_SerialCommunication = "Communication série"
        gstrLge_SerialNo = "Serial number" 'no translation
        gstrLge_Set = "Set"
        ' The Short* entries hold abbreviated forms ('TotVolume', 'Sel.', 'Temp') alongside fuller
        ' variables such as Capacity, Selected and Temperature. Editing a full label leaves its
        ' short form unchanged.
        gstrLge_ShortCapacity = "TotVolume"
        gstrLge_ShortDeliveryDate = "Date de livraison"
        gstrLge_ShortMeasuredVolume = "Volume" '  no translation
        gstrLge_ShortSelected = "Sel." 'no translation
        gstrLge_ShortTemperature = "Temp" 'no translation
        gstrLge_ShowPassword = "Afficher le mot de passe"
        gstrLge_Signal = "Signal" 'no translation
        gstrLge_SMSNo = "No de téléphone GSM"
        gstrLge_Spanish = "Espagnol"
        gstrLge_Spectrum = "Spectrum" 'no translation
        gstrLge_SpectrumInterval = "Spectrum interval" 'no translation
        gstrLge_Square = "Carré"
        gstrLge_Standard = "Standard"
        gstrLge_Start = "Start"
        gstrLge_StartMethod = "Start method" 'no translation
        gstrLge_StartWindowState = "Taille fenêtre de démarrage"
        gstrLge_StartVolume = "Démarrer Volume"
        gstrLge_Station = "Station"
        gstrLge_StationName = "Noms de la Station"
        gstrLge_StationNo = "Identifiant Station"
        gstrLge_Stations = "Stations"
        gstrLge_Status = "Status" 'no translation
        gstrLge_Stop = "Arréter"
        gstrLge_Stored = "Stored" 'no translation
        gstrLge_Sum = "Somme"
        ' These confirmation texts are complete questions ending in '?'. Unlike the fragments
        ' above, they need nothing added to read as a sentence.
        gstrLge_SureAboutDeletingLoggBefore = "Voulez-vous vraiment effacer toutes les données de log antérieure?"
        gstrLge_SureAboutImportingStation = "Voulez-vous vraiment importer la station?"
        gstrLge_SureAboutRepairingDatabase = "Voulez-vous vraiment réparer la base de données?"
        gstrLge_SureAboutStoppingMeasurement = "Voulez-vous vraiment arrêter le jaugeage?"
        gstrLge_SureAboutUpdatingDatabase = "Voulez-vous vraiment mettre à jour la base de donnée?"
        gstrLge_Swedish = "Suédois"
        gstrLge_SystemAlarm = "Alarme système"
        gstrLge_SystemName = "Nom du système"
        gstrLge_Tank = "Cuve"
        gstrLge_TankConfig = "Configuration de la cuve"
        gstrLge_TankNo = "Cuve no"
        gstrLge_TankTable = "Barème de la cuve"
        gstrLge_TankVolume = "Volume de la cuve"
        gstrLge_TCPPort = "Port TCP"
        gstrLge_TeleFaxNo = "No de fax"
        gstrLge_Temperature = "Temperature"
        gstrLge_Text = "Text"
        gstrLge_TheftAlarm = "Alarme de vol"
        gstrLge_Thermometer = "Thermometre"
        gstrLge_Time = "Heure"
        gstrLge_TimeOut = "Temps dépassé"
        gstrLge_Times = "Temps"
        ' A single preposition. Its meaning depends entirely on the text placed on each side of
        ' it.
        gstrLge_To = "à"
        gstrLge_ToCommandModeCommand = "Passage en mode de commande"
        gstrLge_ToleranceAlarm = "Tolerance d'alarme"
        gstrLge_TotalUllage = "Creux Total"
        gstrLge_Type = "Type" 'no translation
        gstrLge_Ullage = "Creux"
        gstrLge_UllageFactor = "Facteur de creux"
        ' Only the article and noun, with no verb. The text reads as a sentence only once more is
        ' added after it, for example a fragment such as HasOccurred.
        gstrLge_UnexpectedError = "Une erreur"
        gstrLge_Units = "Units" 'no translation
        gstrLge_Unknown = "Inconnu"
        gstrLge_UnZoom = "Dézommer"
        gstrLge_Update = "Mise à jour"
        gstrLge_UserName = "Nom d'utilisateur"
        gstrLge_UpperFreq = "Upper frequency" 'no translation
        gstrLge_Water = "Eau"
        gstrLge_WaterLevel = "Niveau d'eau"
        gstrLge_WaterLevelAlarm = "Alarme eau"
        gstrLge_WaterLevelWarning = "Avertissement eau"
        gstrLge_WaveInterval = "Wave Interval" 'no translation
        ' The unit of speed, millimetres per second, is part of the label text, like the density
        ' unit above.
        gstrLge_Velocity = "Vitesse du son en mm/s"
        gstrLge_Win_Device = "Périphérique"
        gstrLge_Win_Folder = "Dossier"
        gstrLge_Win_Location = "Localisation"
        gstrLge_Visible = "Visible"
        gstrLge_Volume = "Volume"
        ' VolumeDecreaseAlarm and VolumeDecreaseInProgress get the same text, and so do the two
        ' increase variables below. Their labels therefore match even though the variable names
        ' differ.
        gstrLge_VolumeDecreaseAlarm = "Volume en baisse"
        gstrLge_VolumeDecreaseInProgress = "Volume en baisse"
        gstrLge_VolumeIncreaseAlarm = "Volume en hausse"
        gstrLge_VolumeIncreaseInProgress = "Volume en hausse"
        gstrLge_VolumeUnit = "unité de volume"
        gstrLge_WrongPassword = "Mot de passe invalide, essayer de nouveau!"
        gstrLge_Year = "Année"
        gstrLge_Year_Week = "Year-Week"

    End Sub

    ''' <summary>
    ''' Public, so callable from other assemblies too. It builds a new string from fixed literals on
    ''' each call, reads no shared variable and changes none. The text it returns is in English
    ''' despite the function's name and is unaffected by whether SetFrench has run.
    ''' </summary>
    Public Function FrenchMonitorInfoText() As String
        ' Starts as Nothing rather than an empty string. The first += still works because VB
        ' string concatenation treats Nothing as empty: Nothing plus "abc" gives "abc", so after
        ' the first append strText equals that literal exactly.
        Dim strText As String = Nothing

        ' Each piece ends with a space so that sentences split across appends stay separated once
        ' joined. For example, after the first two appends the text ends "etc. " and the next
        ' piece starts directly after that space.
        strText += "lorrevexMonitor is a Windows software for monitoring and data aquisition "
        strText += "in cisterns at gas stations, in fuel storages etc. "

        strText += "The development started 1995 in cooperation with Lars Holm, "
        strText += " lorrevex AB and Karl Strand, Granvik Konsult HB, "
        strText += " both from Stockholm Sweden. "

        strText += "The development continues and is guided by your wishes and critic, "
        strText += " all reactions are welcome. "

        ' The & joins the two literals across the continuation line into one string first, and +=
        ' then appends that combined string to strText. The result is the same as two separate +=
        ' steps.
        strText += "lorrevexMonitor logs locally Volume, Level, Temperature, Water level and Deliveries " & _
                    "and relays these data on request at telephone call from lorrevexTank, another PC program from lorrevex for depoes etc. "

        ' The last appended text ends with a colon, and nothing is appended after it within this
        ' function. The returned string therefore ends on that colon.
        strText += "lorrevexMonitor can fetch data from several different systems:"

        ' Always returns a non-empty string, because every path through the function appends
        ' literals before reaching this line.
        Return strText

    End Function

End Module
