<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ExportForm

    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a different instance to
    ''' one of these fields detaches the handlers from the old control and attaches them to the new
    ''' one.
    ''' </summary>
    Friend WithEvents _mainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents _tabPageOne As System.Windows.Forms.TabPage
    Friend WithEvents _tabPageTwo As System.Windows.Forms.TabPage
    Friend WithEvents _createButton As System.Windows.Forms.Button
    Friend WithEvents _sortByComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _sortByLabel As System.Windows.Forms.Label
    Friend WithEvents _endDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _startDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents _dateRangeLabel As System.Windows.Forms.Label
    Friend WithEvents _subTabControl As System.Windows.Forms.TabControl
    Friend WithEvents _filterTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _rangeAllRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _rangeSelectedRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _nextButtonFirst As System.Windows.Forms.Button
    Friend WithEvents _filterLabel As System.Windows.Forms.Label
    Friend WithEvents _useFilterCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _previewPictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents _previewPictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents _printDocument As System.Drawing.Printing.PrintDocument
    Friend WithEvents _printTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _createImage2Button As System.Windows.Forms.Button
    Friend WithEvents _createImageButton As System.Windows.Forms.Button
    Friend WithEvents _marginLabel16 As System.Windows.Forms.Label
    Friend WithEvents _marginRightTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _marginLeftTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _marginBottomTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _marginTopTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _marginLabel15 As System.Windows.Forms.Label
    Friend WithEvents _marginLabel14 As System.Windows.Forms.Label
    Friend WithEvents _marginLabel13 As System.Windows.Forms.Label
    Friend WithEvents _marginLabel12 As System.Windows.Forms.Label
    Friend WithEvents _landscapeRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _portraitRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _orientationLabel As System.Windows.Forms.Label
    Friend WithEvents _paperComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _paperLabel As System.Windows.Forms.Label
    Friend WithEvents _layoutTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _nextButton As System.Windows.Forms.Button
    Friend WithEvents _fixedSizeCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _printImage2PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _printImagePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents _dayWidthTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _splitCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _resizeFullCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _resizeLabel As System.Windows.Forms.Label
    Friend WithEvents _resizeWidthCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _optionsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents _mainTabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents _printerComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _fileNameLabel As System.Windows.Forms.Label
    Friend WithEvents _fileNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _openReportCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _browseButton As System.Windows.Forms.Button
    Friend WithEvents _saveFileDialog As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _showEmptyResourcesCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _progressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents _folderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents _daysPerImageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _datePickerEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents _datePickerStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents _daysLabel As System.Windows.Forms.Label
    Friend WithEvents _daysPerTextReportTextBox As System.Windows.Forms.TextBox
    Friend WithEvents _rangeThirdRadio As System.Windows.Forms.RadioButton
    Friend WithEvents _pictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents _saveReportButton As System.Windows.Forms.Button
    Friend WithEvents _filterFileButton As System.Windows.Forms.Button
    Friend WithEvents _useFilterSavedCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _splitByComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _splitByLabel As System.Windows.Forms.Label
    Friend WithEvents _splitBy2ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents _splitBy2Label As System.Windows.Forms.Label
    Friend WithEvents _filterImageButton As System.Windows.Forms.Button
    Friend WithEvents _useFilterSavedImageCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _useFilterImageCheck As System.Windows.Forms.CheckBox
    Friend WithEvents _openFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents _saveImageButton As System.Windows.Forms.Button
    Friend WithEvents _openButton As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. When disposing is False the
        ' call comes from finalization, those objects may already be collected, and so they are
        ' left alone.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call runs even when _components is Nothing; skipping it would leave the form's
        ' own window handle and resources unreleased.
        MyBase.Dispose(disposing)
    End Sub

#End Region

    ''' <summary>
    ''' Class-level Dim fields are Private. Date fields start at Date.MinValue, numeric fields at
    ''' zero, and String fields at Nothing until they are assigned.
    ''' </summary>
    Dim _anchorDate As Date
    ''' <summary>
    ''' Short holds only -32,768 through 32,767, so a day offset outside that range overflows.
    ''' </summary>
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

    ''' <summary>
    ''' This auto-implemented property has its own hidden backing field. It starts as False and is
    ''' separate from _busy.
    ''' </summary>
    Public Property IsBusy As Boolean

End Class
