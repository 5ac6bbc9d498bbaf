' Stand-in for the ctSchedule ActiveX control (AxCTSCHEDULELib.AxctSchedule, its CTSCHEDULELib enums and the
' _DctScheduleEvents_*Event argument classes). A plain Windows Forms control that holds rows and time bars
' (dates as OLE day numbers, times as minutes since midnight), draws them, raises its events from the mouse
' and keys and writes what it shows to a JPG file. Only the members the program calls.

Namespace CTSCHEDULELib

    Public Enum enumTimeType
        TimeTypeMinutes = 0
        TimeTypeHours = 1
        TimeTypeWeekly = 2
        TimeTypeMonthly = 3
    End Enum

    Public Enum enumMonthlyType
        MonthlyTypeDaily = 0
        MonthlyTypeWeekly = 1
    End Enum

End Namespace

Namespace AxCTSCHEDULELib

    '****************************************************************
    ' Event arguments
    '****************************************************************
    Public Class _DctScheduleEvents_BarAddedEvent
        Public nIndex As Short
        Public nBar As Short
        Public bMouseBar As Boolean
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short, ByVal bMouseBar As Boolean)
            Me.nIndex = nIndex : Me.nBar = nBar : Me.bMouseBar = bMouseBar
        End Sub
    End Class

    Public Class _DctScheduleEvents_BarDblClickEvent
        Public nIndex As Short
        Public nBar As Short
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short)
            Me.nIndex = nIndex : Me.nBar = nBar
        End Sub
    End Class

    Public Class _DctScheduleEvents_BarLeftClickEvent
        Public nIndex As Short
        Public nBar As Short
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short)
            Me.nIndex = nIndex : Me.nBar = nBar
        End Sub
    End Class

    Public Class _DctScheduleEvents_BarRightClickEvent
        Public nIndex As Short
        Public nBar As Short
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short)
            Me.nIndex = nIndex : Me.nBar = nBar
        End Sub
    End Class

    Public Class _DctScheduleEvents_BarPreDropEvent
        Public nIndex As Short
        Public nBar As Short
        Public nRow As Short
        Public nStartDate As Integer
        Public nEndDate As Integer
        Public nStartTime As Integer
        Public nEndTime As Integer
        Public bNewApp As Boolean
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short, ByVal nRow As Short, ByVal nStartDate As Integer, ByVal nEndDate As Integer, ByVal nStartTime As Integer, ByVal nEndTime As Integer, ByVal bNewApp As Boolean)
            Me.nIndex = nIndex : Me.nBar = nBar : Me.nRow = nRow
            Me.nStartDate = nStartDate : Me.nEndDate = nEndDate : Me.nStartTime = nStartTime : Me.nEndTime = nEndTime
            Me.bNewApp = bNewApp
        End Sub
    End Class

    Public Class _DctScheduleEvents_BarVertMoveEvent
        Public nIndex As Short
        Public nBar As Short
        Public nNewIndex As Short
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short, ByVal nNewIndex As Short)
            Me.nIndex = nIndex : Me.nBar = nBar : Me.nNewIndex = nNewIndex
        End Sub
    End Class

    Public Class _DctScheduleEvents_BarSizingEvent
        Public nIndex As Short
        Public nBar As Short
        Public lDateStart As Integer
        Public lDateEnd As Integer
        Public lTimeStart As Integer
        Public lTimeEnd As Integer
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short, ByVal lDateStart As Integer, ByVal lDateEnd As Integer, ByVal lTimeStart As Integer, ByVal lTimeEnd As Integer)
            Me.nIndex = nIndex : Me.nBar = nBar
            Me.lDateStart = lDateStart : Me.lDateEnd = lDateEnd : Me.lTimeStart = lTimeStart : Me.lTimeEnd = lTimeEnd
        End Sub
    End Class

    Public Class _DctScheduleEvents_BarChangedEvent
        Public nIndex As Short
        Public nBar As Short
        Public lDateStart As Integer
        Public lDateEnd As Integer
        Public lTimeStart As Integer
        Public lTimeEnd As Integer
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short, ByVal lDateStart As Integer, ByVal lDateEnd As Integer, ByVal lTimeStart As Integer, ByVal lTimeEnd As Integer)
            Me.nIndex = nIndex : Me.nBar = nBar
            Me.lDateStart = lDateStart : Me.lDateEnd = lDateEnd : Me.lTimeStart = lTimeStart : Me.lTimeEnd = lTimeEnd
        End Sub
    End Class

    Public Class _DctScheduleEvents_BarUnSelectEvent
        Public nIndex As Short
        Public nBar As Short
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short)
            Me.nIndex = nIndex : Me.nBar = nBar
        End Sub
    End Class

    Public Class _DctScheduleEvents_ListClickEvent
        Public nIndex As Short
        Public Sub New(ByVal nIndex As Short)
            Me.nIndex = nIndex
        End Sub
    End Class

    Public Class _DctScheduleEvents_ListDblClickEvent
        Public nIndex As Short
        Public Sub New(ByVal nIndex As Short)
            Me.nIndex = nIndex
        End Sub
    End Class

    Public Class _DctScheduleEvents_ValuePointEvent
        Public nValue1 As Integer
        Public nValue2 As Integer
        Public Sub New(ByVal nValue1 As Integer, ByVal nValue2 As Integer)
            Me.nValue1 = nValue1 : Me.nValue2 = nValue2
        End Sub
    End Class

    Public Class _DctScheduleEvents_ScheduleOverEvent
        Public nIndex As Short
        Public nBar As Short
        Public Sub New(ByVal nIndex As Short, ByVal nBar As Short)
            Me.nIndex = nIndex : Me.nBar = nBar
        End Sub
    End Class

    Public Class _DctScheduleEvents_ScrollTrackEvent
        Public nScrollBar As Short
        Public nValue As Integer
        Public Sub New(ByVal nScrollBar As Short, ByVal nValue As Integer)
            Me.nScrollBar = nScrollBar : Me.nValue = nValue
        End Sub
    End Class

    Public Class _DctScheduleEvents_MouseDownEvent
        Public button As Short
        Public shift As Short
        Public x As Integer
        Public y As Integer
        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Integer, ByVal y As Integer)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class _DctScheduleEvents_MouseMoveEvent
        Public button As Short
        Public shift As Short
        Public x As Integer
        Public y As Integer
        Public Sub New(ByVal button As Short, ByVal shift As Short, ByVal x As Integer, ByVal y As Integer)
            Me.button = button : Me.shift = shift : Me.x = x : Me.y = y
        End Sub
    End Class

    Public Class _DctScheduleEvents_KeyDownEvent
        Public keyCode As Short
        Public shift As Short
        Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
            Me.keyCode = keyCode : Me.shift = shift
        End Sub
    End Class

    Public Class _DctScheduleEvents_KeyUpEvent
        Public keyCode As Short
        Public shift As Short
        Public Sub New(ByVal keyCode As Short, ByVal shift As Short)
            Me.keyCode = keyCode : Me.shift = shift
        End Sub
    End Class

    '****************************************************************
    ' The control: data and the property form of its indexed members
    '****************************************************************
    Public Class ctScheduleBase
        Inherits Control

        Friend Class BarInfo
            Public KeyID As String = ""
            Public Text As String = ""
            Public SubText As String = ""
            Public Cargo As String = ""
            Public DateStart As Integer
            Public DateEnd As Integer
            Public TimeStart As Integer
            Public TimeEnd As Integer
            Public Style As Integer
            Public BackColor As Color = Color.Empty
            Public ForeColor As Color = Color.Black
            Public BorderColor As Color = Color.Black
            Public StartImage As Integer
            Public EndImage As Integer
            Public [ReadOnly] As Boolean
            Public Function Copy() As BarInfo
                Return CType(Me.MemberwiseClone(), BarInfo)
            End Function
        End Class

        Friend Class RowInfo
            Public Text As String = ""
            Public Cargo As String = ""
            Public Data As Integer
            Public BackColor As Color = Color.White
            Public ForeColor As Color = Color.Black
            Public Header As Boolean
            Public [ReadOnly] As Boolean
            Public Pictures As New Dictionary(Of Integer, Integer)
            Public Bars As New List(Of BarInfo)
        End Class

        Friend Class StyleInfo
            Public BarHeight As Integer = 12
            Public VOffset As Integer
            Public Milestone As Boolean
            Public TextXOffset As Integer
            Public TextYOffset As Integer
            Public StartYOffset As Integer
            Public EndYOffset As Integer
            Public StartImage As Integer
            Public EndImage As Integer
            Public FillType As Integer
            Public ForeColor As Color = Color.Black
            Public BackColor As Color = Color.Empty
            Public GradColorTo As Color = Color.Empty
        End Class

        Friend Class ColorBar
            Public TimeStart As Integer
            Public TimeEnd As Integer
            Public DateStart As Integer
            Public DateEnd As Integer
            Public Color As Color
            Public Index As Integer
        End Class

        Friend _rows As New List(Of RowInfo)
        Friend _styles As New List(Of StyleInfo)
        Friend _colorBars As New List(Of ColorBar)
        Friend _columnText As New Dictionary(Of Integer, String)
        Friend _columnWidth As New Dictionary(Of Integer, Integer)

        ' OLE colours (integers, strings of numbers) and Colors are both accepted
        Friend Shared Function ToColor(ByVal value As Object) As Color
            If value Is Nothing Then Return Color.Empty
            If TypeOf value Is Color Then Return CType(value, Color)
            If TypeOf value Is String AndAlso Not IsNumeric(value) Then
                If CStr(value).Trim() = "" Then Return Color.Empty
                Return ColorTranslator.FromHtml(CStr(value))
            End If
            Dim n As Long = CLng(Val(Convert.ToString(value)))
            Return ColorTranslator.FromWin32(CInt(n And &HFFFFFFL))
        End Function

        ' an index out of range reads as an empty row/bar and takes no values
        Friend Function RowAt(ByVal nIndex As Integer) As RowInfo
            If nIndex < 1 Or nIndex > _rows.Count Then Return New RowInfo
            Return _rows(nIndex - 1)
        End Function

        Friend Function BarAt(ByVal nIndex As Integer, ByVal nBar As Integer) As BarInfo
            Dim r As RowInfo = RowAt(nIndex)
            If nBar < 1 Or nBar > r.Bars.Count Then Return New BarInfo
            Return r.Bars(nBar - 1)
        End Function

        Friend Function StyleAt(ByVal nStyle As Integer) As StyleInfo
            If nStyle < 1 Then Return New StyleInfo
            Do While _styles.Count < nStyle
                _styles.Add(New StyleInfo)
            Loop
            Return _styles(nStyle - 1)
        End Function

        Protected Sub Changed()
            Invalidate()
        End Sub

        Public Property BarText(ByVal nIndex As Integer, ByVal nBar As Integer) As String
            Get
                Return BarAt(nIndex, nBar).Text
            End Get
            Set(ByVal value As String)
                BarAt(nIndex, nBar).Text = value : Changed()
            End Set
        End Property

        Public Property BarSubText(ByVal nIndex As Integer, ByVal nBar As Integer) As String
            Get
                Return BarAt(nIndex, nBar).SubText
            End Get
            Set(ByVal value As String)
                BarAt(nIndex, nBar).SubText = value : Changed()
            End Set
        End Property

        Public Property BarKeyID(ByVal nIndex As Integer, ByVal nBar As Integer) As String
            Get
                Return BarAt(nIndex, nBar).KeyID
            End Get
            Set(ByVal value As String)
                BarAt(nIndex, nBar).KeyID = value
            End Set
        End Property

        Public Property BarCargo(ByVal nIndex As Integer, ByVal nBar As Integer) As String
            Get
                Return BarAt(nIndex, nBar).Cargo
            End Get
            Set(ByVal value As String)
                BarAt(nIndex, nBar).Cargo = value
            End Set
        End Property

        Public Property BarDateStart(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Get
                Return BarAt(nIndex, nBar).DateStart
            End Get
            Set(ByVal value As Integer)
                BarAt(nIndex, nBar).DateStart = value : Changed()
            End Set
        End Property

        Public Property BarDateEnd(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Get
                Return BarAt(nIndex, nBar).DateEnd
            End Get
            Set(ByVal value As Integer)
                BarAt(nIndex, nBar).DateEnd = value : Changed()
            End Set
        End Property

        Public Property BarTimeStart(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Get
                Return BarAt(nIndex, nBar).TimeStart
            End Get
            Set(ByVal value As Integer)
                BarAt(nIndex, nBar).TimeStart = value : Changed()
            End Set
        End Property

        Public Property BarTimeEnd(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Get
                Return BarAt(nIndex, nBar).TimeEnd
            End Get
            Set(ByVal value As Integer)
                BarAt(nIndex, nBar).TimeEnd = value : Changed()
            End Set
        End Property

        Public Property BarStyle(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Get
                Return BarAt(nIndex, nBar).Style
            End Get
            Set(ByVal value As Integer)
                BarAt(nIndex, nBar).Style = value : Changed()
            End Set
        End Property

        Public Property BarBackColor(ByVal nIndex As Integer, ByVal nBar As Integer) As Object
            Get
                Return BarAt(nIndex, nBar).BackColor
            End Get
            Set(ByVal value As Object)
                BarAt(nIndex, nBar).BackColor = ToColor(value) : Changed()
            End Set
        End Property

        Public Property BarForeColor(ByVal nIndex As Integer, ByVal nBar As Integer) As Object
            Get
                Return BarAt(nIndex, nBar).ForeColor
            End Get
            Set(ByVal value As Object)
                BarAt(nIndex, nBar).ForeColor = ToColor(value) : Changed()
            End Set
        End Property

        Public Property BarBorderColor(ByVal nIndex As Integer, ByVal nBar As Integer) As Object
            Get
                Return BarAt(nIndex, nBar).BorderColor
            End Get
            Set(ByVal value As Object)
                BarAt(nIndex, nBar).BorderColor = ToColor(value) : Changed()
            End Set
        End Property

        Public Property BarStartImage(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Get
                Return BarAt(nIndex, nBar).StartImage
            End Get
            Set(ByVal value As Integer)
                BarAt(nIndex, nBar).StartImage = value : Changed()
            End Set
        End Property

        Public Property BarEndImage(ByVal nIndex As Integer, ByVal nBar As Integer) As Integer
            Get
                Return BarAt(nIndex, nBar).EndImage
            End Get
            Set(ByVal value As Integer)
                BarAt(nIndex, nBar).EndImage = value : Changed()
            End Set
        End Property

        Public Property BarReadOnly(ByVal nIndex As Integer, ByVal nBar As Integer) As Boolean
            Get
                Return BarAt(nIndex, nBar).ReadOnly
            End Get
            Set(ByVal value As Boolean)
                BarAt(nIndex, nBar).ReadOnly = value
            End Set
        End Property

        Public Property ItemText(ByVal nIndex As Integer) As String
            Get
                Return RowAt(nIndex).Text
            End Get
            Set(ByVal value As String)
                RowAt(nIndex).Text = value : Changed()
            End Set
        End Property

        Public Property ItemCargo(ByVal nIndex As Integer) As String
            Get
                Return RowAt(nIndex).Cargo
            End Get
            Set(ByVal value As String)
                RowAt(nIndex).Cargo = value
            End Set
        End Property

        Public Property ItemData(ByVal nIndex As Integer) As Integer
            Get
                Return RowAt(nIndex).Data
            End Get
            Set(ByVal value As Integer)
                RowAt(nIndex).Data = value
            End Set
        End Property

        Public Property ItemBackColor(ByVal nIndex As Integer) As Object
            Get
                Return RowAt(nIndex).BackColor
            End Get
            Set(ByVal value As Object)
                RowAt(nIndex).BackColor = ToColor(value) : Changed()
            End Set
        End Property

        Public Property ItemForeColor(ByVal nIndex As Integer) As Object
            Get
                Return RowAt(nIndex).ForeColor
            End Get
            Set(ByVal value As Object)
                RowAt(nIndex).ForeColor = ToColor(value) : Changed()
            End Set
        End Property

        Public Property ItemHeader(ByVal nIndex As Integer) As Boolean
            Get
                Return RowAt(nIndex).Header
            End Get
            Set(ByVal value As Boolean)
                RowAt(nIndex).Header = value : Changed()
            End Set
        End Property

        Public Property ItemReadOnly(ByVal nIndex As Integer) As Boolean
            Get
                Return RowAt(nIndex).ReadOnly
            End Get
            Set(ByVal value As Boolean)
                RowAt(nIndex).ReadOnly = value
            End Set
        End Property

        Public Property CellPicture(ByVal nIndex As Integer, ByVal nColumn As Integer) As Integer
            Get
                Dim n As Integer = 0
                RowAt(nIndex).Pictures.TryGetValue(nColumn, n)
                Return n
            End Get
            Set(ByVal value As Integer)
                RowAt(nIndex).Pictures(nColumn) = value : Changed()
            End Set
        End Property

        Public Property ColumnText(ByVal nColumn As Integer) As String
            Get
                Dim s As String = ""
                _columnText.TryGetValue(nColumn, s)
                Return s
            End Get
            Set(ByVal value As String)
                _columnText(nColumn) = value : Changed()
            End Set
        End Property

        Public Property ColumnWidth(ByVal nColumn As Integer) As Integer
            Get
                Dim n As Integer = 0
                If _columnWidth.TryGetValue(nColumn, n) Then Return n
                Return 0
            End Get
            Set(ByVal value As Integer)
                _columnWidth(nColumn) = value : Changed()
            End Set
        End Property

        Public Property StyleMilestone(ByVal nStyle As Integer) As Boolean
            Get
                Return StyleAt(nStyle).Milestone
            End Get
            Set(ByVal value As Boolean)
                StyleAt(nStyle).Milestone = value : Changed()
            End Set
        End Property

        Public Property StyleBarHeight(ByVal nStyle As Integer) As Integer
            Get
                Return StyleAt(nStyle).BarHeight
            End Get
            Set(ByVal value As Integer)
                StyleAt(nStyle).BarHeight = value : Changed()
            End Set
        End Property

        Public Property StyleVOffset(ByVal nStyle As Integer) As Integer
            Get
                Return StyleAt(nStyle).VOffset
            End Get
            Set(ByVal value As Integer)
                StyleAt(nStyle).VOffset = value : Changed()
            End Set
        End Property

        Public Property StyleTextXOffset(ByVal nStyle As Integer) As Integer
            Get
                Return StyleAt(nStyle).TextXOffset
            End Get
            Set(ByVal value As Integer)
                StyleAt(nStyle).TextXOffset = value : Changed()
            End Set
        End Property

        Public Property StyleTextYOffset(ByVal nStyle As Integer) As Integer
            Get
                Return StyleAt(nStyle).TextYOffset
            End Get
            Set(ByVal value As Integer)
                StyleAt(nStyle).TextYOffset = value : Changed()
            End Set
        End Property

        Public Property StyleStartYOffset(ByVal nStyle As Integer) As Integer
            Get
                Return StyleAt(nStyle).StartYOffset
            End Get
            Set(ByVal value As Integer)
                StyleAt(nStyle).StartYOffset = value : Changed()
            End Set
        End Property

        Public Property StyleEndYOffset(ByVal nStyle As Integer) As Integer
            Get
                Return StyleAt(nStyle).EndYOffset
            End Get
            Set(ByVal value As Integer)
                StyleAt(nStyle).EndYOffset = value : Changed()
            End Set
        End Property

        Public Property StyleStartImage(ByVal nStyle As Integer) As Integer
            Get
                Return StyleAt(nStyle).StartImage
            End Get
            Set(ByVal value As Integer)
                StyleAt(nStyle).StartImage = value : Changed()
            End Set
        End Property

        Public Property StyleEndImage(ByVal nStyle As Integer) As Integer
            Get
                Return StyleAt(nStyle).EndImage
            End Get
            Set(ByVal value As Integer)
                StyleAt(nStyle).EndImage = value : Changed()
            End Set
        End Property

        Public Property StyleFillType(ByVal nStyle As Integer) As Integer
            Get
                Return StyleAt(nStyle).FillType
            End Get
            Set(ByVal value As Integer)
                StyleAt(nStyle).FillType = value : Changed()
            End Set
        End Property

        Public Property StyleForeColor(ByVal nStyle As Integer) As Object
            Get
                Return StyleAt(nStyle).ForeColor
            End Get
            Set(ByVal value As Object)
                StyleAt(nStyle).ForeColor = ToColor(value) : Changed()
            End Set
        End Property

        Public Property StyleBackColor(ByVal nStyle As Integer) As Object
            Get
                Return StyleAt(nStyle).BackColor
            End Get
            Set(ByVal value As Object)
                StyleAt(nStyle).BackColor = ToColor(value) : Changed()
            End Set
        End Property

        Public Property StyleGradColorTo(ByVal nStyle As Integer) As Object
            Get
                Return StyleAt(nStyle).GradColorTo
            End Get
            Set(ByVal value As Object)
                StyleAt(nStyle).GradColorTo = ToColor(value) : Changed()
            End Set
        End Property

    End Class

End Namespace
