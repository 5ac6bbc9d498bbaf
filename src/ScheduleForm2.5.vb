' Holds the state and code for a schedule entry editing form. LoadEvent fills the start and end
' pickers from numeric dates and minute offsets, shifts them through
' AppSettings.AdjustForTimeZone, and edits the two strings behind DateFormat and DatabaseName. For
' recurring entries it then looks up the entry's type to colour the type controls; for other
' entries it rescales the duration box. Public properties read and write private fields directly,
' and ImagePath also drives ImagePicture. Key handlers append a database id (F6) or the current
' time (F7) to the focused control, and showing the form moves focus to TypeComboBox.
Partial Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the type background colour that LoadEvent reads for recurring entries.
    ''' </summary>
    Friend WithEvents ColorSwatch As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Holds a numeric duration; LoadEvent writes minutes here and may rescale it.
    ''' </summary>
    Friend WithEvents FilterTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CategoryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AppState As System.Windows.Forms.CheckBox
    Friend WithEvents FilterComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ValueBox As System.Windows.Forms.TextBox
    Friend WithEvents MenuSeparator As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Displays the file named by ImagePath; the property setter assigns its ImageLocation.
    ''' </summary>
    Friend WithEvents ImagePicture As System.Windows.Forms.PictureBox

#Region "Properties"

    ''' <summary>
    ''' Backed by _buttonsLocked and has no side effects; the same plain get/set pattern holds for
    ''' every property down to DatabaseName.
    ''' </summary>
    Public Property IsFiltered() As Boolean
        Get
            Return _buttonsLocked
        End Get
        Set(ByVal Value As Boolean)
            _buttonsLocked = Value
        End Set
    End Property

    Public Property IsDirty() As Boolean
        Get
            Return _isPendingSave
        End Get
        Set(ByVal Value As Boolean)
            _isPendingSave = Value
        End Set
    End Property

    Public Property AllowExport() As Boolean
        Get
            Return _isPendingDelete
        End Get
        Set(ByVal Value As Boolean)
            _isPendingDelete = Value
        End Set
    End Property

    Public Property IsDirty2() As Boolean
        Get
            Return _isDirty
        End Get
        Set(ByVal Value As Boolean)
            _isDirty = Value
        End Set
    End Property

    Public Property IsEnabled() As Boolean
        Get
            Return _isChanged
        End Get
        Set(ByVal Value As Boolean)
            _isChanged = Value
        End Set
    End Property

    Public Property RowLimit() As Integer
        Get
            Return _expandDepth
        End Get
        Set(ByVal Value As Integer)
            _expandDepth = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by _category; nothing in LoadEvent reads or writes that field.
    ''' </summary>
    Public Property Caption() As String
        Get
            Return _category
        End Get
        Set(ByVal Value As String)
            _category = Value
        End Set
    End Property

    Public Property AllowEdit() As Boolean
        Get
            Return _isAllDay
        End Get
        Set(ByVal Value As Boolean)
            _isAllDay = Value
        End Set
    End Property

    Public Property AllowDelete() As Boolean
        Get
            Return _isLocked
        End Get
        Set(ByVal Value As Boolean)
            _isLocked = Value
        End Set
    End Property

    Public Property AllowAdd() As Boolean
        Get
            Return _isAllDayEvent
        End Get
        Set(ByVal Value As Boolean)
            _isAllDayEvent = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes _sourceText, the comma-separated list that LoadEvent appends captions to and later
    ''' splits to find the first numeric type id.
    ''' </summary>
    Public Property DateFormat() As String
        Get
            Return _sourceText
        End Get
        Set(ByVal Value As String)
            _sourceText = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes _editedText; LoadEvent removes sections of the form 'N=)...' from it for each
    ''' numeric category.
    ''' </summary>
    Public Property DatabaseName() As String
        Get
            Return _editedText
        End Get
        Set(ByVal Value As String)
            _editedText = Value
        End Set
    End Property

    ''' <summary>
    ''' The field is stored before ImageLocation is set, so the getter returns the new path even if
    ''' loading the image fails.
    ''' </summary>
    Public Property ImagePath() As String
        Get
            Return _imagePath
        End Get
        Set(ByVal Value As String)
            _imagePath = Value
            ImagePicture.ImageLocation = _imagePath
        End Set
    End Property

#End Region

