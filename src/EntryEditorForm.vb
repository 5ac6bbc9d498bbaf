''' <summary>
''' One linked entry of an appointment (ParentId -1) or a resource (ParentId -2): a file, a folder,
''' a web page, a note or a template, kept in EA_ATTACHMENTS with the owner's id (FileNumber).
''' EntryId above 0 is an existing entry; a negative EntryId starts a new entry of one kind
''' (-2 file, -1 folder, -7 web page, -3 note, -6 and -5 template). Setting EntryId to 0 after
''' ChooseSource makes SaveEntry remove the entry that was read.
''' </summary>
Public Class EntryEditorForm

    Private m_EntryId As Integer
    Private m_ParentId As Integer
    Private m_FileNumber As Integer
    Private m_FilePath As String = ""
    Private m_Saved As Boolean
    Private m_Locked As Boolean
    Private m_EntryData As DataSet

    Public Sub New()
        InitializeComponent()
        SetCaptions()
    End Sub

    Public Property EntryId() As Integer
        Get
            Return m_EntryId
        End Get
        Set(ByVal Value As Integer)
            m_EntryId = Value
            Select Case Value
                Case -2 : TypeCombo.SelectedIndex = 0
                Case -1 : TypeCombo.SelectedIndex = 1
                Case -7 : TypeCombo.SelectedIndex = 2
                Case -3 : TypeCombo.SelectedIndex = 3
                Case -6, -5 : TypeCombo.SelectedIndex = 4
            End Select
        End Set
    End Property

    Public Property ParentId() As Integer
        Get
            Return m_ParentId
        End Get
        Set(ByVal Value As Integer)
            m_ParentId = Value
        End Set
    End Property

    Public Property FileNumber() As Integer
        Get
            Return m_FileNumber
        End Get
        Set(ByVal Value As Integer)
            m_FileNumber = Value
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return m_FilePath
        End Get
        Set(ByVal Value As String)
            m_FilePath = Value
        End Set
    End Property

    Public ReadOnly Property IsSaved() As Boolean
        Get
            Return m_Saved
        End Get
    End Property

    Public Property Locked() As Boolean
        Get
            Return m_Locked
        End Get
        Set(ByVal Value As Boolean)
            m_Locked = Value
        End Set
    End Property

    Private Sub SetCaptions()
        CloseButton.Text = AppSettings.FormatText("cmd_close", CloseButton.Text, "", "", "")
        SaveButton.Text = AppSettings.FormatText("cmd_save", SaveButton.Text, "", "", "")
        OpenButton.Text = AppSettings.FormatText("cmd_open", OpenButton.Text, "", "", "")
        Me.Text = AppSettings.FormatText("cap_item", Me.Text, "", "", "")
    End Sub

    Private Sub Entry_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ChooseSource()
        NameBox.Text = m_FilePath
        NameBox.ReadOnly = m_Locked
        TypeCombo.Enabled = Not m_Locked And m_EntryId < 0
        BrowseButton.Enabled = Not m_Locked
        SaveButton.Enabled = False
    End Sub

    ''' <summary>
    ''' An existing entry is read; a new file, folder or template entry asks for its source (unless
    ''' FilePath is set already) and is written as soon as it has one.
    ''' </summary>
    Public Sub ChooseSource()
        If m_EntryId > 0 Then
            m_EntryData = JallaTo.modSQL.SQL_Read_DataSet("SELECT EAID, EARecID, EARecType, EAType, EAPath FROM EA_ATTACHMENTS", Nothing, False, False, False, False)
            If m_EntryData.Tables.Count > 0 Then
                For Each otherRow As DataRow In m_EntryData.Tables(0).Select("EAID <> " & CStr(m_EntryId))
                    m_EntryData.Tables(0).Rows.Remove(otherRow)
                Next
            End If
            If m_EntryData.Tables.Count > 0 AndAlso m_EntryData.Tables(0).Rows.Count > 0 Then
                Dim row As DataRow = m_EntryData.Tables(0).Rows(0)
                TypeCombo.SelectedIndex = CInt(Val(Convert.ToString(row("EAType"))))
                m_FilePath = Convert.ToString(row("EAPath"))
                NameBox.Text = m_FilePath
            End If
        ElseIf m_EntryId < 0 Then
            If Len(m_FilePath) = 0 Then BrowseSource()
            If Len(m_FilePath) > 0 Then SaveEntry()
        End If
    End Sub

    Private Sub BrowseSource()
        Select Case TypeCombo.SelectedIndex
            Case 0, 4
                Dim fileDialog As New OpenFileDialog
                If fileDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then m_FilePath = fileDialog.FileName
                fileDialog.Dispose()
            Case 1
                Dim folderDialog As New FolderBrowserDialog
                If folderDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then m_FilePath = folderDialog.SelectedPath
                folderDialog.Dispose()
        End Select
    End Sub

    Public Sub SaveEntry()
        If m_Locked Then Exit Sub
        Try
            If m_EntryId = 0 Then
                If m_EntryData Is Nothing OrElse m_EntryData.Tables(0).Rows.Count = 0 Then Exit Sub
                m_EntryData.Tables(0).Rows(0).Delete()
            ElseIf m_EntryId > 0 Then
                If m_EntryData Is Nothing OrElse m_EntryData.Tables(0).Rows.Count = 0 Then Exit Sub
                m_EntryData.Tables(0).Rows(0)("EAType") = TypeCombo.SelectedIndex
                m_EntryData.Tables(0).Rows(0)("EAPath") = m_FilePath
            Else
                Dim newEntryId As Integer = JallaTo.modSQL.SQL_Get_NextID(1, 0, 0)
                If newEntryId <= 0 Then
                    MsgBox(AppSettings.FormatText("msg_invalid_item", "", "", "", ""), MsgBoxStyle.Critical)
                    Exit Sub
                End If
                m_EntryData = JallaTo.modSQL.SQL_Read_DataSet("SELECT EAID, EARecID, EARecType, EAType, EAPath FROM EA_ATTACHMENTS WHERE EAID = 0", Nothing, False, False, False, False)
                Dim newRow As DataRow = m_EntryData.Tables(0).NewRow()
                newRow("EAID") = newEntryId
                newRow("EARecID") = m_FileNumber
                newRow("EARecType") = m_ParentId
                newRow("EAType") = TypeCombo.SelectedIndex
                newRow("EAPath") = m_FilePath
                m_EntryData.Tables(0).Rows.Add(newRow)
                m_EntryId = newEntryId
            End If
            If JallaTo.modSQL.SQL_Write_DataSet("EA_ATTACHMENTS", "", Nothing, m_EntryData, False) Then
                m_EntryData.AcceptChanges()
                SaveButton.Enabled = False
                m_Saved = True
            End If
        Catch ex As Exception
            MsgBox(AppSettings.FormatText("msg_save_changes", "", "", "", "") & Err.Description, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entry: the file, folder or web page with the program the system has for it; a note
    ''' is shown.
    ''' </summary>
    Public Sub OpenOutput()
        If Len(m_FilePath) = 0 Then Exit Sub
        If TypeCombo.SelectedIndex = 3 Then
            MsgBox(m_FilePath, MsgBoxStyle.Information)
        Else
            Try
                Process.Start(m_FilePath)
            Catch ex As Exception
                MsgBox(m_FilePath & ": " & Err.Description, MsgBoxStyle.Exclamation)
            End Try
        End If
    End Sub

    Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        BrowseSource()
        NameBox.Text = m_FilePath
    End Sub

    Private Sub cmdOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenButton.Click
        OpenOutput()
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        SaveEntry()
        TypeCombo.Enabled = False
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub Entry_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameBox.TextChanged, TypeCombo.SelectedIndexChanged
        m_FilePath = NameBox.Text
        SaveButton.Enabled = Not m_Locked And Len(m_FilePath) > 0
    End Sub

End Class
