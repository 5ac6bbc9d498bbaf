Partial Public Class MainForm3
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        InitializeComponent()
        FillInDataGridSchedule()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ColumnTwo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnThree As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnFour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PrimaryButton As System.Windows.Forms.Button
    Friend WithEvents ScanProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents MainTabs As System.Windows.Forms.TabControl
    Friend WithEvents FirstTab As System.Windows.Forms.TabPage
    Friend WithEvents SecondTab As System.Windows.Forms.TabPage
    Friend WithEvents SummaryGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HelpButton As System.Windows.Forms.Button
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ColumnFive As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnSix As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnSeven As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnEight As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnNine As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnTen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnEleven As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents ThirdTab As System.Windows.Forms.TabPage
    Friend WithEvents FilterGroup As System.Windows.Forms.GroupBox
    Friend WithEvents HelpLink As System.Windows.Forms.LinkLabel
    Friend WithEvents FilterGrid As System.Windows.Forms.DataGridView
    Friend WithEvents NameColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents PollTimer As System.Windows.Forms.Timer

#End Region

    '*************************************************************************************************
    'The mailing queue and the send options.
    '*************************************************************************************************

    ''' <summary>The queued mailings, read by FillInDataGridSchedule.</summary>
    Private MailingData As DataSet

    ''' <summary>"True" sends without the address limit and attachment rules.</summary>
    Public Property SendMode As String = ""
    ''' <summary>"True" sends through Outlook instead of SMTP.</summary>
    Public Property OverrideAddress As String = ""
    ''' <summary>A copy of every mailing goes to this address when the setting asks for it.</summary>
    Public Property BccAddress As String = ""
    ''' <summary>The addresses of the mailing, separated by |.</summary>
    Public Property AddressList As String = ""

    ''' <summary>Reads the queued mailings and lists them.</summary>
    Private Sub FillInDataGridSchedule()
        Try
            MailingData = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 57723), Nothing, True, False, False, False)
            RecordsGrid.Rows.Clear()
            For Each row As DataRow In MailingData.Tables(0).Rows
                Dim values(RecordsGrid.Columns.Count - 1) As Object
                For i As Integer = 0 To Math.Min(values.Length, row.ItemArray.Length) - 1
                    values(i) = row.ItemArray(i)
                Next
                RecordsGrid.Rows.Add(values)
            Next
            SecondaryButton.Enabled = MailingData.Tables(0).Rows.Count > 0
            DeleteButton.Enabled = MailingData.Tables(0).Rows.Count > 0
        Catch ex As Exception
            MsgBox("Error loading the mailing list: " & Err.Description)
        End Try
    End Sub

    ''' <summary>False when the mailing has more addresses than the licence allows.</summary>
    Private Function sSpecialCheck(ByVal addresses As String) As Boolean
        If AppSettings.PageNumber >= 100 Then Return True
        Return addresses.Split(","c).GetUpperBound(0) < AppSettings.PageNumber * 3
    End Function

End Class
