' Windows Forms partial class that releases its designer component container when disposed and
' declares per-instance date, bitmap, page-size, counter and flag fields for code elsewhere in the
' class.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ExportForm

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed cleanup runs only on an explicit Dispose call (disposing True) and only if the
        ' container was created.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call runs on every path, including finalization, so the form's own resources
        ' are still released.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    Dim _anchorDate As Date
    Dim _dayOffset As Short
    Dim _previousDate As Date
    Dim _lastSaveDate As Date
    Dim _endDate As Date
    Dim _printStart As Date
    Dim _endDate2 As Date
    Dim _blankBitmap As System.Drawing.Bitmap
    Dim _marginLeft As Integer
    Dim _pageWidth As Double
    Dim _pageHeight As Double
    Dim _screenDpi As Single
    Dim _bitmapWidth As Integer
    Dim _bitmapHeight As Integer
    Dim _imageIndex As Integer
    Dim _imageTotal As Integer
    Dim _dayCount As Integer
    Dim _fixedSize As Boolean
    Dim _busy As Boolean

End Class
