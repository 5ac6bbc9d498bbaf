' Stand-in for the ctSchedule ActiveX control wrapper AxCTSCHEDULELib.AxctSchedule (the Gantt-style resource
' schedule): rows on the left, time bars on a time axis, plain GDI+ drawing, events raised from the mouse and
' keys, CreateJPG writing what it shows. Indexed members work both as BarText(r, b) = x (ctSchedule.vb) and as
' get_BarText(r, b) / set_BarText(r, b, x) (here). Dates are OLE day numbers, times minutes since midnight.

Namespace AxCTSCHEDULELib

    Public Class AxctSchedule
        Inherits ctScheduleBase
        Implements System.ComponentModel.ISupportInitialize

        Public Event BarAdded(ByVal sender As Object, ByVal e As _DctScheduleEvents_BarAddedEvent)
        Public Event BarDblClick(ByVal sender As Object, ByVal e As _DctScheduleEvents_BarDblClickEvent)
        Public Event BarLeftClick(ByVal sender As Object, ByVal e As _DctScheduleEvents_BarLeftClickEvent)
        Public Event BarRightClick(ByVal sender As Object, ByVal e As _DctScheduleEvents_BarRightClickEvent)
        Public Event BarPreDrop(ByVal sender As Object, ByVal e As _DctScheduleEvents_BarPreDropEvent)
        Public Event BarVertMove(ByVal sender As Object, ByVal e As _DctScheduleEvents_BarVertMoveEvent)
        Public Event BarSizing(ByVal sender As Object, ByVal e As _DctScheduleEvents_BarSizingEvent)
        Public Event BarChanged(ByVal sender As Object, ByVal e As _DctScheduleEvents_BarChangedEvent)
        Public Event BarUnSelect(ByVal sender As Object, ByVal e As _DctScheduleEvents_BarUnSelectEvent)
        Public Event ListClick(ByVal sender As Object, ByVal e As _DctScheduleEvents_ListClickEvent)
        Public Event ListDblClick(ByVal sender As Object, ByVal e As _DctScheduleEvents_ListDblClickEvent)
        Public Event ValuePoint(ByVal sender As Object, ByVal e As _DctScheduleEvents_ValuePointEvent)
        Public Event ScheduleOver(ByVal sender As Object, ByVal e As _DctScheduleEvents_ScheduleOverEvent)
        Public Event ScrollTrack(ByVal sender As Object, ByVal e As _DctScheduleEvents_ScrollTrackEvent)
        Public Event MouseDownEvent(ByVal sender As Object, ByVal e As _DctScheduleEvents_MouseDownEvent)
        Public Event MouseMoveEvent(ByVal sender As Object, ByVal e As _DctScheduleEvents_MouseMoveEvent)
        Public Event KeyDownEvent(ByVal sender As Object, ByVal e As _DctScheduleEvents_KeyDownEvent)
        Public Event KeyUpEvent(ByVal sender As Object, ByVal e As _DctScheduleEvents_KeyUpEvent)

        '****************************************************************
        ' Settings
        '****************************************************************
        Private _listIndex As Integer
        Private _bar As Integer
        Private _selected As Integer
        Private _topRow As Integer
        Private _dateStart As Integer = CInt(Date.Today.ToOADate()) - 30
        Private _dateEnd As Integer = CInt(Date.Today.ToOADate()) + 30
        Private _viewDate As Integer = CInt(Date.Today.ToOADate())
        Private _dayStartMinute As Integer = 0
        Private _dayEndMinute As Integer = 1440
        Private _pxPerMinute As Double = 0.1
        Private _timeType As CTSCHEDULELib.enumTimeType = CTSCHEDULELib.enumTimeType.TimeTypeWeekly
        Private _listWidth As Integer = 150
        Private _redraw As Boolean = True
        Private _undo As Action = Nothing
        Private _dropCancelled As Boolean
        Private _findIndex As Integer
        Private _findBar As Integer
        Private _findRow As Integer
        Private _findLast As Integer

        Public Property OcxState As Object
        Public Property ListBarWidth As Integer = 10
        Public Property TitleHeight As Integer = 40
        Public Property HeightOffset As Integer
        Public Property SnapToGrid As Boolean
        Public Property DisplayOnly As Boolean
        Public Property DisplaySubText As Boolean
        Public Property VertReposition As Boolean
        Public Property TodayLine As Boolean
        Public Property TimeLines As Boolean
        Public Property Weekends As Integer
        Public Property WeekendColor As Object = Color.WhiteSmoke
        Public Property MonthNames As String = ""
        Public Property DayNames As String = ""
        Public Property RulerText As String = ""
        Public Property RulerDivisions As Integer
        Public Property RulerDaySize As Integer
        Public Property GridFrequency As Double
        Public Property MonthlyType As CTSCHEDULELib.enumMonthlyType
        Public Property DateFormat As String = ""
        Public Property MilitaryTime As Boolean = True
        Public Property IncludeAmPm As Boolean
        Public Property ConflictOffset As Integer
        Public Property BarTipSize As Integer
        Public Property TextIntoView As Boolean
        Public Property DefaultStyle As Integer

        Public Property ListIndex As Integer
            Get
                Return _listIndex
            End Get
            Set(ByVal value As Integer)
                _listIndex = value : Changed()
            End Set
        End Property

        Public Property Bar As Integer
            Get
                Return _bar
            End Get
            Set(ByVal value As Integer)
                _bar = value : Changed()
            End Set
        End Property

        Public Property Selected As Integer
            Get
                Return _selected
            End Get
            Set(ByVal value As Integer)
                _selected = value
                If value > 0 Then _listIndex = value
                Changed()
            End Set
        End Property

        Public Property TopRow As Integer
            Get
                Return _topRow
            End Get
            Set(ByVal value As Integer)
                _topRow = Math.Max(0, Math.Min(value, Math.Max(0, _rows.Count - 1))) : Changed()
            End Set
        End Property

        Public Property DateStart As Integer
            Get
                Return _dateStart
            End Get
            Set(ByVal value As Integer)
                _dateStart = value
                If _viewDate < value Then _viewDate = value
                Changed()
            End Set
        End Property

        Public Property DateEnd As Integer
            Get
                Return _dateEnd
            End Get
            Set(ByVal value As Integer)
                _dateEnd = value : Changed()
            End Set
        End Property

        Public Property ListWidth As Integer
            Get
                Return _listWidth
            End Get
            Set(ByVal value As Integer)
                _listWidth = value : Changed()
            End Set
        End Property

        Public Property TimeType As CTSCHEDULELib.enumTimeType
            Get
                Return _timeType
            End Get
            Set(ByVal value As CTSCHEDULELib.enumTimeType)
                _timeType = value : Changed()
            End Set
        End Property

        ' the width of a day in pixels; in the minutes view the width of an hour
        Public Property TimeDistance As Double
            Get
                If _timeType = CTSCHEDULELib.enumTimeType.TimeTypeMinutes Then Return _pxPerMinute * 60
                Return _pxPerMinute * VisibleMinutes()
            End Get
            Set(ByVal value As Double)
                If value <= 0 Then Exit Property
                If _timeType = CTSCHEDULELib.enumTimeType.TimeTypeMinutes Then
                    _pxPerMinute = value / 60
                Else
                    _pxPerMinute = value / VisibleMinutes()
                End If
                Changed()
            End Set
        End Property

        Public ReadOnly Property ListCount As Integer
            Get
                Return _rows.Count
            End Get
        End Property

        Public ReadOnly Property BarCount(ByVal nIndex As Integer) As Integer
            Get
                If nIndex < 1 Or nIndex > _rows.Count Then Return 0
                Return _rows(nIndex - 1).Bars.Count
            End Get
        End Property

        '****************************************************************
        ' The get_/set_ call form of the indexed members
        '****************************************************************
        Public Function get_BarText(ByVal nIndex As Integer, ByVal nBar As Integer) As String
            Return BarText(nIndex, nBar)
        End Function
        Public Sub set_BarText(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As String)
            BarText(nIndex, nBar) = value
        End Sub
        Public Function get_BarSubText(ByVal nIndex As Integer, ByVal nBar As Integer) As String
            Return BarSubText(nIndex, nBar)
        End Function
        Public Sub set_BarSubText(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As String)
            BarSubText(nIndex, nBar) = value
        End Sub
        Public Function get_BarKeyID(ByVal nIndex As Integer, ByVal nBar As Integer) As String
            Return BarKeyID(nIndex, nBar)
        End Function
        Public Function get_BarCargo(ByVal nIndex As Integer, ByVal nBar As Integer) As String
            Return BarCargo(nIndex, nBar)
        End Function
        Public Sub set_BarCargo(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As String)
            BarCargo(nIndex, nBar) = value
        End Sub
        Public Function get_BarDateStart(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Return BarDateStart(nIndex, nBar)
        End Function
        Public Function get_BarDateEnd(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Return BarDateEnd(nIndex, nBar)
        End Function
        Public Sub set_BarDateEnd(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Integer)
            BarDateEnd(nIndex, nBar) = value
        End Sub
        Public Function get_BarTimeStart(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Return BarTimeStart(nIndex, nBar)
        End Function
        Public Sub set_BarTimeStart(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Integer)
            BarTimeStart(nIndex, nBar) = value
        End Sub
        Public Function get_BarTimeEnd(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Return BarTimeEnd(nIndex, nBar)
        End Function
        Public Sub set_BarTimeEnd(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Integer)
            BarTimeEnd(nIndex, nBar) = value
        End Sub
        Public Sub set_BarStyle(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Integer)
            BarStyle(nIndex, nBar) = value
        End Sub
        Public Sub set_BarBackColor(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Object)
            BarBackColor(nIndex, nBar) = value
        End Sub
        Public Sub set_BarForeColor(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Object)
            BarForeColor(nIndex, nBar) = value
        End Sub
        Public Sub set_BarBorderColor(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Object)
            BarBorderColor(nIndex, nBar) = value
        End Sub
        Public Sub set_BarStartImage(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Integer)
            BarStartImage(nIndex, nBar) = value
        End Sub
        Public Sub set_BarEndImage(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Integer)
            BarEndImage(nIndex, nBar) = value
        End Sub
        Public Sub set_BarReadOnly(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal value As Boolean)
            BarReadOnly(nIndex, nBar) = value
        End Sub
        Public Function get_ItemCargo(ByVal nIndex As Integer) As String
            Return ItemCargo(nIndex)
        End Function
        Public Sub set_ItemCargo(ByVal nIndex As Integer, ByVal value As String)
            ItemCargo(nIndex) = value
        End Sub
        Public Sub set_ItemData(ByVal nIndex As Integer, ByVal value As Integer)
            ItemData(nIndex) = value
        End Sub
        Public Function get_ItemBackColor(ByVal nIndex As Integer) As Color
            Return RowAt(nIndex).BackColor
        End Function
        Public Sub set_CellPicture(ByVal nIndex As Integer, ByVal nColumn As Integer, ByVal value As Integer)
            CellPicture(nIndex, nColumn) = value
        End Sub
        Public Sub set_StyleMilestone(ByVal nStyle As Integer, ByVal value As Boolean)
            StyleMilestone(nStyle) = value
        End Sub

        '****************************************************************
        ' Rows and bars
        '****************************************************************
        Public Function AddItem(ByVal sText As String) As Integer
            Dim r As New RowInfo
            r.Text = sText
            _rows.Add(r)
            Changed()
            Return _rows.Count
        End Function

        Public Function InsertItem(ByVal sText As String, ByVal nIndex As Integer) As Integer
            If nIndex < 1 Then nIndex = 1
            If nIndex > _rows.Count + 1 Then nIndex = _rows.Count + 1
            Dim r As New RowInfo
            r.Text = sText
            _rows.Insert(nIndex - 1, r)
            Changed()
            Return nIndex
        End Function

        Public Sub DeleteItem(ByVal nIndex As Integer)
            If nIndex < 1 Or nIndex > _rows.Count Then Exit Sub
            _rows.RemoveAt(nIndex - 1)
            If _listIndex > _rows.Count Then _listIndex = _rows.Count
            If _topRow > 0 And _topRow >= _rows.Count Then _topRow = Math.Max(0, _rows.Count - 1)
            Changed()
        End Sub

        Public Sub ClearSchedule()
            _rows.Clear()
            _listIndex = 0 : _bar = 0 : _selected = 0 : _topRow = 0
            _undo = Nothing
            Changed()
        End Sub

        Public Function AddTimeBar(ByVal nIndex As Integer, ByVal lTimeStart As Integer, ByVal lTimeEnd As Integer, ByVal lDateStart As Integer, ByVal lDateEnd As Integer) As Integer
            Return AddKeyTimeBar(nIndex, lTimeStart, lTimeEnd, lDateStart, lDateEnd, "")
        End Function

        Public Function AddKeyTimeBar(ByVal nIndex As Integer, ByVal lTimeStart As Integer, ByVal lTimeEnd As Integer, ByVal lDateStart As Integer, ByVal lDateEnd As Integer, ByVal sKey As String) As Integer
            If nIndex < 1 Or nIndex > _rows.Count Then Return 0
            Dim b As New BarInfo
            b.TimeStart = lTimeStart : b.TimeEnd = lTimeEnd
            b.DateStart = lDateStart : b.DateEnd = lDateEnd
            b.KeyID = "" & sKey
            b.Style = DefaultStyle
            _rows(nIndex - 1).Bars.Add(b)
            Changed()
            Return _rows(nIndex - 1).Bars.Count
        End Function

        Public Sub DeleteTimeBar(ByVal nIndex As Integer, ByVal nBar As Integer)
            If nIndex < 1 Or nIndex > _rows.Count Then Exit Sub
            Dim bars As List(Of BarInfo) = _rows(nIndex - 1).Bars
            If nBar < 1 Or nBar > bars.Count Then Exit Sub
            bars.RemoveAt(nBar - 1)
            If _listIndex = nIndex And _bar >= nBar Then _bar = If(_bar = nBar, 0, _bar - 1)
            Changed()
        End Sub

        Private Shared Function BarStartValue(ByVal b As BarInfo) As Double
            Return b.DateStart * 1440.0 + b.TimeStart
        End Function

        Private Shared Function BarEndValue(ByVal b As BarInfo) As Double
            Return b.DateEnd * 1440.0 + b.TimeEnd
        End Function

        ' the bars of row nRow that share time with bar nBar of row nIndex (the bar itself left out)
        Private Function FindBarFrom(ByVal first As Integer) As Integer
            If _findIndex < 1 Or _findIndex > _rows.Count Or _findRow < 1 Or _findRow > _rows.Count Then Return 0
            If _findBar < 1 Or _findBar > _rows(_findIndex - 1).Bars.Count Then Return 0
            Dim b As BarInfo = _rows(_findIndex - 1).Bars(_findBar - 1)
            Dim bars As List(Of BarInfo) = _rows(_findRow - 1).Bars
            For i As Integer = first To bars.Count
                If _findRow = _findIndex And i = _findBar Then Continue For
                Dim o As BarInfo = bars(i - 1)
                If BarStartValue(o) < Math.Max(BarEndValue(b), BarStartValue(b) + 1) And Math.Max(BarEndValue(o), BarStartValue(o) + 1) > BarStartValue(b) Then
                    _findLast = i
                    Return i
                End If
            Next
            _findLast = bars.Count
            Return 0
        End Function

        Public Function FindFirstBar(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal nRow As Integer) As Integer
            _findIndex = nIndex : _findBar = nBar : _findRow = nRow
            Return FindBarFrom(1)
        End Function

        Public Function FindNextBar(ByVal nIndex As Integer, ByVal nBar As Integer, ByVal nRow As Integer) As Integer
            If nIndex <> _findIndex Or nBar <> _findBar Or nRow <> _findRow Then Return FindFirstBar(nIndex, nBar, nRow)
            Return FindBarFrom(_findLast + 1)
        End Function

        '****************************************************************
        ' Styles and colour bars
        '****************************************************************
        Public Function AddBarStyle(ByVal nBarHeight As Integer, ByVal nVOffset As Integer) As Integer
            Dim s As New StyleInfo
            s.BarHeight = nBarHeight : s.VOffset = nVOffset
            _styles.Add(s)
            Changed()
            Return _styles.Count
        End Function

        Public Sub AddColorBar(ByVal lTimeStart As Integer, ByVal lTimeEnd As Integer, ByVal lDateStart As Integer, ByVal lDateEnd As Integer, ByVal lColor As Object, ByVal nIndex As Integer)
            Dim c As New ColorBar
            c.TimeStart = lTimeStart : c.TimeEnd = lTimeEnd
            c.DateStart = lDateStart : c.DateEnd = lDateEnd
            c.Color = ToColor(lColor) : c.Index = nIndex
            _colorBars.Add(c)
            Changed()
        End Sub

        Public Sub ClearColorBars()
            _colorBars.Clear()
            Changed()
        End Sub

        '****************************************************************
        ' View
        '****************************************************************
        Public Sub SetView(ByVal lTimeStart As Integer, ByVal lTimeEnd As Integer, ByVal lDateStart As Integer, ByVal lDateEnd As Integer, ByVal nIndex As Integer)
            If lTimeEnd <= lTimeStart Then lTimeEnd = 1440
            _dayStartMinute = Math.Max(0, lTimeStart)
            _dayEndMinute = Math.Min(1440, lTimeEnd)
            _viewDate = lDateStart
            Dim days As Integer = Math.Max(1, lDateEnd - lDateStart + If(lDateEnd = lDateStart, 1, 0))
            Dim w As Integer = Math.Max(50, Width - AreaLeft())
            _pxPerMinute = w / (days * CDbl(VisibleMinutes()))
            If nIndex > 0 Then TopRow = nIndex - 1
            Changed()
        End Sub

        Public Sub ReDraw(ByVal bRedraw As Boolean)
            _redraw = bRedraw
            If bRedraw Then Invalidate() : Update()
        End Sub

        Public Sub StopTimer()
            ' no auto-scroll timer runs in the stand-in: a drag in progress ends here
            _drag = DragKind.None
            Capture = False
        End Sub

        Public Sub CancelDrop()
            _dropCancelled = True
        End Sub

        Public Sub Undo()
            If _undo IsNot Nothing Then
                Dim u As Action = _undo
                _undo = Nothing
                u()
                Changed()
            End If
        End Sub

        Public Function DateAt(ByVal x As Integer) As Integer
            Return CInt(Math.Floor(PointValue(x) / 1440.0))
        End Function

        '****************************************************************
        ' Geometry
        '****************************************************************
        Private Function AreaLeft() As Integer
            Return _listWidth + ListBarWidth
        End Function

        Friend Function RowHeight() As Integer
            Dim h As Integer
            Select Case Font.Height
                Case 11 : h = 17
                Case 12, 13 : h = 19
                Case 14 : h = 23
                Case 15, 16 : h = 27
                Case 17 : h = 29
                Case 18, 19, 20 : h = 33
                Case 21 : h = 37
                Case 22 : h = 41
                Case 23, 24 : h = 43
                Case 25 : h = 45
                Case 26, 27 : h = 51
                Case Else : h = 19
            End Select
            Return Math.Max(8, h + 7 + HeightOffset)
        End Function

        Private Function VisibleMinutes() As Integer
            Return Math.Max(1, _dayEndMinute - _dayStartMinute)
        End Function

        Private Function PxPerMinute() As Double
            Return Math.Max(0.0001, _pxPerMinute)
        End Function

        ' x of a moment given as day number and minute
        Private Function XOf(ByVal lDate As Integer, ByVal lTime As Integer) As Single
            Dim m As Integer = Math.Max(_dayStartMinute, Math.Min(_dayEndMinute, lTime))
            Return CSng(AreaLeft() + ((lDate - _viewDate) * CDbl(VisibleMinutes()) + (m - _dayStartMinute)) * PxPerMinute())
        End Function

        ' moment at x, counted in minutes from day 0
        Private Function PointValue(ByVal x As Integer) As Double
            Dim v As Double = (x - AreaLeft()) / PxPerMinute()
            Dim d As Integer = CInt(Math.Floor(v / VisibleMinutes()))
            Dim m As Double = v - d * VisibleMinutes() + _dayStartMinute
            Return (_viewDate + d) * 1440.0 + m
        End Function

        Private Function RowAtY(ByVal y As Integer) As Integer
            If y <= TitleHeight Then Return 0
            Dim r As Integer = CInt(Math.Floor((y - TitleHeight - 1) / CDbl(RowHeight()))) + 1 + _topRow
            If r < 1 Or r > _rows.Count Then Return 0
            Return r
        End Function

        Private Function BarRect(ByVal nIndex As Integer, ByVal b As BarInfo) As RectangleF
            Dim top As Single = TitleHeight + (nIndex - 1 - _topRow) * RowHeight()
            Dim x1 As Single = XOf(b.DateStart, b.TimeStart)
            Dim x2 As Single = XOf(b.DateEnd, b.TimeEnd)
            If b.TimeEnd = 0 And b.DateEnd > b.DateStart Then x2 = XOf(b.DateEnd - 1, 1440)
            If b.DateEnd = b.DateStart And b.TimeEnd = 0 And b.TimeStart = 0 Then x2 = XOf(b.DateEnd, 1440)
            If x2 - x1 < 4 Then x2 = x1 + 4
            Dim h As Integer = RowHeight() - 6
            Dim voff As Integer = 3
            If b.Style > 0 And b.Style <= _styles.Count Then
                Dim s As StyleInfo = _styles(b.Style - 1)
                If s.BarHeight > 0 Then h = Math.Min(RowHeight() - 2, s.BarHeight)
                voff = Math.Max(1, Math.Min(RowHeight() - h - 1, s.VOffset + 3))
            End If
            Return New RectangleF(x1, top + voff, x2 - x1, h)
        End Function

        Private Function BarAtPoint(ByVal nIndex As Integer, ByVal x As Integer, ByVal y As Integer) As Integer
            If nIndex < 1 Or nIndex > _rows.Count Then Return 0
            Dim bars As List(Of BarInfo) = _rows(nIndex - 1).Bars
            For i As Integer = bars.Count To 1 Step -1
                Dim r As RectangleF = BarRect(nIndex, bars(i - 1))
                If x >= r.Left - 1 And x <= r.Right + 1 Then Return i
            Next
            Return 0
        End Function

        Private Function Snap(ByVal v As Double) As Double
            Dim stepMin As Integer = 1
            If SnapToGrid Then
                If GridFrequency > 0 Then
                    stepMin = CInt(Math.Max(1, Math.Round(GridFrequency / PxPerMinute())))
                Else
                    stepMin = 15
                End If
                If stepMin > 60 And stepMin < 1440 Then stepMin = 60
            End If
            Return Math.Round(v / stepMin) * stepMin
        End Function

        '****************************************************************
        ' Mouse and keys
        '****************************************************************
        Private Enum DragKind
            None
            NewBar
            Move
            SizeStart
            SizeEnd
        End Enum

        Private _drag As DragKind = DragKind.None
        Private _dragRow As Integer
        Private _dragBar As Integer
        Private _dragFrom As Double
        Private _dragOrig As BarInfo
        Private _dragMoved As Boolean
        Private _overIndex As Integer
        Private _overBar As Integer

        ' the designers bracket their settings with these, as for an ActiveX host
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = Color.White
            TabStop = True
        End Sub

        Private Shared Function ButtonCode(ByVal b As MouseButtons) As Short
            If (b And MouseButtons.Right) = MouseButtons.Right Then Return 2
            If (b And MouseButtons.Middle) = MouseButtons.Middle Then Return 4
            If (b And MouseButtons.Left) = MouseButtons.Left Then Return 1
            Return 0
        End Function

        Private Shared Function ShiftCode() As Short
            Dim s As Short = 0
            If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then s = CShort(s Or 1)
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then s = CShort(s Or 2)
            If (Control.ModifierKeys And Keys.Alt) = Keys.Alt Then s = CShort(s Or 4)
            Return s
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            RaiseEvent MouseDownEvent(Me, New _DctScheduleEvents_MouseDownEvent(ButtonCode(e.Button), ShiftCode(), e.X, e.Y))
            Dim r As Integer = RowAtY(e.Y)
            If r = 0 Then Exit Sub
            If e.X < AreaLeft() Then
                _listIndex = r
                _selected = r
                Changed()
                If e.Button = MouseButtons.Left Then RaiseEvent ListClick(Me, New _DctScheduleEvents_ListClickEvent(CShort(r)))
                Exit Sub
            End If
            Dim b As Integer = BarAtPoint(r, e.X, e.Y)
            If _bar > 0 And (b <> _bar Or r <> _listIndex) Then
                RaiseEvent BarUnSelect(Me, New _DctScheduleEvents_BarUnSelectEvent(CShort(_listIndex), CShort(_bar)))
            End If
            _listIndex = r
            _bar = b
            Changed()
            If b > 0 Then
                If e.Button = MouseButtons.Right Then
                    RaiseEvent BarRightClick(Me, New _DctScheduleEvents_BarRightClickEvent(CShort(r), CShort(b)))
                    Exit Sub
                End If
                If e.Button <> MouseButtons.Left Then Exit Sub
                RaiseEvent BarLeftClick(Me, New _DctScheduleEvents_BarLeftClickEvent(CShort(r), CShort(b)))
                If e.Clicks > 1 Then Exit Sub
                If DisplayOnly Or _rows(r - 1).ReadOnly Then Exit Sub
                If r > _rows.Count OrElse b > _rows(r - 1).Bars.Count Then Exit Sub
                Dim bi As BarInfo = _rows(r - 1).Bars(b - 1)
                If bi.ReadOnly Then Exit Sub
                Dim rc As RectangleF = BarRect(r, bi)
                _dragRow = r : _dragBar = b
                _dragOrig = bi.Copy()
                _dragFrom = PointValue(e.X)
                _dragMoved = False
                If e.X <= rc.Left + 3 Then
                    _drag = DragKind.SizeStart
                ElseIf e.X >= rc.Right - 3 Then
                    _drag = DragKind.SizeEnd
                Else
                    _drag = DragKind.Move
                End If
                Capture = True
            ElseIf e.Button = MouseButtons.Left And Not DisplayOnly And Not _rows(r - 1).ReadOnly And e.Clicks = 1 Then
                Dim v As Double = Snap(PointValue(e.X))
                Dim nb As New BarInfo
                nb.DateStart = CInt(Math.Floor(v / 1440)) : nb.TimeStart = CInt(v - nb.DateStart * 1440.0)
                nb.DateEnd = nb.DateStart : nb.TimeEnd = nb.TimeStart
                nb.Style = DefaultStyle
                _rows(r - 1).Bars.Add(nb)
                _dragRow = r : _dragBar = _rows(r - 1).Bars.Count
                _dragOrig = Nothing
                _dragFrom = v
                _dragMoved = False
                _drag = DragKind.NewBar
                Capture = True
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim r As Integer = RowAtY(e.Y)
            If r = 0 Then Exit Sub
            If e.X < AreaLeft() Then
                RaiseEvent ListDblClick(Me, New _DctScheduleEvents_ListDblClickEvent(CShort(r)))
                Exit Sub
            End If
            Dim b As Integer = BarAtPoint(r, e.X, e.Y)
            If b > 0 Then
                _listIndex = r : _bar = b
                RaiseEvent BarDblClick(Me, New _DctScheduleEvents_BarDblClickEvent(CShort(r), CShort(b)))
            End If
        End Sub

        Private Sub SetBarFromValues(ByVal bi As BarInfo, ByVal vStart As Double, ByVal vEnd As Double)
            bi.DateStart = CInt(Math.Floor(vStart / 1440)) : bi.TimeStart = CInt(vStart - bi.DateStart * 1440.0)
            bi.DateEnd = CInt(Math.Floor(vEnd / 1440)) : bi.TimeEnd = CInt(vEnd - bi.DateEnd * 1440.0)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            RaiseEvent MouseMoveEvent(Me, New _DctScheduleEvents_MouseMoveEvent(ButtonCode(e.Button), ShiftCode(), e.X, e.Y))
            If _drag = DragKind.None Then
                Dim r As Integer = RowAtY(e.Y)
                Dim b As Integer = If(r > 0 And e.X >= AreaLeft(), BarAtPoint(r, e.X, e.Y), 0)
                If r <> _overIndex Or b <> _overBar Then
                    _overIndex = r : _overBar = b
                    If r > 0 Then RaiseEvent ScheduleOver(Me, New _DctScheduleEvents_ScheduleOverEvent(CShort(r), CShort(b)))
                End If
                Exit Sub
            End If
            If _dragRow < 1 Or _dragRow > _rows.Count OrElse _dragBar < 1 Or _dragBar > _rows(_dragRow - 1).Bars.Count Then
                _drag = DragKind.None : Exit Sub
            End If
            Dim bi As BarInfo = _rows(_dragRow - 1).Bars(_dragBar - 1)
            Dim v As Double = PointValue(e.X)
            Dim delta As Double = Snap(v - _dragFrom)
            If Math.Abs(delta) > 0 Then _dragMoved = True
            Select Case _drag
                Case DragKind.NewBar
                    Dim a As Double = _dragFrom, z As Double = Snap(v)
                    If z < a Then Dim t As Double = a : a = z : z = t
                    SetBarFromValues(bi, a, z)
                Case DragKind.Move
                    SetBarFromValues(bi, BarStartValue(_dragOrig) + delta, BarEndValue(_dragOrig) + delta)
                Case DragKind.SizeStart
                    SetBarFromValues(bi, Math.Min(BarStartValue(_dragOrig) + delta, BarEndValue(_dragOrig)), BarEndValue(_dragOrig))
                    RaiseEvent BarSizing(Me, New _DctScheduleEvents_BarSizingEvent(CShort(_dragRow), CShort(_dragBar), bi.DateStart, bi.DateEnd, bi.TimeStart, bi.TimeEnd))
                Case DragKind.SizeEnd
                    SetBarFromValues(bi, BarStartValue(_dragOrig), Math.Max(BarEndValue(_dragOrig) + delta, BarStartValue(_dragOrig)))
                    RaiseEvent BarSizing(Me, New _DctScheduleEvents_BarSizingEvent(CShort(_dragRow), CShort(_dragBar), bi.DateStart, bi.DateEnd, bi.TimeStart, bi.TimeEnd))
            End Select
            Changed()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim kind As DragKind = _drag
            _drag = DragKind.None
            Capture = False
            If kind = DragKind.None Then Exit Sub
            If _dragRow < 1 Or _dragRow > _rows.Count OrElse _dragBar < 1 Or _dragBar > _rows(_dragRow - 1).Bars.Count Then Exit Sub
            Dim row As Integer = _dragRow, barNo As Integer = _dragBar
            Dim bi As BarInfo = _rows(row - 1).Bars(barNo - 1)
            If kind = DragKind.NewBar Then
                If Not _dragMoved Then
                    _rows(row - 1).Bars.RemoveAt(barNo - 1)
                    Changed()
                    Exit Sub
                End If
                Dim addedRows As List(Of BarInfo) = _rows(row - 1).Bars
                _undo = Sub() addedRows.Remove(bi)
                _listIndex = row : _bar = barNo
                Changed()
                RaiseEvent BarAdded(Me, New _DctScheduleEvents_BarAddedEvent(CShort(row), CShort(barNo), True))
                Exit Sub
            End If
            If Not _dragMoved Then Exit Sub
            Dim orig As BarInfo = _dragOrig
            Dim targetRow As Integer = row
            If kind = DragKind.Move Then
                Dim r As Integer = RowAtY(e.Y)
                If r > 0 And r <> row And Not _rows(r - 1).ReadOnly Then targetRow = r
            End If
            _dropCancelled = False
            RaiseEvent BarPreDrop(Me, New _DctScheduleEvents_BarPreDropEvent(CShort(row), CShort(barNo), CShort(targetRow), bi.DateStart, bi.DateEnd, bi.TimeStart, bi.TimeEnd, False))
            If _dropCancelled Then
                RestoreBar(bi, orig)
                Changed()
                Exit Sub
            End If
            If targetRow <> row Then
                _rows(row - 1).Bars.Remove(bi)
                _rows(targetRow - 1).Bars.Add(bi)
                Dim fromRow As Integer = row
                Dim toRow As Integer = targetRow
                _undo = Sub()
                            _rows(toRow - 1).Bars.Remove(bi)
                            RestoreBar(bi, orig)
                            _rows(fromRow - 1).Bars.Insert(Math.Min(barNo - 1, _rows(fromRow - 1).Bars.Count), bi)
                        End Sub
                _listIndex = targetRow : _bar = _rows(targetRow - 1).Bars.Count
                Changed()
                RaiseEvent BarVertMove(Me, New _DctScheduleEvents_BarVertMoveEvent(CShort(row), CShort(barNo), CShort(targetRow)))
            Else
                _undo = Sub() RestoreBar(bi, orig)
                _listIndex = row : _bar = barNo
                Changed()
                RaiseEvent BarChanged(Me, New _DctScheduleEvents_BarChangedEvent(CShort(row), CShort(barNo), bi.DateStart, bi.DateEnd, bi.TimeStart, bi.TimeEnd))
            End If
        End Sub

        Private Shared Sub RestoreBar(ByVal bi As BarInfo, ByVal orig As BarInfo)
            If orig Is Nothing Then Exit Sub
            bi.DateStart = orig.DateStart : bi.DateEnd = orig.DateEnd
            bi.TimeStart = orig.TimeStart : bi.TimeEnd = orig.TimeEnd
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If (Control.ModifierKeys And Keys.Shift) = Keys.Shift Then
                Dim days As Integer = If(e.Delta > 0, -1, 1)
                _viewDate += days
                Dim v As Integer = _viewDate - _dateStart
                If _timeType = CTSCHEDULELib.enumTimeType.TimeTypeMinutes Then v *= 24
                Changed()
                RaiseEvent ScrollTrack(Me, New _DctScheduleEvents_ScrollTrackEvent(1, v))
            Else
                TopRow = _topRow + If(e.Delta > 0, -3, 3)
                RaiseEvent ScrollTrack(Me, New _DctScheduleEvents_ScrollTrackEvent(2, _topRow))
            End If
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return True
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            RaiseEvent KeyDownEvent(Me, New _DctScheduleEvents_KeyDownEvent(CShort(e.KeyCode), ShiftCode()))
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            MyBase.OnKeyUp(e)
            RaiseEvent KeyUpEvent(Me, New _DctScheduleEvents_KeyUpEvent(CShort(e.KeyCode), ShiftCode()))
        End Sub

        '****************************************************************
        ' Drawing
        '****************************************************************
        Private Function NameList(ByVal s As String) As String()
            Return ("" & s).Split(New Char() {","c, ControlChars.Cr, ControlChars.Lf, "|"c}, StringSplitOptions.RemoveEmptyEntries)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not _redraw Then Exit Sub
            DrawSchedule(e.Graphics, ClientRectangle.Width, ClientRectangle.Height)
        End Sub

        Friend Sub DrawSchedule(ByVal g As Graphics, ByVal w As Integer, ByVal h As Integer)
            g.Clear(BackColor)
            Dim rh As Integer = RowHeight()
            Dim left As Integer = AreaLeft()
            Dim fnt As Font = Font
            Dim months() As String = NameList(MonthNames)
            Dim dayNamesArr() As String = NameList(DayNames)
            Dim gridPen As New Pen(Color.Gainsboro)
            Dim linePen As New Pen(Color.DarkGray)

            ' ruler: one cell a day
            Dim dayW As Double = VisibleMinutes() * PxPerMinute()
            Dim firstDay As Integer = _viewDate
            Dim lastDay As Integer = _viewDate + CInt(Math.Ceiling((w - left) / Math.Max(0.5, dayW)))
            Dim weekendC As Color = ToColor(WeekendColor)
            Dim textEvery As Integer = Math.Max(1, CInt(Math.Ceiling(24 / Math.Max(1.0, dayW))))
            For d As Integer = firstDay To lastDay
                Dim x As Single = XOf(d, _dayStartMinute)
                Dim dt As Date = Date.FromOADate(d)
                If (dt.DayOfWeek = DayOfWeek.Saturday Or dt.DayOfWeek = DayOfWeek.Sunday) And Not weekendC.IsEmpty Then
                    Using br As New SolidBrush(weekendC)
                        g.FillRectangle(br, x, TitleHeight, CSng(dayW), h - TitleHeight)
                    End Using
                End If
                g.DrawLine(gridPen, x, TitleHeight \ 2, x, h)
                If dt.Day = 1 Or d = firstDay Then
                    Dim mText As String = If(months.Length >= 12, months(dt.Month - 1), dt.ToString("MMMM")) & " " & dt.Year
                    g.DrawString(mText, fnt, Brushes.Black, x + 2, 2)
                End If
                If (d - firstDay) Mod textEvery = 0 Then
                    RulerText = CStr(dt.Day)
                    RaiseEvent ValuePoint(Me, New _DctScheduleEvents_ValuePointEvent(d, 0))
                    Dim dayText As String = RulerText
                    If dayW > 60 And dayNamesArr.Length >= 7 Then dayText = dayNamesArr(dt.DayOfWeek) & " " & dayText
                    g.DrawString(dayText, fnt, Brushes.Black, x + 2, TitleHeight \ 2 + 2)
                End If
                If TimeLines And RulerDivisions > 0 And dayW / RulerDivisions > 8 Then
                    For k As Integer = 1 To RulerDivisions - 1
                        Dim xx As Single = CSng(x + dayW * k / RulerDivisions)
                        g.DrawLine(gridPen, xx, TitleHeight, xx, h)
                    Next
                End If
            Next
            g.DrawLine(linePen, 0, TitleHeight, w, TitleHeight)

            ' colour bars behind the rows
            For Each c As ColorBar In _colorBars
                Dim x1 As Single = XOf(c.DateStart, If(c.TimeStart = 0 And c.TimeEnd = 0, _dayStartMinute, c.TimeStart))
                Dim x2 As Single = XOf(c.DateEnd, If(c.TimeStart = 0 And c.TimeEnd = 0, _dayStartMinute, c.TimeEnd))
                If x2 < left Or x1 > w Then Continue For
                x1 = Math.Max(x1, left) : x2 = Math.Min(x2, w)
                Using br As New SolidBrush(c.Color)
                    If c.Index = 0 Then
                        g.FillRectangle(br, x1, TitleHeight + 1, x2 - x1, h - TitleHeight)
                    ElseIf c.Index > _topRow Then
                        g.FillRectangle(br, x1, TitleHeight + (c.Index - 1 - _topRow) * rh, x2 - x1, rh)
                    End If
                End Using
            Next

            ' rows: list on the left, bars on the right
            Dim colW As Integer = 0
            _columnWidth.TryGetValue(1, colW)
            For i As Integer = _topRow + 1 To _rows.Count
                Dim top As Integer = TitleHeight + (i - 1 - _topRow) * rh
                If top > h Then Exit For
                Dim row As RowInfo = _rows(i - 1)
                Dim listRect As New Rectangle(0, top, _listWidth, rh)
                Dim rowBack As Color = If(i = _selected Or i = _listIndex, SystemColors.Highlight, If(row.BackColor.IsEmpty, Color.White, row.BackColor))
                Using br As New SolidBrush(rowBack)
                    g.FillRectangle(br, listRect)
                End Using
                Dim tx As Integer = 2
                Dim pic As Integer = 0
                If row.Pictures.TryGetValue(1, pic) AndAlso pic > 0 Then
                    g.DrawRectangle(Pens.Gray, 3, top + rh \ 2 - 4, 8, 8)
                    g.DrawLine(Pens.Black, 5, top + rh \ 2, 9, top + rh \ 2)
                    If pic = 8 Then g.DrawLine(Pens.Black, 7, top + rh \ 2 - 2, 7, top + rh \ 2 + 2)
                    tx = 14
                End If
                Dim parts() As String = row.Text.Split(ControlChars.Tab)
                Dim textColor As Color = If(i = _selected Or i = _listIndex, SystemColors.HighlightText, If(row.ForeColor.IsEmpty, Color.Black, row.ForeColor))
                Using tf As New Font(fnt, If(row.Header, FontStyle.Bold, FontStyle.Regular)), tb As New SolidBrush(textColor)
                    If parts.Length > 1 And colW > 0 And colW < _listWidth Then
                        g.DrawString(parts(0), tf, tb, New RectangleF(tx, top + 2, colW - tx, rh - 2))
                        g.DrawString(String.Join(" ", parts, 1, parts.Length - 1), tf, tb, New RectangleF(colW + 2, top + 2, _listWidth - colW - 2, rh - 2))
                    Else
                        g.DrawString(String.Join(" ", parts), tf, tb, New RectangleF(tx, top + 2, _listWidth - tx, rh - 2))
                    End If
                End Using
                g.DrawLine(gridPen, 0, top + rh, w, top + rh)
                g.SetClip(New Rectangle(left, TitleHeight + 1, Math.Max(0, w - left), Math.Max(0, h - TitleHeight)))
                For bn As Integer = 1 To row.Bars.Count
                    DrawBar(g, i, bn, row.Bars(bn - 1), fnt)
                Next
                g.ResetClip()
            Next
            g.DrawLine(linePen, _listWidth, 0, _listWidth, h)
            g.DrawLine(linePen, left, 0, left, h)

            If TodayLine Then
                Dim xt As Single = XOf(CInt(Date.Today.ToOADate()), CInt(Date.Now.TimeOfDay.TotalMinutes))
                If xt >= left Then g.DrawLine(Pens.Red, xt, TitleHeight, xt, h)
            End If
            gridPen.Dispose() : linePen.Dispose()
        End Sub

        Private Sub DrawBar(ByVal g As Graphics, ByVal nIndex As Integer, ByVal nBar As Integer, ByVal b As BarInfo, ByVal fnt As Font)
            Dim r As RectangleF = BarRect(nIndex, b)
            Dim s As StyleInfo = Nothing
            If b.Style > 0 And b.Style <= _styles.Count Then s = _styles(b.Style - 1)
            If s IsNot Nothing AndAlso s.Milestone Then
                ' a milestone: a small diamond at the start
                Dim cy As Single = r.Top + r.Height / 2
                Dim pts() As PointF = {New PointF(r.Left, cy - 5), New PointF(r.Left + 5, cy), New PointF(r.Left, cy + 5), New PointF(r.Left - 5, cy)}
                Using br As New SolidBrush(If(b.BackColor.IsEmpty, Color.Black, b.BackColor))
                    g.FillPolygon(br, pts)
                End Using
                Exit Sub
            End If
            ' the bar's own colour, else its style's (a gradient for fill types above 0), else a plain one
            Dim back As Color = b.BackColor
            If back.IsEmpty And s IsNot Nothing Then back = s.BackColor
            If back.IsEmpty Then back = Color.SteelBlue
            If b.BackColor.IsEmpty And s IsNot Nothing AndAlso s.FillType > 0 AndAlso Not s.GradColorTo.IsEmpty AndAlso r.Height > 0 Then
                Using br As New System.Drawing.Drawing2D.LinearGradientBrush(r, back, s.GradColorTo, System.Drawing.Drawing2D.LinearGradientMode.Vertical)
                    g.FillRectangle(br, r)
                End Using
            Else
                Using br As New SolidBrush(back)
                    g.FillRectangle(br, r)
                End Using
            End If
            Dim border As Color = If(nIndex = _listIndex And nBar = _bar, Color.Red, If(b.BorderColor.IsEmpty, Color.Black, b.BorderColor))
            Using p As New Pen(border)
                g.DrawRectangle(p, r.X, r.Y, r.Width, r.Height)
            End Using
            Dim txt As String = b.Text
            If DisplaySubText And Len(b.SubText) > 0 Then txt = txt & vbLf & b.SubText
            If Len(txt) > 0 Then
                Using tb As New SolidBrush(If(b.ForeColor.IsEmpty, Color.Black, b.ForeColor))
                    g.DrawString(txt, fnt, tb, New RectangleF(r.X + 2, r.Y + 1, Math.Max(1, r.Width - 2), Math.Max(1, r.Height - 1)))
                End Using
            End If
        End Sub

        ' writes the schedule to a JPG file: all rows and the days DateStart to DateEnd at the current
        ' scale (a width or height of -1), or the given size
        Public Sub CreateJPG(ByVal sFile As String, ByVal nWidth As Integer, ByVal nHeight As Integer)
            Dim oldView As Integer = _viewDate, oldTop As Integer = _topRow
            _viewDate = _dateStart : _topRow = 0
            Try
                Dim w As Integer = nWidth, h As Integer = nHeight
                If w <= 0 Then w = CInt(Math.Min(16000, Math.Ceiling(AreaLeft() + (_dateEnd - _dateStart + 1) * VisibleMinutes() * PxPerMinute()) + 1))
                If h <= 0 Then h = Math.Min(16000, TitleHeight + _rows.Count * RowHeight() + 1)
                Using bmp As New Bitmap(Math.Max(1, w), Math.Max(1, h))
                    Using g As Graphics = Graphics.FromImage(bmp)
                        DrawSchedule(g, bmp.Width, bmp.Height)
                    End Using
                    bmp.Save(sFile, System.Drawing.Imaging.ImageFormat.Jpeg)
                End Using
            Finally
                _viewDate = oldView : _topRow = oldTop
            End Try
        End Sub

    End Class

End Namespace
