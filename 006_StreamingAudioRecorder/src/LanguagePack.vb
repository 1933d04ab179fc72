' Holds a flat set of shared, read-write String properties, one for each piece of interface text,
' grouped under comments that name the screen or feature each group serves. Every member is an
' auto-implemented Shared property, so each value lives in one hidden static backing field per
' application domain and stays Nothing until some code assigns it. Reading and writing need no
' instance of Lang, and an assignment is seen by every later reader. No member checks, trims or
' defaults its value, so a reader gets back exactly what was last stored, Nothing included.
Imports System.ComponentModel
Imports System.Xml.Serialization

Partial Class Lang

    'RegisterControl.vb

    Public Shared Property registerEmailAddress() As String

    Public Shared Property registerRegistrationCode() As String

    Public Shared Property registerChangeLicense() As String

    Public Shared Property registerRegistredFor() As String

    Public Shared Property registerTechnicalSupport() As String

    Public Shared Property registerInvalidEmail() As String

    Public Shared Property registerInvalidCode() As String

    Public Shared Property registerTrialVersionReminder() As String

    Public Shared Property registerLimitations() As String

    ''' <summary>
    ''' registerLimitations1 through registerLimitations4 are four independent properties rather
    ''' than an indexed collection. A caller that shows all of them must name each one, and adding a
    ''' fifth line of text means declaring another property.
    ''' </summary>
    Public Shared Property registerLimitations1() As String

    Public Shared Property registerLimitations2() As String

    Public Shared Property registerLimitations3() As String

    Public Shared Property registerLimitations4() As String

    ''' <summary>
    ''' The value is stored as plain text only. Nothing here formats or inserts a count, so any
    ''' number shown with it has to be combined by the caller.
    ''' </summary>
    Public Shared Property registerLeftCount() As String

    Public Shared Property registerLearMore() As String

    Public Shared Property registerRegisteredVersionSupport() As String
    ''' <summary>
    ''' The schedule group follows the registration group with no section comment of its own. The
    ''' change of prefix from register to schedule is the only thing that marks the boundary.
    ''' </summary>
    Public Shared Property scheduleTitle() As String

    Public Shared Property scheduleCreateTak() As String

    Public Shared Property scheduleTrigger() As String

    Public Shared Property scheduleTaskList() As String

    Public Shared Property scheduleTaskName() As String

    Public Shared Property scheduleStartTime() As String

    Public Shared Property scheduleShutdown() As String

    ''' <summary>
    ''' The scheduleError properties only hold text. Nothing in this class validates task names,
    ''' durations or start times.
    ''' </summary>
    Public Shared Property scheduleErrorEnterTaskName() As String

    Public Shared Property scheduleErrorDuration() As String

    Public Shared Property scheduleErrorStarTime() As String

    Public Shared Property scheduleNoScheduleTask() As String

    Public Shared Property scheduleClosestScheduleTask() As String

    'CDBurner
    Public Shared Property CDBurner_Title() As String

    Public Shared Property CDBurner_Writer() As String

    Public Shared Property CDBurner_WritingSpeed() As String

    Public Shared Property CDBurner_ItemsMinutes() As String

    Public Shared Property CDBurner_CDinfo() As String

    Public Shared Property CDBurner_NoDevice() As String

    'CDRipper
    Public Shared Property CDRipper_Title() As String

    ''' <summary>
    ''' The CDRipper group uses a capitalised prefix with an underscore, unlike the lower-case
    ''' register and schedule prefixes. Both styles exist side by side, so callers must use each
    ''' name exactly as declared, odd spellings included.
    ''' </summary>
    Public Shared Property CDRipper_RipCheckedTrack() As String

    Public Shared Property CDRipper_CancelRipping() As String

    Public Shared Property CDRipper_Refresh() As String

    Public Shared Property CDRipper_SelectDrive() As String

    Public Shared Property CDRipper_NotReady() As String

    Public Shared Property CDRipper_OpenDoor() As String

    Public Shared Property CDRipper_CloseDoor() As String

    Public Shared Property CDRipper_Tips() As String

    Public Shared Property CDRipper_Index() As String

    Public Shared Property CDRipper_Status() As String

    Public Shared Property CDRipper_Information() As String

    Public Shared Property CDRipper_Author() As String

    Public Shared Property CDRipper_Album() As String

    Public Shared Property CDRipper_Genre() As String

    Public Shared Property CDRipper_Year() As String

    Public Shared Property CDRipper_RipSettings() As String

    Public Shared Property CDRipper_Output() As String

    Public Shared Property CDRipper_EjectCD() As String

    ''' <summary>
    ''' SeparateOutputFile and SingleOutputFile are two unrelated values. Nothing here ties them
    ''' together or makes them mutually exclusive.
    ''' </summary>
    Public Shared Property CDRipper_SeparateOutputFile() As String

    Public Shared Property CDRipper_SingleOutputFile() As String

    Public Shared Property CDRipper_BetweenMillseconds() As String

    Public Shared Property CDRipper_TrackProgress() As String

    ''' <summary>
    ''' Only text is stored for TrackProgress and TotalProgress. No progress numbers are kept in
    ''' this class.
    ''' </summary>
    Public Shared Property CDRipper_TotalProgress() As String

    Public Shared Property CDRipper_RippingStopped() As String

    Public Shared Property CDRipper_InfoNotAvailable() As String

    'Converter
    Public Shared Property Converter_Title() As String

    Public Shared Property Converter_Merge() As String

    'Editor
    Public Shared Property Editor_Title() As String

    ''' <summary>
    ''' Entries carrying the Editor_menu prefix form one run. The Editor_ properties after the zoom
    ''' entries drop the menu part of the prefix.
    ''' </summary>
    Public Shared Property Editor_menuLoadFile() As String

    Public Shared Property Editor_menuExport() As String

    Public Shared Property Editor_menuAppend() As String

    Public Shared Property Editor_menuInsert() As String

    Public Shared Property Editor_menuMix() As String

    Public Shared Property Editor_menuDelete() As String

    Public Shared Property Editor_menuReduce() As String

    Public Shared Property Editor_menuInvertSelection() As String

    Public Shared Property Editor_menuInsertSilence() As String

    Public Shared Property Editor_menuAppendSound() As String

    Public Shared Property Editor_menuInsertSound() As String

    Public Shared Property Editor_menuMixSound() As String

    Public Shared Property Editor_menuOverwrite() As String

    Public Shared Property Editor_menuZoom() As String

    Public Shared Property Editor_menuZoomToSelection() As String

    Public Shared Property Editor_menuZoomToFull() As String

    Public Shared Property Editor_menuZoomIn() As String

    Public Shared Property Editor_menuZoomOut() As String

    Public Shared Property Editor_LoadAudioFile() As String

    Public Shared Property Editor_LoadFileToEdit() As String

    Public Shared Property Editor_Postions() As String

    Public Shared Property Editor_SoundDuration() As String

    Public Shared Property Editor_Selection() As String

    Public Shared Property Editor_VisibleRange() As String

    Public Shared Property Editor_Begin() As String

    Public Shared Property Editor_End() As String

    Public Shared Property Editor_Playback() As String

    Public Shared Property Editor_PlayAll() As String

    Public Shared Property Editor_PlaySelection() As String

    Public Shared Property Editor_Volume() As String

    Public Shared Property Editor_EnterSilenceLength() As String

    Public Shared Property Editor_CannotPasteFromClipboard() As String

    Public Shared Property Editor_SoundExportedTo() As String

    Public Shared Property Editor_ExportFailed() As String

    Public Shared Property Editor_AnalyzingWaveform() As String

    Public Shared Property Editor_NowEditing() As String

    Public Shared Property Editor_Finalizing() As String

    'Export
    Public Shared Property Export_Title() As String

    Public Shared Property Export_Format() As String

    Public Shared Property Export_Output() As String

    Public Shared Property Export_AskforFilename() As String

    Public Shared Property Export_Range() As String

    Public Shared Property Export_Full() As String

    Public Shared Property Export_Selection() As String

    Public Shared Property Export_ResampleSettings() As String

    ''' <summary>
    ''' Export_Frequencies, Export_Channels and Export_Bits hold single strings, not lists of
    ''' allowed values. Any choices offered for them must come from elsewhere.
    ''' </summary>
    Public Shared Property Export_Frequencies() As String

    Public Shared Property Export_Channels() As String

    Public Shared Property Export_Bits() As String

    Public Shared Property Export_ID3() As String

    Public Shared Property Export_Start() As String

    Public Shared Property Export_Stereo() As String

    Public Shared Property Export_Mono() As String

    Public Shared Property Export_Artist() As String

    'Id3 Editor
    Public Shared Property ID3_Title() As String

    Public Shared Property ID3_Success() As String

    Public Shared Property ID3_TagsIdentify() As String

    'MainForm

    Public Shared Property tab_Record() As String

    ''' <summary>
    ''' The tab_ properties use a lower-case prefix that differs from the TabRecord_ and TabSearch_
    ''' groups that follow. A search by prefix has to cover both spellings.
    ''' </summary>
    Public Shared Property tab_Search() As String

    Public Shared Property tab_Download() As String

    Public Shared Property tab_Playlist() As String

    'TabRecord
    Public Shared Property TabRecord_RecordedSoundDuration() As String

    Public Shared Property TabRecord_NoInputDeviceDetected() As String

    Public Shared Property TabRecord_RecorderIsNotReady() As String

    Public Shared Property TabRecord_CouldNotStartRecording() As String

    Public Shared Property TabRecord_Status() As String

    ''' <summary>
    ''' StatusRecording, StatusPaused and StatusIdle are independent strings. No recorder state is
    ''' kept here, so which one is shown depends entirely on the caller.
    ''' </summary>
    Public Shared Property TabRecord_StatusRecording() As String

    Public Shared Property TabRecord_StatusPaused() As String

    Public Shared Property TabRecord_StatusIdle() As String

    'TabSearch
    Public Shared Property TabSearch_Top10Songs() As String

    ''' <summary>
    ''' Because these values are Shared and unsynchronised, any code can replace them at any time,
    ''' and the new value is seen by every caller. These properties raise no change event, so text
    ''' that is already displayed does not update by itself.
    ''' </summary>
    Public Shared Property TabSearch_Top10Albums() As String

End Class
