' Stand-in for Microsoft.Office.Interop.Outlook (the Outlook host program's object model): an application
' whose session holds folders of mail, appointment and meeting items in memory for the life of the process.
' Only the members the program calls.

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
    End Enum

    Public Enum OlUserPropertyType
        olText = 1
    End Enum

    Public Enum OlImportance
        olImportanceLow = 0
        olImportanceNormal = 1
        olImportanceHigh = 2
    End Enum

    Public Enum OlMeetingStatus
        olNonMeeting = 0
        olMeeting = 1
        olMeetingCanceled = 5
    End Enum

    Public Enum OlBusyStatus
        olFree = 0
        olTentative = 1
        olBusy = 2
        olOutOfOffice = 3
    End Enum

    Public Class _Application

        ' one store shared by every Application of the process
        Private Shared _session As [NameSpace]

        Public ReadOnly Property Session As [NameSpace]
            Get
                If _session Is Nothing Then _session = New [NameSpace]
                Return _session
            End Get
        End Property

        Public Function CreateItem(ByVal ItemType As OlItemType) As Object
            Dim folder As MAPIFolder = Session.DefaultFolder(ItemType)
            Return folder.NewItem(ItemType)
        End Function

    End Class

    Public Class Application
        Inherits _Application
    End Class

    Public Class [NameSpace]

        Private _folders As New Folders(Nothing)

        Public Sub New()
            Dim store As MAPIFolder = _folders.Add("Personal Folders")
            store.Folders.Add("Inbox")
            store.Folders.Add("Sent Items")
            store.Folders.Add("Calendar").DefaultItemType = OlItemType.olAppointmentItem
        End Sub

        Public ReadOnly Property Folders As Folders
            Get
                Return _folders
            End Get
        End Property

        Friend Function DefaultFolder(ByVal ItemType As OlItemType) As MAPIFolder
            Return _folders(1).Folders(If(ItemType = OlItemType.olAppointmentItem, "Calendar", "Inbox"))
        End Function

        ' the folder picker: a list of the folder paths
        Public Function PickFolder() As MAPIFolder
            Dim all As New List(Of MAPIFolder)
            CollectFolders(_folders, all)
            Using frm As New Form, lst As New ListBox, ok As New Button
                frm.Text = "Select Folder"
                frm.Size = New Size(320, 300)
                frm.StartPosition = FormStartPosition.CenterScreen
                lst.Dock = DockStyle.Fill
                For Each f As MAPIFolder In all
                    lst.Items.Add(f.FolderPath)
                Next
                If lst.Items.Count > 0 Then lst.SelectedIndex = 0
                ok.Text = "OK"
                ok.Dock = DockStyle.Bottom
                ok.DialogResult = DialogResult.OK
                frm.Controls.Add(lst)
                frm.Controls.Add(ok)
                frm.AcceptButton = ok
                If frm.ShowDialog() = DialogResult.OK And lst.SelectedIndex >= 0 Then Return all(lst.SelectedIndex)
            End Using
            Return Nothing
        End Function

        Private Shared Sub CollectFolders(ByVal folders As Folders, ByVal all As List(Of MAPIFolder))
            For Each f As MAPIFolder In folders
                all.Add(f)
                CollectFolders(f.Folders, all)
            Next
        End Sub

    End Class

    Public Class Folders
        Implements IEnumerable

        Private _parent As MAPIFolder
        Private _list As New List(Of MAPIFolder)

        Friend Sub New(ByVal parent As MAPIFolder)
            _parent = parent
        End Sub

        ' by name or by 1-based position
        Default Public ReadOnly Property Item(ByVal Index As Object) As MAPIFolder
            Get
                If TypeOf Index Is String Then
                    For Each f As MAPIFolder In _list
                        If String.Compare(f.Name, CStr(Index), True) = 0 Then Return f
                    Next
                    Throw New System.Runtime.InteropServices.COMException("The operation failed. An object could not be found.")
                End If
                Return _list(CInt(Index) - 1)
            End Get
        End Property

        Public Function Add(ByVal Name As String) As MAPIFolder
            Dim f As New MAPIFolder(Name, _parent)
            _list.Add(f)
            Return f
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.ToArray().GetEnumerator()
        End Function

    End Class

    Public Class MAPIFolder

        Private _name As String
        Private _parent As MAPIFolder
        Private _folders As Folders
        Private _items As New List(Of Object)

        Public Property DefaultItemType As OlItemType = OlItemType.olMailItem

        Friend Sub New(ByVal name As String, ByVal parent As MAPIFolder)
            _name = name
            _parent = parent
            _folders = New Folders(Me)
            If parent IsNot Nothing Then DefaultItemType = parent.DefaultItemType
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property FolderPath As String
            Get
                If _parent Is Nothing Then Return "\\" & _name
                Return _parent.FolderPath & "\" & _name
            End Get
        End Property

        Public ReadOnly Property Folders As Folders
            Get
                Return _folders
            End Get
        End Property

        Public ReadOnly Property Items As Items
            Get
                Return New Items(Me, _items)
            End Get
        End Property

        Friend Function NewItem(ByVal ItemType As OlItemType) As OutlookItem
            Dim it As OutlookItem
            If ItemType = OlItemType.olAppointmentItem Then
                it = New AppointmentItem
            Else
                it = New MailItem
            End If
            it.Parent = Me
            Return it
        End Function

        Friend Sub Store(ByVal it As OutlookItem)
            If Not _items.Contains(it) Then _items.Add(it)
        End Sub

        Friend Sub Remove(ByVal it As OutlookItem)
            _items.Remove(it)
        End Sub

    End Class

    Public Class Items
        Implements IEnumerable

        Private _folder As MAPIFolder
        Private _list As List(Of Object)

        Friend Sub New(ByVal folder As MAPIFolder, ByVal list As List(Of Object))
            _folder = folder
            _list = list
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Object
            Get
                Return _list(CInt(Index) - 1)
            End Get
        End Property

        Public Function Add(ByVal Type As Object) As Object
            Return _folder.NewItem(CType(Type, OlItemType))
        End Function

        Public Function GetFirst() As Object
            If _list.Count = 0 Then Return Nothing
            Return _list(0)
        End Function

        ' a filter of [Property] op 'value' conditions joined by AND; other text filters nothing
        Public Function Restrict(ByVal Filter As String) As Items
            Dim conds As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches("" & Filter, "\[(\w+)\]\s*(>=|<=|<>|=|>|<)\s*'([^']*)'")
            Dim result As New List(Of Object)
            For Each it As Object In _list
                Dim keep As Boolean = True
                For Each m As System.Text.RegularExpressions.Match In conds
                    If Not Matches(it, m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value) Then keep = False : Exit For
                Next
                If keep Then result.Add(it)
            Next
            Return New Items(_folder, result)
        End Function

        Private Shared Function Matches(ByVal it As Object, ByVal prop As String, ByVal op As String, ByVal text As String) As Boolean
            Dim p As System.Reflection.PropertyInfo = it.GetType().GetProperty(prop)
            If p Is Nothing Then Return True
            Dim v As Object = p.GetValue(it, Nothing)
            Dim c As Integer
            If TypeOf v Is Date And IsDate(text) Then
                c = Date.Compare(CDate(v), CDate(text))
            Else
                c = String.Compare(Convert.ToString(v), text, True)
            End If
            Select Case op
                Case "=" : Return c = 0
                Case "<>" : Return c <> 0
                Case ">" : Return c > 0
                Case "<" : Return c < 0
                Case ">=" : Return c >= 0
                Case Else : Return c <= 0
            End Select
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.ToArray().GetEnumerator()
        End Function

    End Class

    Public Class UserProperty
        Public Property Name As String = ""
        Public Property Value As Object
    End Class

    Public Class UserProperties
        Implements IEnumerable

        Private _list As New List(Of UserProperty)

        Public Function Add(ByVal Name As String, ByVal Type As OlUserPropertyType, Optional ByVal AddToFolderFields As Object = Nothing, Optional ByVal DisplayFormat As Object = Nothing) As UserProperty
            For Each p As UserProperty In _list
                If p.Name = Name Then Return p
            Next
            Dim np As New UserProperty
            np.Name = Name
            _list.Add(np)
            Return np
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _list.ToArray().GetEnumerator()
        End Function

    End Class

    Public Class Attachment
        Friend Owner As Attachments
        Public Property FileName As String = ""
        Public Sub Delete()
            Owner.Remove(Me)
        End Sub
    End Class

    Public Class Attachments

        Private _list As New List(Of Attachment)

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Attachment
            Get
                Return _list(CInt(Index) - 1)
            End Get
        End Property

        Public Function Add(ByVal Source As Object) As Attachment
            Dim a As New Attachment
            a.Owner = Me
            a.FileName = System.IO.Path.GetFileName(Convert.ToString(Source))
            _list.Add(a)
            Return a
        End Function

        Friend Sub Remove(ByVal a As Attachment)
            _list.Remove(a)
        End Sub

    End Class

    Public Class Recipient
        Public Property Address As String = ""
    End Class

    Public Class Recipients

        Friend _list As New List(Of Recipient)

        Public ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal Index As Object) As Recipient
            Get
                Return _list(CInt(Index) - 1)
            End Get
        End Property

    End Class

    '****************************************************************
    ' Items
    '****************************************************************
    Public MustInherit Class OutlookItem

        Friend Parent As MAPIFolder

        Public Property Subject As String = ""
        Public Property Body As String = ""
        Public Property CreationTime As Date = Now
        Public Property LastModificationTime As Date = Now
        Public Property Categories As String = ""
        Public Property Importance As OlImportance = OlImportance.olImportanceNormal

        Private _userProperties As New UserProperties
        Private _attachments As New Attachments

        Public ReadOnly Property UserProperties As UserProperties
            Get
                Return _userProperties
            End Get
        End Property

        Public ReadOnly Property Attachments As Attachments
            Get
                Return _attachments
            End Get
        End Property

        Public Sub Save()
            LastModificationTime = Now
            If Parent IsNot Nothing Then Parent.Store(Me)
        End Sub

        Public Sub Delete()
            If Parent IsNot Nothing Then Parent.Remove(Me)
        End Sub

        ' the inspector window: a plain view of the item
        Public Sub Display(Optional ByVal Modal As Object = Nothing)
            MessageBox.Show(Body, Subject)
        End Sub

    End Class

    Public Class MailItem
        Inherits OutlookItem

        Public Property [To] As String = ""
        Public Property BCC As String = ""
        Public Property HTMLBody As String = ""
        Public Property UnRead As Boolean
        Public Property SentOn As Date = Date.MinValue
        Public Property SenderName As String = Environment.UserName
        Public Property SenderEmailType As String = "SMTP"
        Public Property SenderEmailAddress As String = ""

        ' sending files the mail under Sent Items
        Public Sub Send()
            SentOn = Now
            Parent = New Application().Session.Folders(1).Folders("Sent Items")
            Save()
        End Sub

    End Class

    Public Class AppointmentItem
        Inherits OutlookItem

        Public Property Start As Date = Now
        Public Property [End] As Date = Now
        Public Property Location As String = ""
        Public Property Organizer As String = Environment.UserName
        Public Property OptionalAttendees As String = ""
        Public Property BusyStatus As OlBusyStatus = OlBusyStatus.olBusy
        Public Property MeetingStatus As OlMeetingStatus = OlMeetingStatus.olNonMeeting

    End Class

    Public Class MeetingItem
        Inherits OutlookItem

        Private _recipients As New Recipients

        Public Property SentOn As Date = Date.MinValue
        Public Property SenderName As String = ""
        Public Property SenderEmailType As String = "SMTP"
        Public Property SenderEmailAddress As String = ""

        Public ReadOnly Property Recipients As Recipients
            Get
                Return _recipients
            End Get
        End Property

    End Class

End Namespace
