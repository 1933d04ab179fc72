Imports System.Xml
Partial Class Lang


#Region "Modules"
    ''' <summary>
    ''' Fills every shared caption field from the language file whose FileSafeName equals LangName,
    ''' then raises onLangugeChagned. Any exception is logged and swallowed, so the caller gets no
    ''' sign of failure. This includes a bad file or a missing required node or attribute. Fields
    ''' assigned before the failing read keep their new text, later fields keep the previous
    ''' language, and the event is not raised.
    ''' </summary>
    Private Shared Sub LoadLange(ByVal LangName As String)
        ' The language lookup sits inside the Try as well, so an exception raised while
        ' enumerating Languages or comparing names is logged by the outer Catch, just like a load
        ' or parse failure.
        Try
            ' A new XmlDocument is created on each call and held only in this local, so nothing
            ' parsed for one language carries over to the next. Every section below queries this
            ' one in-memory copy of the file.
            Dim doc As New XmlDocument
            Dim LangPath As String = ""
            ' The first entry with a matching FileSafeName wins, and later duplicates are never
            ' used.
            For Each lg As LanguageInfo In Languages
                ' VB's string = follows the project's Option Compare setting. Under the default
                ' binary comparison, "English" and "english" do not match, and the method returns
                ' without loading anything.
                If lg.FileSafeName = LangName Then
                    ' Only the path is taken from the matched entry. For example, with LangName
                    ' "French" and entries for English and French, LangPath becomes the French
                    ' entry's FileFullName.
                    LangPath = lg.FileFullName
                    ' Exit For stops the scan at the first match, so LangPath is assigned at most
                    ' once per call and later entries are not checked.
                    Exit For
                End If
            Next
            ' No match returns before anything is loaded: no field changes, no event is raised and
            ' nothing is logged.
            If LangPath = "" Then Return
            ' A missing file or malformed XML throws here, before any field is assigned, and ends
            ' in the Catch below.
            doc.Load(LangPath)
            ' One node variable is reused for every section. Each later assignment overwrites it,
            ' so a section's With block always reads from the node selected just before it.
            Dim myroot As XmlNode = Nothing
            ' SelectSingleNode returns Nothing when the node is absent, and With on Nothing fails
            ' at the first .Attributes access, so every section node read this way is required.
            myroot = doc.SelectSingleNode("/Zenvitor/common")
            ' With evaluates myroot once and applies it to every leading-dot access inside the
            ' block, so all attribute reads below come from the common node.
            With myroot
                ' Trim strips surrounding whitespace, so a caption cannot keep leading or trailing
                ' spaces from the file.
                commFileName = .Attributes("FileName").Value.Trim
                ' Each read assigns its field at once, top to bottom. For example, if Size were
                ' missing, commFileName would already hold the new language's text, while commSize
                ' and every field after it kept the old text.
                commSize = .Attributes("Size").Value.Trim
                commStatus = .Attributes("Status").Value.Trim
                commDuration = .Attributes("Duration").Value.Trim
                commFileIncorrect = .Attributes("FileIncorrect").Value.Trim
                commCancelOperate = .Attributes("CancelOperate").Value.Trim
                commDone = .Attributes("Done").Value.Trim
                commFinishedSuccessfully = .Attributes("FinishedSuccessfully").Value.Trim
                commFormat = .Attributes("Format").Value.Trim
                ' The file key is NoCDorDVD while the field is commNoCDDVD; renaming one side
                ' alone breaks the lookup.
                commNoCDDVD = .Attributes("NoCDorDVD").Value.Trim
                ' Title here fills commTitle. Each tools and tab section later reads its own Title
                ' attribute into a separate field.
                commTitle = .Attributes("Title").Value.Trim
                commOutput = .Attributes("Output").Value.Trim
                commPreparing = .Attributes("Preparing").Value.Trim
                commAnalyzing = .Attributes("Analyzing").Value.Trim
                commConverting = .Attributes("Converting").Value.Trim
                commMerging = .Attributes("Merging").Value.Trim
                commExporting = .Attributes("Exporting").Value.Trim
                commLoading = .Attributes("Loading").Value.Trim
                commEditing = .Attributes("Editing").Value.Trim
                commBitrate = .Attributes("Bitrate").Value.Trim
                commCompleted = .Attributes("Completed").Value.Trim
                commSpeed = .Attributes("Speed").Value.Trim
                commRemoveConfim = .Attributes("RemoveConfirm").Value.Trim
                commSelectFolder = .Attributes("SelectFolder").Value.Trim
                commSeconds = .Attributes("Seconds").Value.Trim
                commMilliseconds = .Attributes("Milliseconds").Value.Trim
                commSearching = .Attributes("Searching").Value.Trim
                commInputKeywords = .Attributes("InputKeywords").Value.Trim
                commEnjoyMusic = .Attributes("EnjoyMusic").Value.Trim
                commNowPlaying = .Attributes("NowPlaying").Value.Trim
                commIsStillRunning = .Attributes("IsStillRunning").Value.Trim
                commErrorNoVirtualSoundCard = .Attributes("ErrorNoVirtualSoundCard").Value.Trim
                commInstalledSuccess = .Attributes("InstalledSuccess").Value.Trim
                commInstalledFailed = .Attributes("InstalledFailed").Value.Trim
                commExitConfirm = .Attributes("ExitConfirm").Value.Trim
                ' The file key is AllTask, singular, while the field is commAllTasks.
                commAllTasks = .Attributes("AllTask").Value.Trim
                commRadio = .Attributes("Radio").Value.Trim
                commInstalling = .Attributes("Installing").Value.Trim
                commProcess = .Attributes("Process").Value.Trim
                commSelectCriterion = .Attributes("SelectCriterion").Value.Trim
                commAddToFavorite = .Attributes("AddToFavorite").Value.Trim
                ' XML attribute names are matched exactly and case-sensitively, so the file must
                ' spell this key DonntAsk. Any other spelling counts as missing and aborts the
                ' load.
                commDonntAsk = .Attributes("DonntAsk").Value.Trim
                commGenre = .Attributes("Genre").Value.Trim
                ' MyFovorite must likewise match the file key character for character.
                commMyFovorite = .Attributes("MyFovorite").Value.Trim
                commShare = .Attributes("Share").Value.Trim
                commShareItOn = .Attributes("ShareItOn").Value.Trim
                commRecordRadioTips = .Attributes("RecordRadioTips").Value.Trim
                commCopiedToClipboard = .Attributes("CopiedToClipboard").Value.Trim
                commFileInformation = .Attributes("FileInformation").Value.Trim
                commSaveAs = .Attributes("SaveAs").Value.Trim
                ' Optional entry. When the attribute is absent the field is left untouched and
                ' keeps its initial value or the previous language's text. Every unguarded
                ' attribute is required, because a missing one makes .Value throw and aborts the
                ' whole load.
                If Not .Attributes("Identifying") Is Nothing Then
                    commIdentifying = .Attributes("Identifying").Value.Trim
                End If
            End With

            ' Sections are read in a fixed order, with common first. If the button node is absent,
            ' the common captions have already switched language while the button captions and
            ' everything later keep the old text.
            myroot = doc.SelectSingleNode("/Zenvitor/button")
            With myroot
                ' As a worked case, a file whose button node lacks Pause sets btnOn and btnOff,
                ' then throws at Pause. btnPause, btnResume and every field after them stay as
                ' they were, and no event is raised.
                btnOn = .Attributes("On").Value.Trim
                btnOff = .Attributes("Off").Value.Trim
                btnPause = .Attributes("Pause").Value.Trim
                btnResume = .Attributes("Resume").Value.Trim
                btnRemove = .Attributes("Remove").Value.Trim
                btnSettings = .Attributes("Settings").Value.Trim
                btnPlay = .Attributes("Play").Value.Trim
                btnEdit = .Attributes("Edit").Value.Trim
                btnOpenFolder = .Attributes("OpenFolder").Value.Trim
                btnStart = .Attributes("Start").Value.Trim
                btnConvert = .Attributes("Convert").Value.Trim
                btnBurnToCD = .Attributes("BurnToCD").Value.Trim
                btnRename = .Attributes("Rename").Value.Trim
                btnCreate = .Attributes("Create").Value.Trim
                btnDelete = .Attributes("Delete").Value.Trim
                btnOK = .Attributes("OK").Value.Trim
                btnCancel = .Attributes("Cancel").Value.Trim
                btnShutDown = .Attributes("ShutDown").Value.Trim
                btnYes = .Attributes("Yes").Value.Trim
                btnNo = .Attributes("No").Value.Trim
                ' Whatever this caption becomes is also what registerRegister gets in the register
                ' block further down. That block reads no Register attribute of its own.
                btnRegister = .Attributes("Register").Value.Trim
                btnOrderNow = .Attributes("OrderNow").Value.Trim
                btnEvaluate = .Attributes("Evaluate").Value.Trim
                btnClose = .Attributes("Close").Value.Trim
                btnOpen = .Attributes("Open").Value.Trim
                btnTest = .Attributes("Test").Value.Trim
                btnHelp = .Attributes("Help").Value.Trim
                btnStop = .Attributes("Stop").Value.Trim
                btnAdd = .Attributes("Add").Value.Trim
                btnClear = .Attributes("Clear").Value.Trim
                btnMoveUp = .Attributes("MoveUp").Value.Trim
                btnMoveDown = .Attributes("MoveDown").Value.Trim
                btnSave = .Attributes("Save").Value.Trim
                btnExit = .Attributes("Exit").Value.Trim
                ' SearchMusic and the favorite and clipboard entries after it are all required,
                ' like the rest of the button section.
                btnSearchMusic = .Attributes("SearchMusic").Value.Trim
                ' Same key as in the common node, but read from the button node, so the two
                ' captions can differ.
                btnAddToFavorite = .Attributes("AddToFavorite").Value.Trim
                btnRemoveFromFavorite = .Attributes("RemoveFromFavorite").Value.Trim
                btnCopyToClipboard = .Attributes("CopyToClipboard").Value.Trim
                btnAddToDownload = .Attributes("AddToDownload").Value.Trim
                btnViewLogs = .Attributes("ViewLogs").Value.Trim
                ' Optional like Identifying in the common section; a file without it keeps the
                ' existing text.
                If Not .Attributes("IdentifyID3") Is Nothing Then
                    btnIdentifyID3 = .Attributes("IdentifyID3").Value.Trim
                End If

            End With

            myroot = doc.SelectSingleNode("/Zenvitor/menu")
            With myroot
                ' The menu block mixes plain captions with captions that get a "..." suffix. Only
                ' entries that append it in code show the ellipsis.
                menuFile = .Attributes("File").Value.Trim
                menuEdit = .Attributes("Edit").Value.Trim
                menuRemoveSelected = .Attributes("RemoveSelected").Value.Trim
                menuClearAll = .Attributes("ClearAll").Value.Trim
                menuCheckAll = .Attributes("CheckAll").Value.Trim
                menuUncheckAll = .Attributes("UncheckAll").Value.Trim
                menuCut = .Attributes("Cut").Value.Trim
                menuCopy = .Attributes("Copy").Value.Trim
                menuSelectAll = .Attributes("SelectAll").Value.Trim
                menuSettings = .Attributes("Settings").Value.Trim
                menuLanguage = .Attributes("Language").Value.Trim
                menuTools = .Attributes("Tools").Value.Trim
                menuAudioRecorder = .Attributes("AudioRecorder").Value.Trim
                ' The ellipsis is added in code after Trim, so the file text must not carry one.
                ' "Audio Converter" in the file shows as "Audio Converter...", while "Audio
                ' Converter..." would show six dots.
                menuAudioConverter = .Attributes("AudioConverter").Value.Trim & "..."
                menuAudioEditor = .Attributes("AudioEditor").Value.Trim & "..."
                menuCDRipper = .Attributes("CDRipper").Value.Trim & "..."
                menuCDBurner = .Attributes("CDBurner").Value.Trim & "..."
                menuID3 = .Attributes("ID3").Value.Trim & "..."
                menuCreateScheduleTask = .Attributes("CreateScheduleTask").Value.Trim & "..."
                ' Help takes the file text unchanged, as do OnlineSupport, Support,
                ' DeleteFromDisk, Community and every entry from File through AudioRecorder.
                menuHelp = .Attributes("Help").Value.Trim
                menuOnlineSupport = .Attributes("OnlineSupport").Value.Trim
                ' Register gets the suffix here, while btnRegister and the registerRegister copied
                ' from it do not. The same word can therefore appear both with and without an
                ' ellipsis.
                menuRegister = .Attributes("Register").Value.Trim & "..."
                menuCheckforUpdates = .Attributes("CheckforUpdates").Value.Trim & "..."
                menuSupport = .Attributes("Support").Value.Trim
                menuAbout = .Attributes("About").Value.Trim & "..."
                menuShowMainWindow = .Attributes("ShowMainWindow").Value.Trim & "..."
                menuDownloadLogs = .Attributes("DownloadLogs").Value.Trim & "..."
                menuDeleteFromDisk = .Attributes("DeleteFromDisk").Value.Trim
                ' Community is the last menu read. A failure anywhere in this block leaves the
                ' settings, register, tools, tab, update and video2mp3 captions untouched.
                menuCommunity = .Attributes("Community").Value.Trim
            End With

            ' The XPath starts with "/", so it resolves from the document root whichever node it
            ' is called on; this equals doc.SelectSingleNode. It still needs myroot to be
            ' non-Nothing, which holds because the menu block above would already have thrown.
            myroot = myroot.SelectSingleNode("/Zenvitor/settings/General")
            With myroot
                ' Each settings section keeps its own heading in a Title attribute; here it feeds
                ' settingsGeneral.
                settingsGeneral = .Attributes("Title").Value.Trim
                ' ExitConfirm is also read in the common section, but from a different element, so
                ' commExitConfirm and settingsExitConfirm can hold different text.
                settingsExitConfirm = .Attributes("ExitConfirm").Value.Trim
                settingsCheckForUpdates = .Attributes("CheckForUpdates").Value.Trim
                settingsShowShareButton = .Attributes("ShowShareButton").Value.Trim
                settingsSetLanguage = .Attributes("SetLanguage").Value.Trim
                settingsHotkey = .Attributes("Hotkey").Value.Trim
                settingsHotkeyStart = .Attributes("HotkeyStart").Value.Trim
                settingsHotkeyPause = .Attributes("HotkeyPause").Value.Trim
                settingsHotkeyStop = .Attributes("HotkeyStop").Value.Trim
                settingsHotkeyErrorDuplicate = .Attributes("HotkeyErrorDuplicate").Value.Trim
            End With

            ' Absolute path again, resolved from the root; myroot here is the General node from
            ' the block above.
            myroot = myroot.SelectSingleNode("/Zenvitor/settings/Download")
            With myroot
                settingsDownload = .Attributes("Title").Value.Trim
                ' MaxCount is stored as text like every other caption, and nothing here parses it
                ' as a number.
                settingsDownloadMaxCount = .Attributes("MaxCount").Value.Trim
                ' RemoveConfirm also exists on the common node, where it feeds commRemoveConfim.
                ' This one comes from settings/Download.
                settingsDownload_RemoveConfirm = .Attributes("RemoveConfirm").Value.Trim
                settingsDownload_PlaySound = .Attributes("PlaySound").Value.Trim
            End With

            ' Absolute path again; myroot here is the Download node from the block above.
            myroot = myroot.SelectSingleNode("/Zenvitor/settings/Record")
            With myroot
                settingsRecord = .Attributes("Title").Value.Trim
                settingsRecord_AutoName = .Attributes("AutoName").Value.Trim
                settingsRecord_Advanced = .Attributes("Advanced").Value.Trim
                settingsRecord_SkipSilent = .Attributes("SkipSilent").Value.Trim
                settingsRecord_AGC = .Attributes("AGC").Value.Trim
                settingsRecord_SplitBySilence = .Attributes("SplitBySilence").Value.Trim
                settingsRecord_SplitByInterval = .Attributes("SplitByInterval").Value.Trim
                settingsRecord_SaveFilter = .Attributes("SaveFilter").Value.Trim
                settingsRecord_PlaybackDevice = .Attributes("PlaybackDevice").Value.Trim
                settingsRecord_SystemSound = .Attributes("SystemSound").Value.Trim
                settingsRecord_Microphone = .Attributes("Microphone").Value.Trim
                ' SystemSound, Microphone and Both are separate captions, each paired with its own
                ' AudioSourceTips entry below. All six are required.
                settingsRecord_Both = .Attributes("Both").Value.Trim
                settingsRecord_AudioSourceTipsSystemSound = .Attributes("AudioSourceTipsSystemSound").Value.Trim
                settingsRecord_AudioSourceTipsMic = .Attributes("AudioSourceTipsMic").Value.Trim
                settingsRecord_AudioSourceTipsBoth = .Attributes("AudioSourceTipsBoth").Value.Trim
                settingsRecord_OpenSoundDialog = .Attributes("OpenSoundDialog").Value.Trim
                settingsRecord_AudioSource = .Attributes("AudioSource").Value.Trim
                ' AutoIdentifyID3, RecordFromVirtualSoundCard and RemoveEchoRecordBoth are the
                ' three optional Record entries. A file lacking any of them still loads and those
                ' fields keep their earlier text, while any absent attribute above them aborts the
                ' load.
                If Not .Attributes("AutoIdentifyID3") Is Nothing Then
                    settingsRecord_AutoIdentifyID3 = .Attributes("AutoIdentifyID3").Value.Trim
                End If

                If Not .Attributes("RecordFromVirtualSoundCard") Is Nothing Then
                    settingsRecord_RecordFromVirtualSoundCard = .Attributes("RecordFromVirtualSoundCard").Value.Trim
                End If

                If Not .Attributes("RemoveEchoRecordBoth") Is Nothing Then
                    settingsRecord_RemoveEchoRecordBoth = .Attributes("RemoveEchoRecordBoth").Value.Trim
                End If
            End With

            ' Lookups go back to doc.SelectSingleNode here. From this point on, no section's
            ' lookup depends on the previous node.
            myroot = doc.SelectSingleNode("/Zenvitor/register")
            With myroot
                ' Copied from the button section rather than read from this node, so this block
                ' must stay after the button block.
                registerRegister = btnRegister
                ' The file key is Unregistered, not UnRegister.
                registerUnRegister = .Attributes("Unregistered").Value.Trim
                ' Benefits and Benefits1 through Benefits5 are all required, so a file listing
                ' fewer numbered benefits fails at the first one it lacks.
                registerBenefits = .Attributes("Benefits").Value.Trim
                registerBenefits1 = .Attributes("Benefits1").Value.Trim
                registerBenefits2 = .Attributes("Benefits2").Value.Trim
                registerBenefits3 = .Attributes("Benefits3").Value.Trim
                registerBenefits4 = .Attributes("Benefits4").Value.Trim
                registerBenefits5 = .Attributes("Benefits5").Value.Trim
                registerThankYou = .Attributes("ThankYou").Value.Trim
                registerCaseSensitive = .Attributes("CaseSensitive").Value.Trim
                registerEmailAddress = .Attributes("EmailAddress").Value.Trim
                registerRegistrationCode = .Attributes("RegistrationCode").Value.Trim
                registerChangeLicense = .Attributes("ChangeLicense").Value.Trim
                registerRegistredFor = .Attributes("RegistredFor").Value.Trim
                registerTechnicalSupport = .Attributes("TechnicalSupport").Value.Trim
                ' Trim runs before Replace, so a [#NewLine#] at either end becomes a line break
                ' that is kept. Only this entry and NoInputDeviceDetected expand the marker; in
                ' any other entry it shows as literal text.
                registerInvalidEmail = .Attributes("InvalidEmail").Value.Trim.Replace("[#NewLine#]", vbNewLine)
                registerInvalidCode = .Attributes("InvalidCode").Value.Trim
                registerTrialVersionReminder = .Attributes("TrialVersionReminder").Value.Trim
                registerLimitations = .Attributes("Limitations").Value.Trim
                registerLimitations1 = .Attributes("Limitations1").Value.Trim
                registerLimitations2 = .Attributes("Limitations2").Value.Trim
                registerLimitations3 = .Attributes("Limitations3").Value.Trim
                ' Limitations4 and LeftCount below are optional, while Limitations1 to 3 are
                ' required.
                If Not .Attributes("Limitations4") Is Nothing Then
                    registerLimitations4 = .Attributes("Limitations4").Value.Trim
                End If
                If Not .Attributes("LeftCount") Is Nothing Then
                    registerLeftCount = .Attributes("LeftCount").Value.Trim
                End If
                ' LearMore, like RegistredFor above, must appear in the file with exactly this
                ' spelling. Both are required.
                registerLearMore = .Attributes("LearMore").Value.Trim
                ' RegisteredVersionSupport is the last register read. A failure before it leaves
                ' the schedule, tools, tab, update and video2mp3 captions unchanged.
                registerRegisteredVersionSupport = .Attributes("RegisteredVersionSupport").Value.Trim
            End With

            ' The path requires Zenvitor, tools and ScheduleTask nested in that order. A
            ' ScheduleTask element placed elsewhere is not found, and the load stops here.
            myroot = doc.SelectSingleNode("/Zenvitor/tools/ScheduleTask")
            With myroot
                ' scheduleTitle is independent of menuCreateScheduleTask, which comes from the
                ' menu node with "..." appended.
                scheduleTitle = .Attributes("Title").Value.Trim
                ' The key is CreateTak as spelled in the file format, and the field name carries
                ' the same spelling.
                scheduleCreateTak = .Attributes("CreateTak").Value.Trim
                scheduleTrigger = .Attributes("Trigger").Value.Trim
                scheduleTaskList = .Attributes("TaskList").Value.Trim
                scheduleTaskName = .Attributes("TaskName").Value.Trim
                scheduleStartTime = .Attributes("StartTime").Value.Trim
                scheduleShutdown = .Attributes("Shutdown").Value.Trim
                scheduleErrorEnterTaskName = .Attributes("ErrorEnterTaskName").Value.Trim
                scheduleErrorDuration = .Attributes("ErrorDuration").Value.Trim
                ' ErrorStarTime differs from the StartTime key above by one letter. They are
                ' separate attributes, and both must be present.
                scheduleErrorStarTime = .Attributes("ErrorStarTime").Value.Trim
                scheduleNoScheduleTask = .Attributes("NoScheduleTask").Value.Trim
                scheduleClosestScheduleTask = .Attributes("ClosestScheduleTask").Value.Trim
            End With

            ' CDBurner, like each tools child read here, is required. A file without it stops the
            ' load after the ScheduleTask captions have already been updated.
            myroot = doc.SelectSingleNode("/Zenvitor/tools/CDBurner")
            With myroot
                ' CDBurner_Title is independent of menuCDBurner, which is read from the menu node
                ' and suffixed with "...".
                CDBurner_Title = .Attributes("Title").Value.Trim
                CDBurner_Writer = .Attributes("Writer").Value.Trim
                CDBurner_WritingSpeed = .Attributes("WritingSpeed").Value.Trim
                CDBurner_ItemsMinutes = .Attributes("ItemsMinutes").Value.Trim
                CDBurner_CDinfo = .Attributes("CDinfo").Value.Trim
                CDBurner_NoDevice = .Attributes("NoDevice").Value.Trim
            End With

            ' All 26 CDRipper attributes read below are required, and none gets an optional check.
            myroot = doc.SelectSingleNode("/Zenvitor/tools/CDRipper")
            With myroot
                CDRipper_Title = .Attributes("Title").Value.Trim
                CDRipper_RipCheckedTrack = .Attributes("RipCheckedTrack").Value.Trim
                CDRipper_CancelRipping = .Attributes("CancelRipping").Value.Trim
                CDRipper_Refresh = .Attributes("Refresh").Value.Trim
                CDRipper_SelectDrive = .Attributes("SelectDrive").Value.Trim
                CDRipper_NotReady = .Attributes("NotReady").Value.Trim
                CDRipper_OpenDoor = .Attributes("OpenDoor").Value.Trim
                CDRipper_CloseDoor = .Attributes("CloseDoor").Value.Trim
                CDRipper_Tips = .Attributes("Tips").Value.Trim
                CDRipper_Index = .Attributes("Index").Value.Trim
                ' Status is also a key on the common node and on tab/Record. Each read fills a
                ' different field from a different element.
                CDRipper_Status = .Attributes("Status").Value.Trim
                CDRipper_Information = .Attributes("Information").Value.Trim
                CDRipper_Author = .Attributes("Author").Value.Trim
                CDRipper_Album = .Attributes("Album").Value.Trim
                CDRipper_Genre = .Attributes("Genre").Value.Trim
                CDRipper_Year = .Attributes("Year").Value.Trim
                CDRipper_RipSettings = .Attributes("RipSettings").Value.Trim
                CDRipper_Output = .Attributes("Output").Value.Trim
                CDRipper_EjectCD = .Attributes("EjectCD").Value.Trim
                CDRipper_SeparateOutputFile = .Attributes("SeparateOutputFile").Value.Trim
                CDRipper_SingleOutputFile = .Attributes("SingleOutputFile").Value.Trim
                ' The file key must be spelled BetweenMillseconds for this read to find it.
                CDRipper_BetweenMillseconds = .Attributes("BetweenMillseconds").Value.Trim
                CDRipper_TrackProgress = .Attributes("TrackProgress").Value.Trim
                CDRipper_TotalProgress = .Attributes("TotalProgress").Value.Trim
                CDRipper_RippingStopped = .Attributes("RippingStopped").Value.Trim
                CDRipper_InfoNotAvailable = .Attributes("InfoNotAvailable").Value.Trim
            End With

            ' Converter reads only Title and Merge. Other conversion captions, such as
            ' commConverting, come from the common node.
            myroot = doc.SelectSingleNode("/Zenvitor/tools/Converter")
            With myroot
                Converter_Title = .Attributes("Title").Value.Trim
                Converter_Merge = .Attributes("Merge").Value.Trim
            End With

            ' Editor attribute names carry a menu prefix inside the file itself, unlike the main
            ' menu node, and none of them gets an ellipsis appended.
            myroot = doc.SelectSingleNode("/Zenvitor/tools/Editor")
            With myroot
                Editor_Title = .Attributes("Title").Value.Trim
                Editor_menuLoadFile = .Attributes("menuLoadFile").Value.Trim
                Editor_menuExport = .Attributes("menuExport").Value.Trim
                Editor_menuAppend = .Attributes("menuAppend").Value.Trim
                Editor_menuInsert = .Attributes("menuInsert").Value.Trim
                Editor_menuMix = .Attributes("menuMix").Value.Trim
                Editor_menuDelete = .Attributes("menuDelete").Value.Trim
                Editor_menuReduce = .Attributes("menuReduce").Value.Trim
                Editor_menuInvertSelection = .Attributes("menuInvertSelection").Value.Trim
                Editor_menuInsertSilence = .Attributes("menuInsertSilence").Value.Trim
                Editor_menuAppendSound = .Attributes("menuAppendSound").Value.Trim
                Editor_menuInsertSound = .Attributes("menuInsertSound").Value.Trim
                Editor_menuMixSound = .Attributes("menuMixSound").Value.Trim
                Editor_menuOverwrite = .Attributes("menuOverwrite").Value.Trim
                Editor_menuZoom = .Attributes("menuZoom").Value.Trim
                Editor_menuZoomToSelection = .Attributes("menuZoomToSelection").Value.Trim
                Editor_menuZoomToFull = .Attributes("menuZoomToFull").Value.Trim
                Editor_menuZoomIn = .Attributes("menuZoomIn").Value.Trim
                Editor_menuZoomOut = .Attributes("menuZoomOut").Value.Trim
                Editor_LoadAudioFile = .Attributes("LoadAudioFile").Value.Trim
                Editor_LoadFileToEdit = .Attributes("LoadFileToEdit").Value.Trim
                ' Postions is the spelling both of the file key and of the field suffix.
                Editor_Postions = .Attributes("Postions").Value.Trim
                Editor_SoundDuration = .Attributes("SoundDuration").Value.Trim
                Editor_Selection = .Attributes("Selection").Value.Trim
                Editor_VisibleRange = .Attributes("VisibleRange").Value.Trim
                Editor_Begin = .Attributes("Begin").Value.Trim
                Editor_End = .Attributes("End").Value.Trim
                Editor_Playback = .Attributes("Playback").Value.Trim
                Editor_PlayAll = .Attributes("PlayAll").Value.Trim
                Editor_PlaySelection = .Attributes("PlaySelection").Value.Trim
                Editor_Volume = .Attributes("Volume").Value.Trim
                Editor_EnterSilenceLength = .Attributes("EnterSilenceLength").Value.Trim
                Editor_CannotPasteFromClipboard = .Attributes("CannotPasteFromClipboard").Value.Trim
                Editor_SoundExportedTo = .Attributes("SoundExportedTo").Value.Trim
                Editor_ExportFailed = .Attributes("ExportFailed").Value.Trim
                Editor_AnalyzingWaveform = .Attributes("AnalyzingWaveform").Value.Trim
                Editor_NowEditing = .Attributes("NowEditing").Value.Trim
                ' Finalizing ends the Editor block, which makes 38 reads in all, each required.
                Editor_Finalizing = .Attributes("Finalizing").Value.Trim
            End With

            myroot = doc.SelectSingleNode("/Zenvitor/tools/Export")
            With myroot
                Export_Title = .Attributes("Title").Value.Trim
                Export_Format = .Attributes("Format").Value.Trim
                Export_Output = .Attributes("Output").Value.Trim
                Export_AskforFilename = .Attributes("AskforFilename").Value.Trim
                Export_Range = .Attributes("Range").Value.Trim
                Export_Full = .Attributes("Full").Value.Trim
                ' Selection is also a key on the Editor node, feeding Editor_Selection. The two
                ' are separate attributes on separate elements.
                Export_Selection = .Attributes("Selection").Value.Trim
                Export_ResampleSettings = .Attributes("ResampleSettings").Value.Trim
                Export_Frequencies = .Attributes("Frequencies").Value.Trim
                Export_Channels = .Attributes("Channels").Value.Trim
                Export_Bits = .Attributes("Bits").Value.Trim
                ' ID3 is also a menu key, where it gets "..." appended. Here it is read plain.
                Export_ID3 = .Attributes("ID3").Value.Trim
                Export_Start = .Attributes("Start").Value.Trim
                Export_Stereo = .Attributes("Stereo").Value.Trim
                Export_Mono = .Attributes("Mono").Value.Trim
                Export_Artist = .Attributes("Artist").Value.Trim
            End With

            ' ID3Tags has two required entries, Title and Success, plus an optional TagsIdentify
            ' that is checked with Is Nothing.
            myroot = doc.SelectSingleNode("/Zenvitor/tools/ID3Tags")
            With myroot
                ID3_Title = .Attributes("Title").Value.Trim
                ID3_Success = .Attributes("Success").Value.Trim
                If Not .Attributes("TagsIdentify") Is Nothing Then
                    ID3_TagsIdentify = .Attributes("TagsIdentify").Value.Trim
                End If
            End With
            myroot = doc.SelectSingleNode("/Zenvitor/tools/iTunes")
            With myroot
                iTunesTitle = .Attributes("Title").Value.Trim
                iTunesNotAvailable = .Attributes("NotAvailable").Value.Trim
                ' Version is kept as caption text like the others, and no parsing is done on it.
                iTunesVersion = .Attributes("Version").Value.Trim
                iTunesTracksCount = .Attributes("TracksCount").Value.Trim
                iTunesTracksDuration = .Attributes("TracksDuration").Value.Trim
                iTunesAddTo = .Attributes("AddTo").Value.Trim
            End With

            ' Under tab, each child's Title becomes the tab caption (tab_Record, tab_Search,
            ' tab_Download, tab_Playlist), and its other attributes fill the matching Tab fields.
            myroot = doc.SelectSingleNode("/Zenvitor/tab/Record")
            With myroot
                tab_Record = .Attributes("Title").Value.Trim
                TabRecord_RecordedSoundDuration = .Attributes("RecordedSoundDuration").Value.Trim
                ' ChrW(13) & ChrW(10) is the same CR LF pair that vbNewLine gives InvalidEmail.
                TabRecord_NoInputDeviceDetected = .Attributes("NoInputDeviceDetected").Value.Trim.Replace("[#NewLine#]", ChrW(13) & ChrW(10))
                TabRecord_RecorderIsNotReady = .Attributes("RecorderIsNotReady").Value.Trim
                TabRecord_CouldNotStartRecording = .Attributes("CouldNotStartRecording").Value.Trim
                ' Status here comes from tab/Record, separate from the Status keys on the common
                ' and CDRipper nodes.
                TabRecord_Status = .Attributes("Status").Value.Trim
                TabRecord_StatusRecording = .Attributes("StatusRecording").Value.Trim
                TabRecord_StatusPaused = .Attributes("StatusPaused").Value.Trim
                TabRecord_StatusIdle = .Attributes("StatusIdle").Value.Trim
            End With


            myroot = doc.SelectSingleNode("/Zenvitor/tab/Search")
            With myroot
                tab_Search = .Attributes("Title").Value.Trim
                TabSearch_Top10Songs = .Attributes("Top10Songs").Value.Trim
                TabSearch_Top10Albums = .Attributes("Top10Albums").Value.Trim
                TabSearch_AddToDownload = .Attributes("AddToDownload").Value.Trim
                TabSearch_SearchResults = .Attributes("SearchResults").Value.Trim
                TabSearch_NoMusic = .Attributes("NoMusic").Value.Trim
                ' Also optional, but guarded by Try instead of an Is Nothing check. Any exception
                ' from this read leaves TabSearch_Audition unchanged and loading continues.
                Try
                    ' A missing Audition makes .Attributes return Nothing and .Value throw. The
                    ' inner Catch absorbs that, so the outer Catch never sees it and nothing is
                    ' logged for this entry.
                    TabSearch_Audition = .Attributes("Audition").Value.Trim
                Catch ex As Exception

                End Try
            End With


            ' The Download tab is required again, because the optional handling above applies only
            ' to Audition.
            myroot = doc.SelectSingleNode("/Zenvitor/tab/Download")
            With myroot
                tab_Download = .Attributes("Title").Value.Trim
                TabDownload_DownloadTask = .Attributes("DownloadTask").Value.Trim
                TabDownload_Downloading = .Attributes("Downloading").Value.Trim
                ' Completed is also a common key feeding commCompleted, and the two can hold
                ' different text.
                TabDownload_Completed = .Attributes("Completed").Value.Trim
                TabDownload_Jobs = .Attributes("Jobs").Value.Trim
            End With

            myroot = doc.SelectSingleNode("/Zenvitor/tab/Playlist")
            With myroot
                tab_Playlist = .Attributes("Title").Value.Trim
                TabPlaylist_Playlist = .Attributes("Playlist").Value.Trim
                TabPlaylist_PlaylistName = .Attributes("PlaylistName").Value.Trim
                ' The file key is Adding while the field is TabPlaylist_PlaylistAdding.
                TabPlaylist_PlaylistAdding = .Attributes("Adding").Value.Trim
                TabPlaylist_CreatePlaylist = .Attributes("CreatePlaylist").Value.Trim
                TabPlaylist_AddLocalMusic = .Attributes("AddLocalMusic").Value.Trim
                ' Ellipsis added in code, as for the menu entries; the file text should not
                ' include one.
                TabPlaylist_AddFolder = .Attributes("AddFolder").Value.Trim & "..."
                TabPlaylist_AddFiles = .Attributes("AddFiles").Value.Trim & "..."
                TabPlaylist_RemoveFromPlaylist = .Attributes("RemoveFromPlaylist").Value.Trim
                TabPlaylist_MoveToPlaylist = .Attributes("MoveToPlaylist").Value.Trim
                TabPlaylist_ClearAll = .Attributes("ClearAll").Value.Trim
                TabPlaylist_OpenFileLocation = .Attributes("OpenFileLocation").Value.Trim
                ' CreatePlaylist and CreateNewPlaylist are distinct keys, and both are required.
                TabPlaylist_CreateNewPlaylist = .Attributes("CreateNewPlaylist").Value.Trim
                TabPlaylist_RemovePlaylist = .Attributes("RemovePlaylist").Value.Trim
                TabPlaylist_NoFile = .Attributes("NoFile").Value.Trim
                TabPlaylist_AddToPlaylist = .Attributes("AddToPlaylist").Value.Trim
            End With

            ' The update node holds two captions, both required.
            myroot = doc.SelectSingleNode("/Zenvitor/update")
            With myroot
                ' The file key is NewVersionIsAvailable while the field is updateNewVersion.
                updateNewVersion = .Attributes("NewVersionIsAvailable").Value.Trim
                ' LatestVersion is kept as text, and nothing here compares versions.
                updateLatestVersion = .Attributes("LatestVersion").Value.Trim
            End With

            ' video2mp3 is the last section read. Its element sits directly under Zenvitor rather
            ' than under tools.
            myroot = doc.SelectSingleNode("/Zenvitor/video2mp3")
            With myroot
                video2mp3Title = .Attributes("Title").Value.Trim
                video2mp3Extract = .Attributes("Extract").Value.Trim
                video2mp3StandardQuality = .Attributes("StandardQuality").Value.Trim
                video2mp3HighQuality = .Attributes("HighQuality").Value.Trim
                video2mp3DeleteVideo = .Attributes("DeleteVideo").Value.Trim
                video2mp3ExampleUrl = .Attributes("ExampleUrl").Value.Trim
                ' ConvertLocalFile is the final required read. If it is missing, every other
                ' caption in the file has already been applied, yet onLangugeChagned is not
                ' raised.
                video2mp3ConvertLocalFile = .Attributes("ConvertLocalFile").Value.Trim
            End With
            ' Reached only when every required node and attribute was present, so subscribers are
            ' never notified of a partly applied language.
            RaiseEvent onLangugeChagned()
        Catch ex As Exception
            ' ex.ToString carries the exception type, message and stack trace, and nothing is
            ' rethrown.
            Tools.Log(ex.ToString)
        End Try
    End Sub
#End Region

End Class
