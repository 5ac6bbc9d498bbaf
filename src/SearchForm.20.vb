' Loads a saved search from a text file into the shared AppSettings.CurrentSql, substitutes date
' placeholders, and applies it to the form. SearchFile scans for a marker line, fills in the
' optional value sDef, then passes the SQL to ApplySavedSearch before refreshing results;
' _isLoading is set only while the file is read.
Option Strict Off
Option Explicit On
Imports System.IO

Partial Class SearchForm
    Inherits System.Windows.Forms.Form


    ' MOD 6.0.2
    Public Function SearchFile(ByVal sFile As String, Optional ByVal sDef As String = "") As Boolean
        Dim sFld$
        Dim fp As StreamReader

        If Not File.Exists(sFile) Then
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 63028), StringDecoder.DecodeString("", 57936), "", "", "") & StringDecoder.DecodeString("", 59592) & sFile & StringDecoder.DecodeString("", 62695), MsgBoxStyle.Information)
            Return False
        End If

        _isLoading = True
        sFld = ""
        fp = File.OpenText(sFile)
        ' Every line after the marker overwrites CurrentSql, so only the last such line survives;
        ' later marker lines are not stored.
        Do While (fp.Peek() <> -1)
            Dim s$ = fp.ReadLine
            If s.Contains(coNoteTag) Then
                sFld = coNoteTag
            ElseIf sFld = coNoteTag Then
                AppSettings.CurrentSql = s.ToString
            End If
        Loop
        fp.Close()
        fp.Dispose()
        _isLoading = False

        ' NOW PROCESS...
        If Len(sFld) > 0 Then
            ' make substitutions as required
            If Len(sDef) > 0 Then
                AppSettings.CurrentSql = AppSettings.CurrentSql.Replace(coComputedWhenTag, sDef)
                AppSettings.CurrentSql = AppSettings.CurrentSql.Replace(coStartDateTag, sDef)
                If IsDate(sDef) Then
                    ' The end tag gets the last minute of sDef's day: one day is added and one
                    ' minute taken away, giving 11:59 PM on that date.
                    AppSettings.CurrentSql = AppSettings.CurrentSql.Replace(coEndDateTag, CStr(DateAdd(DateInterval.Minute, -1, DateAdd(DateInterval.Day, 1, CDate(sDef)))))
                    AppSettings.CurrentSql = AppSettings.CurrentSql.Replace(coReminderDateTag, FormatDateTime(CDate(sDef), DateFormat.ShortDate) & " 8:30am")
                End If
                AppSettings.CurrentSql = AppSettings.CurrentSql.Replace(coDateTag, sDef)
            End If
            AppSettings.CurrentSql = AppSettings.ReplaceDateTokens(AppSettings.CurrentSql)
        End If

        ' MOD 7.0.13
        If Len(sFld) = 0 Then
            ' ERROR! show warning
            MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 63086), StringDecoder.DecodeString("", 63425), "", "", ""), MsgBoxStyle.Exclamation)
            Return False
        Else
            ' insert data
            ApplySavedSearch(AppSettings.CurrentSql)
            RefreshResults("")
        End If
        Return True

    End Function

    '**** use a loaded search as the current one
    Private Sub ApplySavedSearch(ByVal sSQL As String)
        AppSettings.CurrentSql = sSQL
        ' Flags the form as changed so the applied search counts as unsaved work.
        _isDirty = True
    End Sub
End Class