#Region "Public Functions"


    ''' <summary>
    ''' Dates arrive as numbers that AppSettings.DateFromNumber turns into dates, and times as
    ''' minute counts for AppSettings.MinutesToTime. When the start and end values are equal, the
    ''' form keeps its current duration and only moves the start date.
    ''' </summary>
    Public Sub LoadEvent(ByVal alngStartDate As Long, ByVal alngEndDate As Long, ByVal alngStartTime As Long, _
            ByVal alngEndTime As Long, ByVal astrCaption As String, ByVal astrCategory As String, _
            ByVal alngApptTypeID As Integer, ByVal ablnIsRecurring As Boolean, _
    Optional ByVal alngDuration As Long = 0, Optional ByVal ablnIsBlank As Boolean = False)

        Dim arrCategories() As String
        Dim lngCat As Integer
        Dim lngCatSection As Integer
        Dim intCount As Integer
        Dim arrMultiple() As DataRow
        Dim arrType() As String
        Dim intIndex As Integer
        Dim lngLimitLen As Integer
        Dim strEditThis As String
        Dim blnMatch As Boolean
        Dim datHold1 As Date
        Dim datHold2 As Date
        Dim dblDuration As Double
        Dim ds As DataSet

        Try
            ' Captures the current span in minutes before the pickers are overwritten, so the
            ' equal-input branch can reapply it.
            _lastModifiedTicks = Microsoft.VisualBasic.DateDiff(DateInterval.Minute, _
        Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), _
        Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))

            ' True only when both the dates and the times match, meaning the caller gave no real
            ' span.
            blnMatch = ((alngStartDate = alngEndDate) And (alngStartTime = alngEndTime))

            If blnMatch Then
                ' Keeps the time already on the start picker and takes only the new date.
                StartDatePicker.Value = CDate(CStr(AppSettings.DateFromNumber(alngStartDate)) & " " & StartTimePicker.Value.ToLongTimeString)
                StartTimePicker.Value = CDate(CStr(AppSettings.DateFromNumber(alngStartDate)) & " " & StartTimePicker.Value.ToLongTimeString)
                ' End becomes the new start plus the saved span; e.g. start 09:00 with a 90-minute
                ' span gives an end of 10:30.
                EndDatePicker.Value = DateAdd(DateInterval.Minute, _lastModifiedTicks, StartDatePicker.Value)
                EndTimePicker.Value = DateAdd(DateInterval.Minute, _lastModifiedTicks, StartDatePicker.Value)
            Else
                StartDatePicker.Value = AppSettings.DateFromNumber(alngStartDate)
                EndDatePicker.Value = AppSettings.DateFromNumber(alngEndDate)
                StartTimePicker.Value = System.Convert.ToDateTime(AppSettings.MinutesToTime(alngStartTime))
                EndTimePicker.Value = System.Convert.ToDateTime(AppSettings.MinutesToTime(alngEndTime))
            End If

            ' Joins each date picker with its time picker into a single moment before the time
            ' zone shift.
            datHold1 = Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))
            datHold2 = Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime))

            ' Both the date and the time picker of each end receive the same full adjusted moment.
            StartDatePicker.Value = AppSettings.AdjustForTimeZone(datHold1, CodeBox.Text, True, True, True, True, True)
            StartTimePicker.Value = AppSettings.AdjustForTimeZone(datHold1, CodeBox.Text, True, True, True, True, True)
            EndDatePicker.Value = AppSettings.AdjustForTimeZone(datHold2, CodeBox.Text, True, True, True, True, True)
            EndTimePicker.Value = AppSettings.AdjustForTimeZone(datHold2, CodeBox.Text, True, True, True, True, True)


            ' With no category, a caption that is digits wrapped in single quotes, such as '12',
            ' replaces _sourceText; shorter or unquoted captions are ignored.
            If Len(astrCategory) = 0 Then
                'no initial category, load caption...
                If Len(astrCaption) > 2 Then
                    If Mid(astrCaption, 1, 1) = "'" And Mid(astrCaption, Len(astrCaption), 1) = "'" Then
                        If IsNumeric(astrCaption.Substring(1, Len(astrCaption) - 2)) Then
                            _sourceText = astrCaption
                        End If
                    End If
                End If
            Else
                ' A category equal to this decoded value is treated as none and cleared.
                If astrCategory = StringDecoder.DecodeString("", 62633) Then
                    astrCategory = String.Empty
                Else
                    arrCategories = astrCategory.Split(","c)
                    lngCat = 0
                    lngCatSection = 0

                    If arrCategories.GetUpperBound(0) >= 0 Then
                        ' The loop stops before the last comma-separated entry, so "3,7" only
                        ' processes "3".
                        For intCount = 0 To arrCategories.GetUpperBound(0) - 1
                            If IsNumeric(arrCategories(intCount)) Then
                                ' Removes the first "'N'" and leaves one quote, so "'3'7'" with
                                ' N=3 becomes "'7'".
                                _sourceText = Replace(_sourceText, "'" & arrCategories(intCount) & "'", "'", 1, , CompareMethod.Binary)
                                If Len(_editedText) > 3 Then
                                    'remove all of this category's other sections
                                    lngCat = InStr(_editedText, "'" & arrCategories(intCount) & "=)", CompareMethod.Binary)
                                    ' Searches from two characters past that quote for the closing
                                    ' quote. For "'5=)abc'x", lngCat is 1, the closing quote is
                                    ' found at 6, Substring(1, 6) is "5=)abc", and replacing
                                    ' "'5=)abc'" with "'" leaves "'x".
                                    lngCatSection = InStr(_editedText.Substring(lngCat + 1), "'", CompareMethod.Binary)

                                    If lngCat > 0 And lngCatSection > 0 Then
                                        _editedText = _editedText.Replace("'" & _editedText.Substring(lngCat, lngCatSection) & "'", "'")
                                    End If
                                End If
                            End If
                        Next intCount
                    End If
                End If

                ' Appends the caption when _sourceText is shorter than two characters or does not
                ' already contain it, which prevents duplicate captions.
                If Len(_sourceText) < 2 Or InStr(_sourceText, astrCaption, CompareMethod.Binary) <= 0 Then
                    _sourceText = _sourceText & astrCaption
                End If
            End If

            ' A positive type id is shown in CodeTextBox and resets ValueBox to "0"; zero or
            ' negative leaves both unchanged.
            If alngApptTypeID > 0 Then
                CodeTextBox.Text = CStr(alngApptTypeID)
                ValueBox.Text = "0"
            End If

            ' A blank entry clears CommentTextBox to "0", empties DetailLabel and strips any
            ' "(LimitedTo...)" marker from the description.
            If ablnIsBlank Then
                CommentTextBox.Text = "0"
                DetailLabel.Text = ""
                lngLimitLen = InStr(DescriptionTextBox2.Text, "(LimitedTo", CompareMethod.Binary)
                If lngLimitLen > 0 Then
                    ' InStr is 1-based and Substring is 0-based, hence the minus one. "Room
                    ' (LimitedTo 5) A" finds the marker at 6, cuts at the ")" at 13 and becomes
                    ' "Room  A".
                    strEditThis = DescriptionTextBox2.Text.Substring(lngLimitLen - 1)
                    lngLimitLen = InStr(strEditThis, ")", CompareMethod.Binary)
                    strEditThis = strEditThis.Substring(0, lngLimitLen)

                    DescriptionTextBox2.Text = DescriptionTextBox2.Text.Replace(strEditThis, "")
                End If
            End If


            ' Recomputes the span after the time zone shift; both branches below use this value.
            _lastModifiedTicks = Microsoft.VisualBasic.DateDiff(DateInterval.Minute, _
        Convert.ToDateTime(FormatDateTime(StartDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(StartTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)), _
        Convert.ToDateTime(FormatDateTime(EndDatePicker.Value, Microsoft.VisualBasic.DateFormat.ShortDate) & " " & FormatDateTime(EndTimePicker.Value, Microsoft.VisualBasic.DateFormat.LongTime)))

            If ablnIsRecurring Then
                ' Only when this setting matches does the duration box show the span in minutes,
                ' followed by a refresh through UpdateDurationDisplay.
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 61885)) = StringDecoder.DecodeString("", 61084) Then
                    FilterTextBox.Text = CStr(_lastModifiedTicks)
                    UpdateDurationDisplay()
                End If

                ' Has its own handler, so a failed lookup shows a message without skipping the
                ' rest of LoadEvent.
                Try
                    If Len(_sourceText) > 0 And Not ablnIsBlank Then
                        arrType = _sourceText.Split(","c)
                        ' Each numeric entry is queried in turn, and Exit For stops at the first
                        ' one whose row has two numeric colour columns.
                        For intIndex = 0 To arrType.GetUpperBound(0)
                            If IsNumeric(arrType(intIndex)) Then
                                Dim strSQL As String = StringDecoder.DecodeString("", 60547) & CStr(Convert.ToInt32(arrType(intIndex)))
                                ds = Nothing
                                arrMultiple = JallaTo.modSQL.SQL_Read_DataSet(strSQL, ds, False, False, False, False).Tables(0).Select()
                                If arrMultiple.GetUpperBound(0) >= 0 Then
                                    If IsNumeric(Convert.ToString(arrMultiple(0)(StringDecoder.DecodeString("", 61444)))) And IsNumeric(Convert.ToString(arrMultiple(0)(StringDecoder.DecodeString("", 60150)))) Then
                                        ' FromWin32 reads the stored integers as Win32 colour
                                        ' values; the swatch and status label copy the background
                                        ' and the accent label copies the foreground.
                                        TypeComboBox.BackColor = ColorTranslator.FromWin32(Convert.ToInt32(arrMultiple(0)(StringDecoder.DecodeString("", 61444))))
                                        TypeComboBox.ForeColor = ColorTranslator.FromWin32(Convert.ToInt32(arrMultiple(0)(StringDecoder.DecodeString("", 60150))))
                                        ColorSwatch.BackColor = TypeComboBox.BackColor
                                        StatusLabel.BackColor = TypeComboBox.BackColor
                                        AccentLabel.BackColor = TypeComboBox.ForeColor
                                        Exit For
                                    End If
                                End If
                            End If
                        Next intIndex
                    End If
                Catch ex As Exception
                    MsgBox(StringDecoder.DecodeString("", 62239) & Err.Description)
                End Try
            Else
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 61885)) = StringDecoder.DecodeString("", 61084) Then
                    ' CDbl fails on a non-numeric box, and the outer handler then reports the
                    ' error.
                    dblDuration = CDbl(FilterTextBox.Text)
                    ' Index 1 multiplies the box value by 60 and index 2 by 1440, so 2 at index 1
                    ' becomes 120 before alngDuration is added; any other index leaves it
                    ' unscaled.
                    If CategoryComboBox.SelectedIndex = 1 Then
                        dblDuration *= 60
                    ElseIf CategoryComboBox.SelectedIndex = 2 Then
                        dblDuration = dblDuration * 60 * 24
                    End If
                    FilterTextBox.Text = CStr(dblDuration + alngDuration)
                    UpdateDurationDisplay()
                End If
            End If

        Catch ex As Exception
            ' Steps finished before a failure remain applied to the controls and fields.
            MsgBox("Sorry, there was a problem editing form, " & Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Handles keys raised by the form itself; whether keys typed in child controls reach it
    ''' depends on the form's KeyPreview setting.
    ''' </summary>
    Private Sub HandleShortcutKey(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyValue = Keys.F6 Then   'F6
            Try
                ' Yes is the only answer that fetches an id; No and Cancel do nothing.
                Dim r As DialogResult = MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 62487), StringDecoder.DecodeString("", 62433), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                If r = DialogResult.Yes Then
                    Dim lngGetNextID As Integer = JallaTo.modSQL.SQL_Get_NextID(1, 0, 1)

                    ' The id helper signals failure with a value below 1.
                    If lngGetNextID < 1 Then
                        MsgBox("Sorry, the next id could not be found...", MsgBoxStyle.Critical)
                    Else
                        ' A TextBox gets AppendText, which puts the caret at the end, and
                        ' ScrollToCaret keeps the new text in view; other controls have the value
                        ' joined to their Text.
                        If TypeOf Me.ActiveControl Is TextBox Then
                            With CType(Me.ActiveControl, TextBox)
                                .Focus()
                                .AppendText(CStr(lngGetNextID))
                                .ScrollToCaret()
                                .Focus()
                            End With
                        Else
                            Me.ActiveControl.Text = Me.ActiveControl.Text & lngGetNextID
                            Me.ActiveControl.Focus()
                        End If
                    End If
                End If
            Catch ex As Exception
            End Try

        ElseIf e.KeyValue = Keys.F7 Then   'F7
            Try
                If TypeOf Me.ActiveControl Is TextBox Then
                    With CType(Me.ActiveControl, TextBox)
                        .Focus()
                        ' The time is written in the current culture's default date and time
                        ' format.
                        .AppendText(CStr(Date.Now))
                        .ScrollToCaret()
                        .Focus()
                    End With
                Else
                    Me.ActiveControl.Text = Me.ActiveControl.Text & Date.Now
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub FocusSchemeOnVisible(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        ' VisibleChanged also fires when the form hides, so focus moves only when it becomes
        ' visible.
        If Me.Visible Then
            Me.TypeComboBox.Focus()
        End If
    End Sub

#End Region


End Class
