Imports ZenvitorCommUtilities

Partial Class Lang

    ''' <summary>
    ''' Every member is a Shared auto-property, so one set of texts serves the whole process. Each
    ''' one reads as Nothing until a language load assigns it. A text read before that load, or one
    ''' the loaded language leaves unset, is Nothing rather than an empty string, so a call such as
    ''' Length on it throws.
    ''' </summary>
    Public Shared Property commSearching As String

    ''' <summary>
    ''' Each setter is public, so any code can replace a single text at any time. Loading a language
    ''' overwrites only the properties it actually assigns. A text that the new language leaves out
    ''' keeps the previous language's wording instead of going back to Nothing.
    ''' </summary>
    Public Shared Property commEnjoyMusic As String

    Public Shared Property commNowPlaying As String

    ''' <summary>
    ''' No lock guards these properties. A thread that reads a text while another thread reloads the
    ''' language gets either the whole old string or the whole new one, because assigning a
    ''' reference is atomic. Texts read one after another may still come from different languages.
    ''' </summary>
    Public Shared Property commIsStillRunning As String

    Public Shared Property commErrorNoVirtualSoundCard As String

    Public Shared Property commInstalledSuccess As String

    Public Shared Property commInstalledFailed As String

    ''' <summary>
    ''' commExitConfirm and settingsExitConfirm are separate properties with separate storage, so
    ''' assigning one leaves the other as it was.
    ''' </summary>
    Public Shared Property commExitConfirm As String

    Public Shared Property commInputKeywords As String

    Public Shared Property commAllTasks As String

    Public Shared Property commRadio As String

    Public Shared Property commInstalling As String

    Public Shared Property commProcess As String

    Public Shared Property commSelectCriterion As String

    Public Shared Property commAddToFavorite As String

    Public Shared Property commDonntAsk As String

    Public Shared Property commGenre As String

    Public Shared Property commMyFovorite As String

    Public Shared Property commShare As String

    Public Shared Property commShareItOn As String

    ''' <summary>
    ''' The &amp; operator treats Nothing as an empty string. Before any load, "Tip: " &amp;
    ''' commRecordRadioTips yields just "Tip: ", while calling a method on the property itself
    ''' throws.
    ''' </summary>
    Public Shared Property commRecordRadioTips As String

    Public Shared Property commCopiedToClipboard As String

    Public Shared Property commFileInformation As String

    Public Shared Property commSaveAs As String

    Public Shared Property commIdentifying As String

    ''' <summary>
    ''' btnAddToFavorite and commAddToFavorite are separate properties, so a language can word the
    ''' button differently from the general text.
    ''' </summary>
    Public Shared Property btnOn As String
    Public Shared Property btnOff As String
    Public Shared Property btnPause As String
    Public Shared Property btnResume As String
    Public Shared Property btnRemove As String
    Public Shared Property btnSettings As String
    Public Shared Property btnPlay As String
    Public Shared Property btnEdit As String
    Public Shared Property btnOpenFolder As String
    Public Shared Property btnStart As String
    Public Shared Property btnConvert As String
    Public Shared Property btnBurnToCD As String
    Public Shared Property btnRename As String
    Public Shared Property btnCreate As String
    Public Shared Property btnDelete As String
    ''' <summary>
    ''' Visual Basic identifiers ignore case, so adding a property named btnOk would clash with
    ''' btnOK at compile time rather than create a second text.
    ''' </summary>
    Public Shared Property btnOK As String
    Public Shared Property btnCancel As String
    Public Shared Property btnShutDown As String
    Public Shared Property btnYes As String
    Public Shared Property btnNo As String
    Public Shared Property btnRegister As String
    Public Shared Property btnOrderNow As String
    Public Shared Property btnEvaluate As String
    Public Shared Property btnClose As String
    Public Shared Property btnOpen As String
    Public Shared Property btnTest As String
    Public Shared Property btnHelp As String
    Public Shared Property btnStop As String
    Public Shared Property btnAdd As String
    Public Shared Property btnClear As String
    Public Shared Property btnMoveUp As String
    Public Shared Property btnMoveDown As String
    Public Shared Property btnSave As String
    Public Shared Property btnExit As String
    Public Shared Property btnSearchMusic As String
    Public Shared Property btnAddToFavorite As String
    Public Shared Property btnRemoveFromFavorite As String
    Public Shared Property btnCopyToClipboard As String
    Public Shared Property btnAddToDownload As String
    Public Shared Property btnViewLogs As String
    Public Shared Property btnIdentifyID3 As String


    ''' <summary>
    ''' Menu texts are kept apart from the button texts for the same action, such as menuSettings
    ''' and btnSettings, so each can be worded for its own kind of control.
    ''' </summary>
    Public Shared Property menuFile As String
    Public Shared Property menuEdit As String
    Public Shared Property menuRemoveSelected As String
    Public Shared Property menuClearAll As String
    Public Shared Property menuCheckAll As String
    Public Shared Property menuUncheckAll As String
    Public Shared Property menuCut As String
    Public Shared Property menuCopy As String
    Public Shared Property menuSelectAll As String
    Public Shared Property menuSettings As String
    Public Shared Property menuLanguage As String
    Public Shared Property menuTools As String
    Public Shared Property menuAudioRecorder As String
    Public Shared Property menuAudioConverter As String
    Public Shared Property menuAudioEditor As String
    Public Shared Property menuCDRipper As String
    Public Shared Property menuCDBurner As String
    Public Shared Property menuID3 As String
    Public Shared Property menuCreateScheduleTask As String
    Public Shared Property menuHelp As String
    Public Shared Property menuOnlineSupport As String
    Public Shared Property menuRegister As String
    Public Shared Property menuCheckforUpdates As String
    Public Shared Property menuSupport As String
    Public Shared Property menuAbout As String
    Public Shared Property menuShowMainWindow As String
    Public Shared Property menuDownloadLogs As String
    Public Shared Property menuDeleteFromDisk As String
    Public Shared Property menuCommunity As String


    ''' <summary>
    ''' A section heading such as settingsDownload or settingsRecord is a property of its own,
    ''' separate from the entries under it such as settingsDownload_PlaySound. The underscore in
    ''' those names is only part of the identifier and groups nothing at run time.
    ''' </summary>
    Public Shared Property settingsGeneral As String
    Public Shared Property settingsExitConfirm As String
    Public Shared Property settingsCheckForUpdates As String
    Public Shared Property settingsShowShareButton As String


    ''' <summary>
    ''' A Shared auto-property raises no change notification, so assigning new texts refreshes no
    ''' control. A caption that was copied from one of these properties keeps the old wording until
    ''' it is assigned again.
    ''' </summary>
    Public Shared Property settingsSetLanguage As String

    ''' <summary>
    ''' settingsHotkeyErrorDuplicate is only a message text, and this class does no checking of
    ''' hotkeys.
    ''' </summary>
    Public Shared Property settingsHotkey As String
    ''' <summary>
    ''' The Start, Pause and Stop hotkey labels share no storage with btnStart, btnPause or btnStop,
    ''' so each pair must be assigned separately.
    ''' </summary>
    Public Shared Property settingsHotkeyStart As String
    Public Shared Property settingsHotkeyPause As String
    Public Shared Property settingsHotkeyStop As String
    Public Shared Property settingsHotkeyErrorDuplicate As String


    ''' <summary>
    ''' settingsDownloadMaxCount is a label only; the count it describes is neither stored nor
    ''' bounded here.
    ''' </summary>
    Public Shared Property settingsDownload As String
    Public Shared Property settingsDownloadMaxCount As String
    Public Shared Property settingsDownload_RemoveConfirm As String
    Public Shared Property settingsDownload_PlaySound As String


    Public Shared Property settingsRecord As String
    Public Shared Property settingsRecord_AutoName As String
    Public Shared Property settingsRecord_Advanced As String
    Public Shared Property settingsRecord_SkipSilent As String
    Public Shared Property settingsRecord_AGC As String
    Public Shared Property settingsRecord_SplitBySilence As String
    Public Shared Property settingsRecord_SplitByInterval As String
    Public Shared Property settingsRecord_SaveFilter As String
    Public Shared Property settingsRecord_PlaybackDevice As String
    ''' <summary>
    ''' The three source choices SystemSound, Microphone and Both each match a tip property further
    ''' down: AudioSourceTipsSystemSound, AudioSourceTipsMic and AudioSourceTipsBoth. That pairing
    ''' exists only in the names, so a new source option needs both a label property and a tip
    ''' property added.
    ''' </summary>
    Public Shared Property settingsRecord_SystemSound As String
    Public Shared Property settingsRecord_Microphone As String
    Public Shared Property settingsRecord_Both As String
    Public Shared Property settingsRecord_AudioSourceTipsSystemSound As String
    Public Shared Property settingsRecord_AudioSourceTipsMic As String
    Public Shared Property settingsRecord_AudioSourceTipsBoth As String
    Public Shared Property settingsRecord_OpenSoundDialog As String
    Public Shared Property settingsRecord_AudioSource As String
    Public Shared Property settingsRecord_AutoIdentifyID3 As String

    Public Shared Property settingsRecord_RecordFromVirtualSoundCard As String

    Public Shared Property settingsRecord_RemoveEchoRecordBoth As String

    ''' <summary>
    ''' registerBenefits and registerBenefits1 through registerBenefits5 are independent properties.
    ''' Nothing here ties their count or order, so each must be assigned on its own.
    ''' </summary>
    Public Shared Property registerUnRegister As String
    Public Shared Property registerRegister As String
    Public Shared Property registerBenefits As String
    Public Shared Property registerBenefits1 As String
    Public Shared Property registerBenefits2 As String
    Public Shared Property registerBenefits3 As String
    Public Shared Property registerBenefits4 As String
    Public Shared Property registerBenefits5 As String
    Public Shared Property registerThankYou As String
    ''' <summary>
    ''' registerCaseSensitive is wording only; this class compares no text, so nothing here ignores
    ''' or respects case.
    ''' </summary>
    Public Shared Property registerCaseSensitive As String
End Class
