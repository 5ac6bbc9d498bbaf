' Stand-in for the ctCalendar ActiveX control wrapper AxCTCALENDARLib.AxctCalendar and its
' _DctCalendarEvents_*Event argument classes: a month grid of weeks holding per-day texts and colours
' (days as OLE day numbers), ShowDate, ClearDays, PrintCalendar (print preview) and the date events.
' Only the members the program calls.

Namespace AxCTCALENDARLib

    Public Class _DctCalendarEvents_DateChangeEvent
        Public nDate As Integer
        Public Sub New(ByVal nDate As Integer)
            Me.nDate = nDate
        End Sub
    End Class

    Public Class _DctCalendarEvents_DateClickEvent
        Public nDate As Integer
        Public Sub New(ByVal nDate As Integer)
            Me.nDate = nDate
        End Sub
    End Class

    Public Class _DctCalendarEvents_DateDblClickEvent
        Public nDate As Integer
        Public Sub New(ByVal nDate As Integer)
            Me.nDate = nDate
        End Sub
    End Class

    Public Class _DctCalendarEvents_DateOverEvent
        Public nDate As Integer
        Public Sub New(ByVal nDate As Integer)
            Me.nDate = nDate
        End Sub
    End Class

    Public Class AxctCalendar
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event DateChange(ByVal sender As Object, ByVal e As _DctCalendarEvents_DateChangeEvent)
        Public Event DateClick(ByVal sender As Object, ByVal e As _DctCalendarEvents_DateClickEvent)
        Public Event DateDblClick(ByVal sender As Object, ByVal e As _DctCalendarEvents_DateDblClickEvent)
        Public Event DateOver(ByVal sender As Object, ByVal e As _DctCalendarEvents_DateOverEvent)

        Private _text As New Dictionary(Of Integer, String)
        Private _text2 As New Dictionary(Of Integer, String)
        Private _back As New Dictionary(Of Integer, Color)
        Private _task As New Dictionary(Of Integer, Color)
        Private _date As Integer = CInt(Date.Today.ToOADate())
        Private _first As Integer = CInt(Date.Today.ToOADate())
        Private _overDate As Integer
        Private _printPage As Integer

        Public Property OcxState As Object
        Public Property DateStart As Integer = CInt(Date.Today.ToOADate()) - 365
        Public Property DateEnd As Integer = CInt(Date.Today.ToOADate()) + 365
        Public Property DateHeight As Integer = 80
        Public Property HeaderHeight As Integer = 20
        Public Property DateTextWrap As Boolean
        Public Property MultiText As Boolean
        Public Property LockDateHeight As Boolean
        Public Property GroupWeekends As Boolean
        Public Property DisplayOnly As Boolean
        Public Property TaskBarTop As Integer
        Public Property TaskBarHeight As Integer = 16
        Public Property WeekendColor As Object = Color.LightYellow
        Public Property MonthNames As String = ""
        Public Property DayNames As String = ""
        Public Property PrintLockHeight As Boolean
        Public Property PrintTitle As String = ""
        Public Property PrintSubTitle As String = ""
        Public Property PrintTaskTop As Integer
        Public Property PageXOffset As Integer
        Public Property PageYOffset As Integer
        Public Property PrintWeekendColor As Object = Color.LightYellow
        Public Property PrintDateStart As Integer
        Public Property PrintDateEnd As Integer

        ' the designers bracket their settings with these, as for an ActiveX host
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = Color.White
        End Sub

        Private Shared Function ToColor(ByVal value As Object) As Color
            If value Is Nothing Then Return Color.Empty
            If TypeOf value Is Color Then Return CType(value, Color)
            Return ColorTranslator.FromWin32(CInt(CLng(Val(Convert.ToString(value))) And &HFFFFFFL))
        End Function

        Public Property [Date] As Integer
            Get
                Return _date
            End Get
            Set(ByVal value As Integer)
                _date = value : Invalidate()
            End Set
        End Property

        Public Property DateText(ByVal nDate As Integer) As String
            Get
                Dim s As String = ""
                _text.TryGetValue(nDate, s)
                Return s
            End Get
            Set(ByVal value As String)
                _text(nDate) = value : Invalidate()
            End Set
        End Property

        Public Property DateText2(ByVal nDate As Integer) As String
            Get
                Dim s As String = ""
                _text2.TryGetValue(nDate, s)
                Return s
            End Get
            Set(ByVal value As String)
                _text2(nDate) = value : Invalidate()
            End Set
        End Property

        Public Property DateBackColor(ByVal nDate As Integer) As Object
            Get
                Dim c As Color = Color.Empty
                _back.TryGetValue(nDate, c)
                Return c
            End Get
            Set(ByVal value As Object)
                _back(nDate) = ToColor(value) : Invalidate()
            End Set
        End Property

        Public Property TaskBarColor1(ByVal nDate As Integer) As Object
            Get
                Dim c As Color = Color.Empty
                _task.TryGetValue(nDate, c)
                Return c
            End Get
            Set(ByVal value As Object)
                _task(nDate) = ToColor(value) : Invalidate()
            End Set
        End Property

        ' shows the weeks starting with the week of nDate
        Public Sub ShowDate(ByVal nDate As Integer, ByVal bRedraw As Boolean)
            _first = nDate
            If bRedraw Then Invalidate()
        End Sub

        Public Sub ClearDays()
            _text.Clear() : _text2.Clear() : _back.Clear() : _task.Clear()
            Invalidate()
        End Sub

        '****************************************************************
        ' Geometry
        '****************************************************************
        Private Function FirstShown() As Integer
            Dim d As Date = Date.FromOADate(_first)
            Return _first - ((d.DayOfWeek + 6) Mod 7)
        End Function

        Private Function Columns() As Integer
            Return If(GroupWeekends, 6, 7)
        End Function

        Private Function RowH(ByVal h As Integer) As Integer
            If LockDateHeight And DateHeight > 0 Then Return DateHeight
            Return Math.Max(20, (h - HeaderHeight) \ 6)
        End Function

        Private Function CellRect(ByVal first As Integer, ByVal nDate As Integer, ByVal top As Integer, ByVal w As Integer, ByVal rh As Integer) As Rectangle
            Dim off As Integer = nDate - first
            Dim row As Integer = CInt(Math.Floor(off / 7.0))
            Dim col As Integer = off - row * 7
            Dim cw As Integer = w \ Columns()
            Dim y As Integer = top + row * rh
            If GroupWeekends And col >= 5 Then
                Return New Rectangle(5 * cw, y + If(col = 6, rh \ 2, 0), cw, rh \ 2)
            End If
            Return New Rectangle(col * cw, y, cw, rh)
        End Function

        Private Function DateAtPoint(ByVal x As Integer, ByVal y As Integer) As Integer
            If y < HeaderHeight Then Return 0
            Dim rh As Integer = RowH(Height)
            Dim cw As Integer = Math.Max(1, Width \ Columns())
            Dim row As Integer = (y - HeaderHeight) \ rh
            Dim col As Integer = Math.Min(Columns() - 1, x \ cw)
            If GroupWeekends And col = 5 Then
                If ((y - HeaderHeight) Mod rh) >= rh \ 2 Then col = 6
            End If
            Return FirstShown() + row * 7 + col
        End Function

        '****************************************************************
        ' Mouse and keys
        '****************************************************************
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim d As Integer = DateAtPoint(e.X, e.Y)
            If d = 0 Or e.Button <> MouseButtons.Left Then Exit Sub
            _date = d
            Invalidate()
            If e.Clicks > 1 Then
                RaiseEvent DateDblClick(Me, New _DctCalendarEvents_DateDblClickEvent(d))
            Else
                RaiseEvent DateClick(Me, New _DctCalendarEvents_DateClickEvent(d))
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim d As Integer = DateAtPoint(e.X, e.Y)
            If d <> 0 And d <> _overDate Then
                _overDate = d
                RaiseEvent DateOver(Me, New _DctCalendarEvents_DateOverEvent(d))
            End If
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            MoveDate(If(e.Delta > 0, -7, 7))
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown : Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            Select Case e.KeyCode
                Case Keys.Left : MoveDate(-1)
                Case Keys.Right : MoveDate(1)
                Case Keys.Up : MoveDate(-7)
                Case Keys.Down : MoveDate(7)
                Case Keys.PageUp : MoveDate(-28)
                Case Keys.PageDown : MoveDate(28)
            End Select
        End Sub

        Private Sub MoveDate(ByVal days As Integer)
            Dim d As Integer = _date + days
            If d < DateStart Or d > DateEnd Then Exit Sub
            _date = d
            Invalidate()
            RaiseEvent DateChange(Me, New _DctCalendarEvents_DateChangeEvent(d))
        End Sub

        '****************************************************************
        ' Drawing and printing
        '****************************************************************
        Private Shared Function NameList(ByVal s As String) As String()
            Return ("" & s).Split(New Char() {","c, ControlChars.Cr, ControlChars.Lf, "|"c}, StringSplitOptions.RemoveEmptyEntries)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.Clear(BackColor)
            Dim rh As Integer = RowH(Height)
            Dim weeks As Integer = Math.Max(1, CInt(Math.Ceiling((Height - HeaderHeight) / CDbl(rh))))
            DrawWeeks(e.Graphics, 0, 0, Width, HeaderHeight, rh, FirstShown(), FirstShown() + weeks * 7 - 1, ToColor(WeekendColor), True)
        End Sub

        Private Sub DrawWeeks(ByVal g As Graphics, ByVal left As Integer, ByVal top As Integer, ByVal w As Integer, ByVal headerH As Integer, ByVal rh As Integer, ByVal first As Integer, ByVal last As Integer, ByVal weekendC As Color, ByVal showSelection As Boolean)
            Dim fnt As Font = Font
            Dim names() As String = NameList(DayNames)
            Dim cw As Integer = w \ Columns()
            ' header: day names, Monday first
            For c As Integer = 0 To Columns() - 1
                Dim dow As Integer = (c + 1) Mod 7
                Dim caption As String = If(names.Length >= 7, names(dow), WeekdayName(dow + 1, True, FirstDayOfWeek.Sunday))
                If GroupWeekends And c = 5 Then caption = caption & "/" & If(names.Length >= 7, names(0), WeekdayName(1, True, FirstDayOfWeek.Sunday))
                g.FillRectangle(Brushes.Gainsboro, left + c * cw, top, cw, headerH)
                g.DrawRectangle(Pens.Gray, left + c * cw, top, cw, headerH)
                g.DrawString(caption, fnt, Brushes.Black, left + c * cw + 2, top + 2)
            Next
            Dim months() As String = NameList(MonthNames)
            For d As Integer = first To last
                Dim r As Rectangle = CellRect(first, d, top + headerH, w, rh)
                r.Offset(left, 0)
                Dim dt As Date = Date.FromOADate(d)
                Dim back As Color = Color.Empty
                If Not _back.TryGetValue(d, back) OrElse back.IsEmpty Then
                    back = If(dt.DayOfWeek = DayOfWeek.Saturday Or dt.DayOfWeek = DayOfWeek.Sunday, weekendC, Color.White)
                End If
                If showSelection And d = _date Then back = SystemColors.Info
                Using br As New SolidBrush(If(back.IsEmpty, Color.White, back))
                    g.FillRectangle(br, r)
                End Using
                Dim task As Color = Color.Empty
                If _task.TryGetValue(d, task) AndAlso Not task.IsEmpty Then
                    Using br As New SolidBrush(task)
                        g.FillRectangle(br, r.X + 1, r.Y + TaskBarTop + 1, r.Width - 2, Math.Min(TaskBarHeight, r.Height - 2))
                    End Using
                End If
                g.DrawRectangle(If(showSelection And d = _date, Pens.Red, Pens.Gray), r)
                Dim head As String = CStr(dt.Day)
                If dt.Day = 1 Or d = first Then head = head & " " & If(months.Length >= 12, months(dt.Month - 1), dt.ToString("MMMM"))
                g.DrawString(head, fnt, Brushes.Black, r.X + 2, r.Y + 1)
                Dim t2 As String = DateText2(d)
                If Len(t2) > 0 Then
                    Dim sz As SizeF = g.MeasureString(t2, fnt)
                    g.DrawString(t2, fnt, Brushes.DimGray, r.Right - sz.Width - 2, r.Y + 1)
                End If
                Dim t As String = DateText(d)
                If Len(t) > 0 Then
                    Dim fmt As New StringFormat
                    If Not DateTextWrap Then fmt.FormatFlags = StringFormatFlags.NoWrap
                    g.DrawString(t, fnt, Brushes.Black, New RectangleF(r.X + 2, r.Y + fnt.Height + 2, Math.Max(1, r.Width - 4), Math.Max(1, r.Height - fnt.Height - 3)), fmt)
                End If
            Next
        End Sub

        ' prints PrintDateStart .. PrintDateEnd, six weeks a page, through the print preview
        Public Sub PrintCalendar()
            Dim doc As New System.Drawing.Printing.PrintDocument
            Dim firstDay As Integer = PrintDateStart - ((Date.FromOADate(PrintDateStart).DayOfWeek + 6) Mod 7)
            Dim lastDay As Integer = Math.Max(PrintDateEnd, PrintDateStart)
            AddHandler doc.BeginPrint, Sub(sender As Object, e As System.Drawing.Printing.PrintEventArgs) _printPage = 0
            AddHandler doc.PrintPage, Sub(sender As Object, e As System.Drawing.Printing.PrintPageEventArgs)
                                          Dim b As Rectangle = e.MarginBounds
                                          b.Offset(PageXOffset, PageYOffset)
                                          Dim y As Integer = b.Top
                                          Using tf As New Font(Font.FontFamily, 14, FontStyle.Bold)
                                              e.Graphics.DrawString(PrintTitle, tf, Brushes.Black, b.Left, y)
                                              y += CInt(tf.GetHeight(e.Graphics)) + 2
                                          End Using
                                          If Len(PrintSubTitle) > 0 Then
                                              e.Graphics.DrawString(PrintSubTitle, Font, Brushes.Black, b.Left, y)
                                              y += Font.Height + 2
                                          End If
                                          Dim pageFirst As Integer = firstDay + _printPage * 42
                                          Dim pageLast As Integer = Math.Min(pageFirst + 41, lastDay + (6 - ((Date.FromOADate(lastDay).DayOfWeek + 6) Mod 7)))
                                          Dim weeks As Integer = (pageLast - pageFirst) \ 7 + 1
                                          Dim rh As Integer = Math.Max(20, (b.Bottom - y - HeaderHeight) \ Math.Max(1, weeks))
                                          DrawWeeks(e.Graphics, b.Left, y, b.Width, HeaderHeight, rh, pageFirst, pageLast, ToColor(PrintWeekendColor), False)
                                          _printPage += 1
                                          e.HasMorePages = firstDay + _printPage * 42 <= lastDay
                                      End Sub
            Using dlg As New PrintPreviewDialog
                dlg.Document = doc
                dlg.ShowDialog()
            End Using
        End Sub

    End Class

End Namespace
