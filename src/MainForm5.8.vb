Partial Public Class MainForm5
    Inherits System.Windows.Forms.Form

    '*************************************************************************************************
    'Members the main window and the print dialog call.
    '*************************************************************************************************

    ''' <summary>The chart shown (the view mode of RefreshReport); a new one is kept in the settings file.</summary>
    Public Property CurrentLevel() As Integer
        Get
            Return _viewMode
        End Get
        Set(ByVal value As Integer)
            _viewMode = value
            Dim settingsFile As New IniFile(AppSettings.AppDataDirectory & StringDecoder.DecodeString("CubitSettings4.dll", 62059))
            settingsFile.WriteString(StringDecoder.DecodeString("ObjectRoleType", 59796), StringDecoder.DecodeString("y~brqb~b-tm,{}c,{}{", 58260), CStr(value))
            settingsFile = Nothing
            RefreshReport()
        End Set
    End Property

    ''' <summary>Sets the days the chart covers (from startDate, or from the main window's date when it
    ''' is not given) and draws it again when forced or changed.</summary>
    Public Sub SaveSettings(ByVal dayOffset As Integer, ByVal forceRefresh As Boolean, ByVal startDate As Date)
        If startDate = Date.MinValue Then startDate = Reporting.MainForm.AppContext.DatePicker.Value
        If forceRefresh Or dayOffset <> _dayOffset Or startDate <> _startDate Then
            _dayOffset = dayOffset
            _startDate = startDate
            RefreshReport()
        End If
    End Sub

    ''' <summary>The labels of the chart drawn last.</summary>
    Public Function GetLeftItems() As ArrayList
        Return _dailyLabels
    End Function

    ''' <summary>The values of the chart drawn last.</summary>
    Public Function GetRightItems() As ArrayList
        Return _dailyCounts
    End Function

End Class
