'******************************************
'** Global names the pieces share: setting
'** keys and field names of the calendar,
'** tags of saved search files
'******************************************
Friend Module Globals

    '****** Calendar (CalendarForm) ******
    Public MyGV_strCalendarAppearanceSettings As String = ""
    Public MyGV_strCalendarAppearanceSettingsRows As String = ""
    Public MyGV_strCalendarAppearanceSettingsType As String = ""
    Public MyGV_strCalendarAppearanceSettingsWorkdays As String = ""
    Public MyGV_strCalendarSpecialDateSettings As String = ""
    Public MyGV_strCalendarWeekendAppearanceSettings As String = ""
    Public MyGV_strLanguageFile As String = ""
    Public MyGV_strFelderStart As String = "BeginDate"
    Public MyGV_strFelderEnde As String = "EndDate"
    Public MyGV_strFelderNummer As String = "AppointmentID"
    Public MyGV_strSQLCalendarEntries As String = "SELECT * FROM appointments WHERE BeginDate BETWEEN "
    Public MyGV_strSQL_Format As String = "yyyy-MM-dd"

    '****** Settings ******
    Public GlobalSDefaultunassignedrecordskey As String = ""

    '****** Saved search files (SearchForm) ******
    Public Const coNoteTag As String = "JallaTo Database CSV"
    Public Const coComputedWhenTag As String = "[ComputedWhen]"
    Public Const coStartDateTag As String = "[StartDate]"
    Public Const coEndDateTag As String = "[EndDate]"
    Public Const coReminderDateTag As String = "[ReminderDate]"
    Public Const coDateTag As String = "[Date]"

End Module

'******************************************
'** Meeting types (SearchForm) ************
'******************************************
Friend Module modMeeting

    Public Const tpeMeetingStd As String = "Standard"
    Public Const tpeMultiDay As String = "MultiDay"
    Public Const tpeAllDay As String = "AllDay"

End Module
