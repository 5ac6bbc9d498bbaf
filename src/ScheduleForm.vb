' Connects a Windows form to Outlook through COM interop. It reads items from configured Outlook
' folders, tags them with a custom text user property, and lists or deletes them by that tag. It
' also keeps calendar appointments in step with schedule records held in a database. Almost every
' public method starts its own Outlook.Application, walks a '/'-separated folder path from the
' session's top-level stores downward, narrows the folder's Items with Restrict and then loops
' with 1-based indexes. BuildItemRows writes the tag that GetItemDetails and DeleteItemsById later
' match on, so it has to have run for those lookups to find anything. SyncSchedule pulls
' appointments into schedule entries, ProcessScheduleRow pushes one schedule row out to
' appointments, and both read the same pipe-delimited config file and cap its line count using
' GetLicenseCount.
Option Explicit On
Imports Microsoft.Office.Interop

''' <summary>
''' The form mostly serves as a progress window for long Outlook work. Most of its public methods
''' report failures in message boxes and return an empty, False or Nothing result rather than
''' throwing.
''' </summary>
Public Class ScheduleForm
    ''' <summary>
    ''' Manual-run flag, set by UpdateManualRunFlag. When True, SyncSchedule forces add-new on and,
    ''' with confirmation enabled, always opens the entry dialog instead of saving silently.
    ''' </summary>
    Private cAbortMonitor As Boolean = False
    ''' <summary>
    ''' Pipe-delimited list of sender or organizer text, read once when the form is constructed.
    ''' BuildItemRows searches it for '|value|', so each entry must sit between pipes. If the file
    ''' is missing, construction itself throws.
    ''' </summary>
    Private cNoMeetingsText As String = IO.File.ReadAllText(AppSettings.AppDataDirectory & "\JallaTo Reference files\MonitorNoMeetings.txt")
    ''' <summary>
    ''' Outlook folder path from the INI, with segments separated by '/' and a top-level store as
    ''' the first segment. GetItemDetails, DeleteItemsById and BuildItemRows all share it.
    ''' </summary>
    Private cFileMonitor As String = AppSettings.IniValue("JallaTo", "Filename")

    ''' <summary>
    ''' The field initializers above run before this body, so the config file read and the INI read
    ''' both happen at construction.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Counts the items in the folder named by PST that pass the StringDecoder filter. It returns
    ''' 'Count:' &amp; n &amp; ':[:' &amp; PST followed by a decoded suffix. For example, PST
    ''' 'Store/Inbox' with 3 matches gives text beginning 'Count:3:[:Store/Inbox'. Any failure shows
    ''' a message and returns an empty string.
    ''' </summary>
    Public Function GetFolderSummary(ByVal PST As String) As String
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim olApp As Outlook._Application = Nothing
            Try
                olApp = New Outlook.Application
            Catch ex As Exception
                MsgBox("Error getting APPLICATION object" & Err.Description)
            End Try
            ' Every Outlook object below comes from this session. If the application could not be
            ' created, the next access throws and the outer Catch handles it.
            Dim olNs As Outlook.NameSpace = olApp.Session
            Dim MyFolder As Outlook.MAPIFolder = Nothing
            Try
                ' Walks the path one level at a time. 'Store/Calendar/Team' resolves to
                ' Folders('Store'), then its 'Calendar' subfolder, then 'Team'. A bad segment
                ' raises error 999, which the outer Catch turns into a message and an empty
                ' result.
                Dim FolderArray() As String = PST.Split("/"c)
                MyFolder = olNs.Folders(FolderArray(0))
                For i As Integer = 1 To FolderArray.GetUpperBound(0)
                    MyFolder = MyFolder.Folders(FolderArray(i))
                Next
            Catch ex As Exception
                Err.Raise(999, , "Error setting Default folder")
            End Try
            ' Restrict returns a filtered view, so Count reflects only the items matching the
            ' decoded filter, not the whole folder.
            Dim openItems As Outlook.Items = MyFolder.Items.Restrict(StringDecoder.DecodeString("", 58164))
            Me.Cursor = Cursors.Default
            Return "Count:" & openItems.Count & ":[:" & PST & StringDecoder.DecodeString("", 62043)
        Catch ex As Exception
            MsgBox("Error Getting the correct outlook folder.  -" & Err.Description)
            Me.Cursor = Cursors.Default
        End Try
        ' Reached only after an error, because the success path returns above.
        Return ""
    End Function

    ''' <summary>
    ''' Returns the value of the custom text user property on the item at 1-based index BookingLine.
    ''' It returns an empty string when the item has no such property or is not a mail, appointment
    ''' or meeting item. The three branches differ only in the cast, because each interop item type
    ''' exposes its own UserProperties. This is the tag the Mark helpers write and the lookup
    ''' methods compare against.
    ''' </summary>
    Private Function GetSchedulerField(ByVal openItems As Outlook.Items, ByVal BookingLine As Integer) As String
        Dim FirstName As String = ""
        If TypeOf (openItems(BookingLine)) Is Outlook.MailItem Then
            Dim objMail As Outlook.MailItem = openItems(BookingLine)
            For Each prop As Outlook.UserProperty In objMail.UserProperties
                ' The name comparison is exact and case-sensitive under the default binary
                ' comparison, and the first matching property wins.
                If prop.Name = "JallaTo" Then
                    FirstName = prop.Value.ToString
                    Exit For
                End If
            Next
        ElseIf TypeOf (openItems(BookingLine)) Is Outlook.AppointmentItem Then
            Dim objMail As Outlook.AppointmentItem = openItems(BookingLine)
            For Each prop As Outlook.UserProperty In objMail.UserProperties
                If prop.Name = "JallaTo" Then
                    FirstName = prop.Value.ToString
                    Exit For
                End If
            Next
        ElseIf TypeOf (openItems(BookingLine)) Is Outlook.MeetingItem Then
            Dim objMail As Outlook.MeetingItem = openItems(BookingLine)
            For Each prop As Outlook.UserProperty In objMail.UserProperties
                If prop.Name = "JallaTo" Then
                    FirstName = prop.Value.ToString
                    Exit For
                End If
            Next
        End If
        Return FirstName
    End Function

    ''' <summary>
    ''' Finds the first item in the monitored folder whose tag equals EntryName exactly and formats
    ''' that item's headers and body as text. An empty EntryName returns an empty string at once
    ''' without starting Outlook. When nothing matches, or after an error, the result is the empty
    ''' string it began with.
    ''' </summary>
    Public Function GetItemDetails(ByVal EntryName As String) As String
        Dim ReturnString As String = ""
        Try
            If EntryName = "" Then Return ReturnString
            Dim Counter As Integer
            Me.Cursor = Cursors.WaitCursor
            Dim olApp As Outlook._Application = Nothing
            Try
                olApp = New Outlook.Application
            Catch ex As Exception
                MsgBox("Error getting APPLICATION object" & Err.Description)
            End Try
            Dim olNs As Outlook.NameSpace = olApp.Session
            Dim MyFolder As Outlook.MAPIFolder = Nothing
            Try
                ' Same folder walk as GetFolderSummary, but starting from the configured
                ' cFileMonitor path.
                Dim FolderArray() As String = cFileMonitor.Split("/"c)
                MyFolder = olNs.Folders(FolderArray(0))
                For i As Integer = 1 To FolderArray.GetUpperBound(0)
                    MyFolder = MyFolder.Folders(FolderArray(i))
                Next
            Catch ex As Exception
                Err.Raise(999, , "Error setting Default folder")
            End Try
            ' Uses the same decoded filter as BuildItemRows and DeleteItemsById, so all three see
            ' the same set of items and the same index order.
            Dim openItems As Outlook.Items = MyFolder.Items.Restrict(StringDecoder.DecodeString("", 58164))
            ' Indexes run from 1 to Count because Outlook collections are 1-based.
            If openItems.Count > 0 Then
                For Counter = 1 To openItems.Count
                    ' The tag is re-read for every item, so the cost grows with folder size. The
                    ' first match ends the search by returning from inside the loop.
                    If GetSchedulerField(openItems, Counter) = EntryName Then
                        If TypeOf (openItems(Counter)) Is Outlook.MailItem Then
                            Dim objMail As Outlook.MailItem = openItems(Counter)
                            ReturnString = ""
                            ReturnString = ReturnString & vbCrLf
                            ReturnString = ReturnString & "Sent" & ": " & objMail.SentOn.ToString & vbCrLf
                            ReturnString = ReturnString & "From" & ": " & objMail.SenderName & vbCrLf
                            ReturnString = ReturnString & "Sender Type" & ": " & objMail.SenderEmailType & vbCrLf
                            ReturnString = ReturnString & "Email Address" & ": " & objMail.SenderEmailAddress & vbCrLf
                            ReturnString = ReturnString & "To" & ": " & objMail.To & vbCrLf
                            ReturnString = ReturnString & "Subject" & ": " & objMail.Subject & vbCrLf
                            ReturnString = ReturnString & vbCrLf & objMail.Body & vbCrLf
                        ElseIf TypeOf (openItems(Counter)) Is Outlook.AppointmentItem Then
                            Dim objMail As Outlook.AppointmentItem = openItems(Counter)
                            ReturnString = vbCrLf
                            ReturnString = ReturnString & vbCrLf
                            ReturnString = ReturnString & objMail.CreationTime.ToString & vbCrLf
                            ReturnString = ReturnString & objMail.Organizer & vbCrLf
                            ReturnString = ReturnString & vbCrLf
                            ReturnString = ReturnString & "Subject" & ": " & objMail.Subject & vbCrLf
                            ReturnString = ReturnString & vbCrLf & objMail.Body & vbCrLf
                        ElseIf TypeOf (openItems(Counter)) Is Outlook.MeetingItem Then
                            Dim objMail As Outlook.MeetingItem = openItems(Counter)
                            ReturnString = ""
                            ReturnString = ReturnString & vbCrLf
                            ReturnString = ReturnString & "Sent" & ": " & objMail.SentOn.ToString & vbCrLf
                            ReturnString = ReturnString & "From" & ": " & objMail.SenderName & vbCrLf
                            ReturnString = ReturnString & "Sender Type" & ": " & objMail.SenderEmailType & vbCrLf
                            ReturnString = ReturnString & "Email Address" & ": " & objMail.SenderEmailAddress & vbCrLf
                            ReturnString = ReturnString & "Sender Type" & ": " & objMail.SenderEmailType & vbCrLf
                            ReturnString = ReturnString & "From" & ": " & objMail.SenderName & vbCrLf
                            ReturnString = ReturnString & "Subject" & ": " & objMail.Subject & vbCrLf
                            ReturnString = ReturnString & "Body" & ": " & objMail.Body & vbCrLf
                        Else
                            MsgBox("Please be patient. The Other find routine will find the email.")
                        End If
                        Me.Cursor = Cursors.Default
                        Return ReturnString
                    End If
                Next
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox("Error getting the Meeting Body.  -" & Err.Description)
        End Try
        Me.Cursor = Cursors.Default
        Return ReturnString
    End Function

    ''' <summary>
    ''' Deletes every item in the monitored folder whose tag, read as a Long, is in ItemIds, and
    ''' returns True once the scan finishes. ArrayList.Contains compares boxed values with Equals,
    ''' so ItemIds must hold Long values. A boxed Integer 42 is not equal to the Long 42 that CLng
    ''' produces.
    ''' </summary>
    Public Function DeleteItemsById(ByVal ItemIds As ArrayList) As Boolean
        Dim Counter As Integer
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim olApp As Outlook._Application = Nothing
            Try
                olApp = New Outlook.Application
            Catch ex As Exception
                MsgBox("Error getting APPLICATION object" & Err.Description)
            End Try
            Dim olNs As Outlook.NameSpace = olApp.Session
            Dim MyFolder As Outlook.MAPIFolder = Nothing
            Try
                ' Same folder walk as the other lookups. A bad segment raises error 999, which
                ' ends in the outer Catch and returns False.
                Dim FolderArray() As String = cFileMonitor.Split("/"c)
                MyFolder = olNs.Folders(FolderArray(0))
                For i As Integer = 1 To FolderArray.GetUpperBound(0)
                    MyFolder = MyFolder.Folders(FolderArray(i))
                Next
            Catch ex As Exception
                Err.Raise(999, , "Error setting Default folder")
            End Try
            Dim openItems As Outlook.Items = MyFolder.Items.Restrict(StringDecoder.DecodeString("", 58164))
            Counter = 1
            If openItems.Count > 0 Then
                ' Count is re-read on every pass, and the index advances only when nothing was
                ' deleted. This relies on a delete removing the item from this collection so that
                ' the next item moves into the same index. Example: deleting item 2 of 4 leaves
                ' Counter at 2 and Count at 3.
                While Counter <= openItems.Count
                    Dim Deleted As Boolean = False
                    Try
                        ' An empty or non-numeric tag makes CLng throw. The empty Catch treats
                        ' that item as not deleted, and the scan moves past it.
                        If ItemIds.Contains(CLng(GetSchedulerField(openItems, Counter))) Then
                            If TypeOf (openItems(Counter)) Is Outlook.MailItem Then
                                Dim objMail As Outlook.MailItem = openItems(Counter)
                                objMail.Delete()
                                Deleted = True
                            ElseIf TypeOf (openItems(Counter)) Is Outlook.AppointmentItem Then
                                Dim objMail As Outlook.AppointmentItem = openItems(Counter)
                                objMail.Delete()
                                Deleted = True
                            ElseIf TypeOf (openItems(Counter)) Is Outlook.MeetingItem Then
                                Dim objMail As Outlook.MeetingItem = openItems(Counter)
                                objMail.Delete()
                                Deleted = True
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                    If Not Deleted Then Counter = Counter + 1
                End While
            End If
            ' Clearing the references lets the interop wrappers become collectable. No explicit
            ' COM release is done in this method.
            olApp = Nothing
            olNs = Nothing
            MyFolder = Nothing
            openItems = Nothing
            Me.Cursor = Cursors.Default
            ' True means the scan completed, not that any item was actually deleted.
            Return True
        Catch ex As Exception
            MsgBox("Error Deleting Email Account.  -" & Err.Description)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Scans the monitored folder, gives each item a tag if it lacks one, and returns a grid with
    ''' one row per item. Column 0 is left empty, column 1 holds the tag, 2 the sent or created
    ''' time, 3 the sender or organizer, 4 the recipients and 5 the subject indented by four spaces.
    ''' With DoPicking True, items whose sender or organizer appears in cNoMeetingsText are written
    ''' to a Blocked text file instead of being tagged or listed.
    ''' </summary>
    Public Function BuildItemRows(ByVal DoPicking As Boolean, ByVal strUnused As String) As String(,)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim olApp As Outlook._Application = Nothing
            Try
                olApp = New Outlook.Application
            Catch ex As Exception
                MsgBox("Error getting APPLICATION object" & Err.Description)
            End Try
            Dim olNs As Outlook.NameSpace = olApp.Session
            Dim MyFolder As Outlook.MAPIFolder = Nothing
            Try
                ' Same folder walk as the other lookups. A failure raises error 999, which reaches
                ' the outer Catch and makes the method return Nothing.
                Dim FolderArray() As String = cFileMonitor.Split("/"c)
                MyFolder = olNs.Folders(FolderArray(0))
                For i As Integer = 1 To FolderArray.GetUpperBound(0)
                    MyFolder = MyFolder.Folders(FolderArray(i))
                Next
            Catch ex As Exception
                Err.Raise(999, , "Error setting Default folder")
            End Try
            Dim openItems As Outlook.Items = MyFolder.Items.Restrict(StringDecoder.DecodeString("", 58164))

            ' One timestamp is taken for the whole scan, so every tag generated in a single call
            ' shares the same 14-digit prefix.
            Dim strToday As String = Now.ToString("yyyyMMddHHmmss")

            ' VB array bounds are inclusive, so this allocates Count+1 rows by 6 columns. Row 0
            ' stays empty to line up with the 1-based item index, and rows for blocked or
            ' unsupported items stay Nothing.
            Dim ArrayMonitor As String(,) = New String(openItems.Count, 5) {}
            Dim strEmail As String = ""
            Dim strFirstName As String = ""
            If openItems.Count > 0 Then
                For Counter As Integer = 1 To openItems.Count
                    strFirstName = GetSchedulerField(openItems, Counter)
                    ' A tag of zero or one character counts as missing. The replacement keeps the
                    ' last five characters of 'NoName' & Counter: Counter 7 gives 'NoName7',
                    ' trimmed to 'Name7', and Counter 123 gives 'me123'. With the timestamp
                    ' prefix, every generated tag in a call is distinct while Counter stays below
                    ' 100000.
                    If Len(strFirstName) <= 1 Then
                        strFirstName = "NoName" & Counter
                        strFirstName = strFirstName.Substring(Len(strFirstName) - 5, 5)
                        strFirstName = strToday & strFirstName
                    End If
                    If TypeOf (openItems(Counter)) Is Outlook.MailItem Then
                        Dim objMail As Outlook.MailItem = openItems(Counter)

                        If DoPicking And cNoMeetingsText.Contains("|" & objMail.SenderEmailAddress & "|") Then
                            strEmail = vbCrLf
                            strEmail = strEmail & "Sent" & ": " & objMail.SentOn.ToString & vbCrLf
                            strEmail = strEmail & "Sender Email Address (not the CC/TO address)" & ": " & objMail.SenderEmailAddress & vbCrLf
                            strEmail = strEmail & "Subject" & ": " & objMail.Subject & vbCrLf
                            strEmail = strEmail & "Body" & ": " & objMail.Body & vbCrLf
                            strEmail = strEmail & vbCrLf

                            ' The file name is the Blocked prefix plus the tag. WriteAllText
                            ' replaces any existing file, so a later item with the same tag
                            ' overwrites the earlier one.
                            IO.File.WriteAllText(AppSettings.AppDataDirectory & "\Blocked" & strFirstName & ".txt", strEmail)
                        Else
                            ' The tag is saved onto the item before the row is filled. Because the
                            ' mail helper keeps any existing tag longer than one character, column
                            ' 1 still equals the value later lookups will match.
                            MarkEmailJallaTo(objMail, strFirstName)

                            ArrayMonitor(Counter, 0) = ""
                            ArrayMonitor(Counter, 1) = strFirstName 'numbered
                            ArrayMonitor(Counter, 2) = objMail.SentOn.ToString 'Sent On
                            ArrayMonitor(Counter, 3) = objMail.SenderEmailAddress 'Sender Email 
                            ArrayMonitor(Counter, 4) = objMail.To 'Recipients
                            ArrayMonitor(Counter, 5) = "    " & objMail.Subject 'Subject
                        End If

                    ElseIf TypeOf (openItems(Counter)) Is Outlook.AppointmentItem Then
                        Dim objMail As Outlook.AppointmentItem = openItems(Counter)

                        ' Appointments are checked against their Organizer text rather than a
                        ' sender address, so the block list must contain that form of the name for
                        ' them.
                        If DoPicking And cNoMeetingsText.Contains("|" & objMail.Organizer & "|") Then
                            strEmail = vbCrLf
                            strEmail = strEmail & "Subject" & ": " & objMail.Subject & vbCrLf
                            strEmail = strEmail & "Body" & ": " & objMail.Body & vbCrLf

                            IO.File.WriteAllText(AppSettings.AppDataDirectory & "\Blocked" & strFirstName & ".txt", strEmail)
                        Else
                            MarkApptJallaTo(objMail, strFirstName)

                            ArrayMonitor(Counter, 0) = ""
                            ArrayMonitor(Counter, 1) = strFirstName
                            ' Appointments have no sent time, so creation time fills column 2 and
                            ' the recipients column stays empty.
                            ArrayMonitor(Counter, 2) = objMail.CreationTime.ToString

                            ArrayMonitor(Counter, 3) = objMail.Organizer 'Appointment organizer
                            ArrayMonitor(Counter, 4) = ""
                            ArrayMonitor(Counter, 5) = "    " & objMail.Subject

                        End If
                    ElseIf TypeOf (openItems(Counter)) Is Outlook.MeetingItem Then
                        Dim objMail As Outlook.MeetingItem = openItems(Counter)

                        If DoPicking And cNoMeetingsText.Contains("|" & objMail.SenderEmailAddress & "|") Then
                            strEmail = vbCrLf
                            strEmail = strEmail & "Sent" & ": " & objMail.SentOn.ToString & vbCrLf
                            strEmail = strEmail & "Sender Email Address (not the CC/TO address)" & ": " & objMail.SenderEmailAddress & vbCrLf
                            strEmail = strEmail & "Subject" & ": " & objMail.Subject & vbCrLf
                            strEmail = strEmail & "Body" & ": " & objMail.Body & vbCrLf

                            IO.File.WriteAllText(AppSettings.AppDataDirectory & "\Blocked" & strFirstName & ".txt", strEmail)
                        Else
                            MarkMeetingJallaTo(objMail, strFirstName)

                            ArrayMonitor(Counter, 0) = ""
                            ArrayMonitor(Counter, 1) = strFirstName
                            ArrayMonitor(Counter, 2) = objMail.SentOn.ToString
                            ArrayMonitor(Counter, 3) = objMail.SenderEmailAddress
                            ArrayMonitor(Counter, 4) = ""
                            ' For meeting items only the first recipient's address is listed. With
                            ' no recipients, column 4 stays empty.
                            If objMail.Recipients.Count >= 1 Then
                                Dim objRecipientInList As Outlook.Recipient = objMail.Recipients.Item(1)
                                ArrayMonitor(Counter, 4) = objRecipientInList.Address
                            End If
                            ArrayMonitor(Counter, 5) = "    " & objMail.Subject
                        End If
                    Else
                        ' Any other item type produces one message per item and leaves its row
                        ' Nothing.
                        MsgBox("Please be patient. The Other find routine will find the email.")
                    End If
                Next
            End If
            Me.Cursor = Cursors.Default
            olApp = Nothing
            olNs = Nothing
            MyFolder = Nothing
            openItems = Nothing
            ' Callers have to skip rows whose column 1 is Nothing: row 0, plus any blocked or
            ' unsupported item.
            Return ArrayMonitor
        Catch ex As Exception
            MsgBox("Error getting the Meeting Body.  -" & Err.Description)
            Me.Cursor = Cursors.Default
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds the custom text user property to a mail item. It writes FirstName only when the current
    ''' value is Nothing or at most one character long, so an existing tag is kept; the meeting and
    ''' appointment helpers below always overwrite. The item is saved so the tag persists, and the
    ''' property wrappers are released in Finally whether or not the save worked.
    ''' </summary>
    Private Sub MarkEmailJallaTo(ByVal objMail As Outlook.MailItem, ByVal FirstName As String)
        Dim UserProps As Outlook.UserProperties = Nothing
        Dim UserProp As Outlook.UserProperty = Nothing
        Try
            UserProps = objMail.UserProperties
            ' AddToFolderFields is False, so the field is stored on this item only and is not
            ' added to the folder's field list.
            UserProp = UserProps.Add("JallaTo", Outlook.OlUserPropertyType.olText, False, 1)
            'Set the value for the user-defined field.
            If UserProp.Value Is Nothing Then
                UserProp.Value = FirstName
            ElseIf Len(UserProp.Value) <= 1 Then
                UserProp.Value = FirstName
            End If

            objMail.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not IsNothing(UserProp) Then
                ' The item itself belongs to the caller and is not released here; only the
                ' property objects obtained in this method are released.
                System.Runtime.InteropServices.Marshal.ReleaseComObject(UserProp)
            End If
            If Not IsNothing(UserProps) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(UserProps)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as the mail version, except that FirstName always replaces whatever value the
    ''' property held.
    ''' </summary>
    Private Sub MarkMeetingJallaTo(ByVal objMail As Outlook.MeetingItem, ByVal FirstName As String)
        Dim UserProps As Outlook.UserProperties = Nothing
        Dim UserProp As Outlook.UserProperty = Nothing
        Try
            UserProps = objMail.UserProperties
            UserProp = UserProps.Add("JallaTo", Outlook.OlUserPropertyType.olText, False, 1)
            'Set the value for the user-defined field.
            UserProp.Value = FirstName

            objMail.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not IsNothing(UserProp) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(UserProp)
            End If
            If Not IsNothing(UserProps) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(UserProps)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same steps for appointments, again always overwriting the property value and saving the
    ''' item.
    ''' </summary>
    Private Sub MarkApptJallaTo(ByVal objMail As Outlook.AppointmentItem, ByVal FirstName As String)
        Dim UserProps As Outlook.UserProperties = Nothing
        Dim UserProp As Outlook.UserProperty = Nothing
        Try
            UserProps = objMail.UserProperties
            UserProp = UserProps.Add("JallaTo", Outlook.OlUserPropertyType.olText, False, 1)
            'Set the value for the user-defined field.
            UserProp.Value = FirstName

            objMail.Save()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            If Not IsNothing(UserProp) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(UserProp)
            End If
            If Not IsNothing(UserProps) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(UserProps)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sends a System.Net.Mail message through Outlook. To addresses are joined with ';', then Bcc,
    ''' subject and plain body are copied. An attachment is included only when its
    ''' ContentDisposition.FileName names a file that exists on disk. Errors are shown in a message,
    ''' not thrown.
    ''' </summary>
    Public Sub SendMailViaOutlook(ByVal mail As System.Net.Mail.MailMessage)
        Try
            Dim olApp As Outlook._Application = Nothing
            Try
                olApp = New Outlook.Application
            Catch ex As Exception
                MsgBox("Error getting APPLICATION object" & Err.Description)
            End Try
            Dim olNs As Outlook.NameSpace = olApp.Session
            Dim NewMail As Outlook.MailItem = olApp.CreateItem(Outlook.OlItemType.olMailItem)
            NewMail.UnRead = True
            Dim strTo As String = ""
            ' Each address gets its own trailing separator, so recipients a@x and b@x become
            ' 'a@x;b@x;'.
            For i As Integer = 0 To mail.To.Count - 1
                strTo = strTo & mail.To.Item(i).ToString & ";"
            Next
            NewMail.To = strTo
            NewMail.BCC = mail.Bcc.ToString
            NewMail.Subject = mail.Subject.ToString
            NewMail.HTMLBody = False     'sending html in .htmlbody has issues.
            NewMail.Body = mail.Body.ToString
            ' Attachments built from streams without a matching file on disk fail the Exists check
            ' and are left out without any message.
            For i As Integer = 0 To mail.Attachments.Count - 1
                If IO.File.Exists(mail.Attachments(i).ContentDisposition.FileName.ToString) Then
                    NewMail.Attachments.Add(mail.Attachments(i).ContentDisposition.FileName.ToString)
                End If
            Next
            NewMail.Send()
            NewMail = Nothing
            olNs = Nothing
            olApp = Nothing
        Catch ex As Exception
            MsgBox("Error sending an email via Outlook." & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Saves objMail back to its store through the item's own Save call.
    ''' </summary>
    Private Sub SaveOutlookMessage(ByVal objMail As Outlook.MailItem, ByVal FirstName As String, ByVal FullText As String)
        Dim olApp As Outlook._Application = Nothing
        Try
            olApp = New Outlook.Application
        Catch ex As Exception
            MsgBox("Error getting APPLICATION object" & Err.Description)
        End Try
        Dim NewMail As Outlook.MailItem
        Dim olNs As Outlook.NameSpace = olApp.Session
        objMail.Save()
        NewMail = Nothing
    End Sub

    ''' <summary>
    ''' Asks LicenseForm for the licensed count and clamps it to the range 1..999. '5' gives 5; '0'
    ''' or '1500' give 1; non-numeric text, or AllowEmptyValues being set, gives 99; any exception
    ''' gives 1 after a message. The config line limit elsewhere is three times this value.
    ''' </summary>
    Private Function GetLicenseCount() As Integer
        Dim MailboxCount As Integer = 1
        Try
            Dim strCount As String = ""
            Dim frmLicense As New LicenseForm
            Dim lngCode As Long = 0
            frmLicense.RefreshLicenseStatus(lngCode, strCount)
            frmLicense.Dispose()
            ' IsNumeric guards the CInt below, so non-numeric text never reaches the conversion.
            If Not IsNumeric(strCount) Or AppSettings.AllowEmptyValues Then
                MailboxCount = 99
            Else
                MailboxCount = CInt(strCount)
            End If
            If MailboxCount > 999 Or MailboxCount = 0 Then
                MailboxCount = 1
            End If
        Catch ex As Exception
            MsgBox("Error getting the number of emails in the Mailbox." & Err.Description)
            MailboxCount = 1
        End Try
        Return MailboxCount
    End Function

    ''' <summary>
    ''' Stores blnManualRun as the manual-run flag. It starts SyncSchedule when that flag is set, or
    ''' when either of two settings equals the same decoded value; otherwise nothing runs. The flag
    ''' stays as set for any later SyncSchedule call until this method changes it again.
    ''' </summary>
    Public Function UpdateManualRunFlag(ByVal blnCommandLine As Boolean, ByVal blnManualRun As Boolean) As Boolean
        cAbortMonitor = blnManualRun
        If cAbortMonitor Or AppSettings.SettingValue(StringDecoder.DecodeString("", 61069)) = StringDecoder.DecodeString("", 61084) Or AppSettings.SettingValue(StringDecoder.DecodeString("", 59377)) = StringDecoder.DecodeString("", 61084) Then
            SyncSchedule(blnCommandLine)
        End If
    End Function

    ''' <summary>
    ''' Imports Outlook appointments into schedule entries. For each config line, it restricts the
    ''' named calendar folder to a date window plus items changed since the last sync. It then
    ''' matches each appointment to an existing entry by an id embedded in its body, and creates or
    ''' updates that entry through ScheduleForm2. Unless the user cancels, the start time of this
    ''' run is stored as the new last-sync time.
    ''' </summary>
    Public Function SyncSchedule(ByVal blnCommandLine As Boolean) As Boolean
        Dim blnCancelled As Boolean
        Dim blnAddNew As Boolean
        Dim blnConfirm As Boolean
        Dim blnUpdate As Boolean
        Try
            Me.MessageLabel.Text = "Reading.."
            Me.Show()
            Me.Refresh()
            Dim intLicenseCount As Integer = GetLicenseCount()
            ' The default window runs from one year back to five years ahead. Command-line runs
            ' always use it; interactive runs start from the INI values and let the user change
            ' them.
            Dim dteStartDate As Date = DateAdd(DateInterval.Year, -1, Now())
            Dim dteEndDate As Date = DateAdd(DateInterval.Year, 5, Now())
            If Not blnCommandLine Then
                Dim strStart As String = AppSettings.IniValue("Status Monitor", "Start Date")
                Dim strEnd As String = AppSettings.IniValue("Status Monitor", "End Date")
                ' A bad INI date shows a message, but the dialogs below still run with whichever
                ' dates were set before the failure.
                Try
                    If Len(strStart) > 0 Then
                        dteStartDate = CDate(strStart)
                    End If
                    If Len(strEnd) > 0 Then
                        dteEndDate = CDate(strEnd)
                    End If
                Catch ex As Exception
                    MsgBox("Something bad happened when we tried to read the dates from the INI.  -" & Err.Description)
                End Try
                Dim frmDateH As DateRangeDialog = New DateRangeDialog
                frmDateH.StartDate = dteStartDate
                frmDateH.Text = "Select Date"
                frmDateH.DateLabel.Text = "Date Start:"
                frmDateH.ShowDialog()
                ' Converting through ToShortDateString and back drops the time of day, so the
                ' window covers whole days.
                dteStartDate = CDate(frmDateH.DateStartPicker.Value.ToShortDateString())
                frmDateH.Dispose()
                Dim frmDateE As DateRangeDialog = New DateRangeDialog
                frmDateE.StartDate = dteEndDate
                frmDateE.Text = "Select Date"
                frmDateE.DateLabel.Text = "Date End:"
                frmDateE.ShowDialog()
                dteEndDate = CDate(frmDateE.DateStartPicker.Value.ToShortDateString())
                frmDateE.Dispose()

                ' The chosen dates are written back so the next interactive run offers them again.
                AppSettings.IniValue("Status Monitor", "Start Date") = dteStartDate.ToShortDateString()
                AppSettings.IniValue("Status Monitor", "End Date") = dteEndDate.ToShortDateString()
            End If

            ' The Restrict filter is built from decoded fragments around the two dates. The
            ' last-sync condition is appended further down, once it is known.
            Dim strFilter As String = StringDecoder.DecodeString("", 58553) & dteStartDate.ToString(StringDecoder.DecodeString("", 59995)) & StringDecoder.DecodeString("", 63264) & dteEndDate.ToString(StringDecoder.DecodeString("", 60811)) & StringDecoder.DecodeString("", 62043)
            Dim strLastSync As String = AppSettings.SettingValue(StringDecoder.DecodeString("", 62671))
            Dim dteLastSync As Date
            Dim dlgResult As DialogResult
            ' An empty or unparseable last-sync setting falls back to a fixed decoded date, which
            ' means a full resync. Interactively, answering No to the first prompt and Yes to the
            ' second does the same. Answering No to both leaves the function before anything is
            ' saved.
            If IsDate(strLastSync) Then
                dteLastSync = CDate(CDate(strLastSync).ToString(StringDecoder.DecodeString("", 60637)))
                If Not blnCommandLine Then
                    dlgResult = MessageBox.Show(StringDecoder.DecodeString("", 61762) & strLastSync & StringDecoder.DecodeString("", 60633) & dteStartDate.ToShortDateString() & StringDecoder.DecodeString("", 61483) & dteEndDate.ToShortDateString() & StringDecoder.DecodeString("", 63557) & strLastSync & StringDecoder.DecodeString("", 62106), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If dlgResult = DialogResult.No Then
                        dlgResult = MessageBox.Show(StringDecoder.DecodeString("", 62750) & dteStartDate.ToShortDateString() & StringDecoder.DecodeString("", 61483) & dteEndDate.ToShortDateString() & StringDecoder.DecodeString("", 62106), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If dlgResult = DialogResult.No Then
                            Exit Function
                        End If
                        dteLastSync = CDate(StringDecoder.DecodeString("", 63259))
                    End If
                End If
            Else
                dteLastSync = CDate(StringDecoder.DecodeString("", 63259))
            End If
            strFilter = strFilter & StringDecoder.DecodeString("", 61727) & dteLastSync.ToString(StringDecoder.DecodeString("", 60637)) & StringDecoder.DecodeString("", 62043)
            ' Captured before any item is processed, so appointments changed during this run still
            ' fall after the stored time and are picked up by the next run.
            Dim strNow As String = CStr(Now())
            Dim blnPick As Boolean = False
            ' Inside the outer Try, so a missing config file ends in the single error message at
            ' the end.
            Dim strMonitorFl As String = IO.File.ReadAllText(AppSettings.AppDataDirectory & "\JallaTo Reference files\MonitorIt.Cfg")
            If Len(strMonitorFl) = 0 Then strMonitorFl = StringDecoder.DecodeString("", 58338)
            ' A config longer than three characters whose first character is '|' asks the user to
            ' pick resources first. For example, '|5|Store/Calendar' opens the picker.
            If Len(strMonitorFl) > 3 Then
                If strMonitorFl.Substring(0, 1) = "|" Then blnPick = True
            End If
            Me.Cursor = Cursors.WaitCursor
            If Len(strMonitorFl) = 0 Or blnPick Then
                Dim frmPick As New ResourcePickerForm
                frmPick.ShowByTopic = False
                frmPick.ShowUngrouped = True
                frmPick.AllowSelection = True
                frmPick.Criteria = ""
                frmPick.Text = StringDecoder.DecodeString("", 61415)
                frmPick.StatusLabel.Text = StringDecoder.DecodeString("", 59191)
                frmPick.ShowDialog()
                Dim strSelection As String = frmPick.SelectedKeys
                frmPick.Dispose()
                ' A selection longer than two characters is placed in front of the config text
                ' after a decoded fragment is removed from it. A shorter selection clears the
                ' config, which leads to the final message instead of a sync.
                If Len(strSelection) > 2 And Len(strMonitorFl) > 0 Then
                    strMonitorFl = strSelection.Replace(StringDecoder.DecodeString("", 60849), "") & "" & strMonitorFl
                Else
                    strMonitorFl = ""
                End If
            End If
            If Len(strMonitorFl) > 0 Then
                Dim LineCount As Integer = 0
                ' Lines are split on line feed only, and lines of three characters or fewer are
                ' not counted.
                For Each line As String In strMonitorFl.Split(ControlChars.Lf)
                    If Len(line) > 3 Then
                        LineCount = LineCount + 1
                    End If
                Next
                'Check value of count
                If LineCount > (intLicenseCount * 3) Then
                    ' With a license count of 2, the limit is 6 counted lines; a seventh line
                    ' brings up this prompt, and the sync stops whatever the answer.
                    If MsgBox("This PC was using an old version of JallaTo! Click 'yes' to upgrade now.  Click 'no' to continue but YOU MUST UPGRADE WITHIN 7 DAYS. TWO EMAILS PER HOUR WILL BE BLOCKED.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        Try
                            Dim CurVersion As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                            ' The upgrade command is built from decoded text, the backup file
                            ' name, and the major, minor and build numbers run together. If
                            ' starting it fails, only a message is shown.
                            System.Diagnostics.Process.Start(StringDecoder.DecodeString("", 59631) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 63420) & CurVersion.Major.ToString & CurVersion.Minor.ToString & CurVersion.Build.ToString & "")
                        Catch ex As Exception
                            MsgBox("Error Cannot find the JallaTo.exe to start for upgrading.  -" & Err.Description)
                        End Try
                    End If
                    Exit Function
                End If
                Dim strChanges As String = ""
                ' Add-new, update and confirm come from settings, and a manual run forces add-new
                ' on.
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 61069)) = StringDecoder.DecodeString("", 61084) Then blnAddNew = True
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 59377)) = StringDecoder.DecodeString("", 61084) Then blnUpdate = True
                If AppSettings.SettingValue(StringDecoder.DecodeString("", 62467)) = StringDecoder.DecodeString("", 61084) Then blnConfirm = True
                If cAbortMonitor Then blnAddNew = True
                Dim olApp As Outlook._Application = Nothing
                Try
                    olApp = New Outlook.Application
                Catch ex As Exception
                    MsgBox("Error getting APPLICATION object" & Err.Description)
                End Try
                Dim olNs As Outlook.NameSpace = olApp.Session
                Dim MyFolder As Outlook.MAPIFolder = Nothing
                Dim openItems As Outlook.Items = Nothing
                ' Each line is split on '|': field 0 is the resource key and field 2 the folder
                ' path. A line with fewer than three fields stops the whole loop after a message.
                For Each strLine As String In strMonitorFl.Split(ControlChars.Lf)
                    Dim strParts() As String = strLine.Split("|"c)
                    If strParts.GetUpperBound(0) < 2 Then
                        MsgBox(StringDecoder.DecodeString("", 57739), MsgBoxStyle.Critical)
                        Exit For
                    End If
                    ' Two decoded fragments are stripped from the path before it is walked.
                    strParts(2) = strParts(2).Replace(StringDecoder.DecodeString("", 58055), "")
                    strParts(2) = strParts(2).Replace(StringDecoder.DecodeString("", 61925), "")
                    Try
                        Dim FolderArray() As String = strParts(2).Split("/"c)
                        ' A failed lookup shows the config text and raises error 999. That aborts
                        ' the run through the outer Catch, and no new sync time is stored.
                        MyFolder = olNs.Folders(FolderArray(0))
                        For i As Integer = 1 To FolderArray.GetUpperBound(0)
                            MyFolder = MyFolder.Folders(FolderArray(i))
                        Next
                    Catch ex As Exception
                        MsgBox(StringDecoder.DecodeString("", 62901) & strMonitorFl, MsgBoxStyle.Critical)
                        Err.Raise(999, , "Error setting Default folder")
                    End Try
                    Dim strBody As String = ""
                    Dim strId As String = ""
                    openItems = MyFolder.Items
                    ' Only the restricted view is used: appointments inside the date window that
                    ' also meet the last-sync condition.
                    openItems = MyFolder.Items.Restrict(strFilter)
                    ' With no matches, an interactive run reports that and moves to the next line.
                    ' A command-line run reaches the next line as well, with no message.
                    If openItems.Count <= 0 Then
                        If Not blnCommandLine Then
                            MessageBox.Show(StringDecoder.DecodeString("", 63648) & strParts(2) & StringDecoder.DecodeString("", 62043), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Continue For
                        End If
                    ElseIf openItems.Count > 0 Then
                        If Not blnCommandLine Then
                            ' Answering No leaves the remaining config lines unprocessed, but
                            ' blnCancelled stays False, so the sync time is still saved.
                            If MessageBox.Show(StringDecoder.DecodeString("", 59520) & openItems.Count & StringDecoder.DecodeString("", 63585) & strParts(2) & StringDecoder.DecodeString("", 62106), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.No Then
                                Exit For
                            End If
                        End If
                        ' One entry form is reused for every appointment in this folder, and it is
                        ' disposed once the folder is done.
                        Dim frmEntry As New ScheduleForm2
                        For Each objAppt As Outlook.AppointmentItem In openItems
                            strBody = objAppt.Body
                            If strBody Is Nothing Then strBody = ""
                            strId = ""
                            ' The id is the text between the opening marker and the next closing
                            ' marker. InStr gives a 1-based position while Substring takes a
                            ' 0-based start. So with the opening match at 5 and the closing match
                            ' at 30, the id is Substring(17, 12): it starts 12 characters past the
                            ' match and stops just before the closing marker. A closing marker not
                            ' past intPos + 12 leaves strId empty.
                            Dim intPos As Integer = InStr(strBody, StringDecoder.DecodeString("", 63446))
                            If intPos > 0 AndAlso InStr(intPos, strBody, StringDecoder.DecodeString("", 59505)) > intPos + 12 Then strId = strBody.Substring(intPos + 12, InStr(intPos, strBody, StringDecoder.DecodeString("", 59505)) - (intPos + 13))
                            ' AppSettings.PageSize carries the matched entry number between the
                            ' steps below. 0 means no entry was found, so the appointment is
                            ' treated as new.
                            AppSettings.PageSize = 0
                            If IsNumeric(strId) Then
                                Dim strSQL_Command As String = StringDecoder.DecodeString("", 58911) & strId & StringDecoder.DecodeString("", 59678)
                                Dim DS_Temp As DataSet = Nothing
                                Dim DS_Results As DataSet = JallaTo.modSQL.SQL_Read_DataSet(strSQL_Command, DS_Temp, False, False, False, False)
                                ' Only the first returned row is used.
                                If DS_Results.Tables(0).Rows.Count > 0 Then AppSettings.PageSize = CInt(DS_Results.Tables(0).Rows(0)(StringDecoder.DecodeString("", 58281)))
                            End If
                            ' New appointments are handled only when add-new is on, and existing
                            ' entries are skipped unless update is on.
                            If blnAddNew Or AppSettings.PageSize <> 0 Then
                                If Not blnUpdate And AppSettings.PageSize > 0 Then Continue For
                                ' Existing entries are loaded by their number, while new ones pass
                                ' -1.
                                If AppSettings.PageSize > 0 Then
                                    frmEntry.LoadEntry(0, AppSettings.PageSize, "", "")
                                Else
                                    frmEntry.LoadEntry(0, -1, "", "")
                                End If
                                strChanges = ""
                                ' Changes are listed only for existing entries. Start and end are
                                ' each compared on date and time separately, the subject against
                                ' the type text, and the body against the description. A new entry
                                ' leaves strChanges empty.
                                If AppSettings.PageSize > 0 Then
                                    If CDate(frmEntry.StartDatePicker.Value.ToShortDateString()) <> CDate(FormatDateTime(objAppt.Start, DateFormat.ShortDate)) Or CDate(frmEntry.StartTimePicker.Value.ToLongTimeString()) <> CDate(FormatDateTime(objAppt.Start, DateFormat.LongTime)) Then
                                        strChanges = strChanges & AppSettings.FormatText(StringDecoder.DecodeString("", 58723), StringDecoder.DecodeString("", 62575), "", "", "") & StringDecoder.DecodeString("", 60875) & frmEntry.StartDatePicker.Value.ToShortDateString() & StringDecoder.DecodeString("", 61491) & frmEntry.StartTimePicker.Value.ToLongTimeString() & StringDecoder.DecodeString("", 57722) & FormatDateTime(objAppt.Start, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(objAppt.Start, DateFormat.LongTime) & vbCrLf
                                    End If
                                    If CDate(frmEntry.EndDatePicker.Value.ToShortDateString()) <> CDate(FormatDateTime(objAppt.End, DateFormat.ShortDate)) Or CDate(frmEntry.EndTimePicker.Value.ToLongTimeString()) <> CDate(FormatDateTime(objAppt.End, DateFormat.LongTime)) Then
                                        strChanges = strChanges & AppSettings.FormatText(StringDecoder.DecodeString("", 62104), StringDecoder.DecodeString("", 63674), "", "", "") & StringDecoder.DecodeString("", 60875) & frmEntry.EndDatePicker.Value.ToShortDateString() & StringDecoder.DecodeString("", 61491) & frmEntry.EndTimePicker.Value.ToLongTimeString() & StringDecoder.DecodeString("", 57722) & FormatDateTime(objAppt.End, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(objAppt.End, DateFormat.LongTime) & vbCrLf
                                    End If
                                    If frmEntry.TypeComboBox.Text <> objAppt.Subject Then
                                        strChanges = strChanges & AppSettings.FormatText(StringDecoder.DecodeString("", 63113), StringDecoder.DecodeString("", 59729), "", "", "") & StringDecoder.DecodeString("", 60875) & frmEntry.TypeComboBox.Text & StringDecoder.DecodeString("", 57722) & objAppt.Subject & vbCrLf
                                    End If
                                    If frmEntry.DescriptionTextBox2.Text <> objAppt.Body Then
                                        strChanges = strChanges & AppSettings.FormatText(StringDecoder.DecodeString("", 59966), StringDecoder.DecodeString("", 61618), "", "", "") & StringDecoder.DecodeString("", 60875) & frmEntry.DescriptionTextBox2.Text & StringDecoder.DecodeString("", 57722) & objAppt.Body & vbCrLf
                                    End If
                                End If
                                Dim dblMinutes As Double = DateDiff(DateInterval.Minute, Convert.ToDateTime(FormatDateTime(frmEntry.StartDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(frmEntry.StartTimePicker.Value, DateFormat.LongTime)), Convert.ToDateTime(FormatDateTime(frmEntry.EndDatePicker.Value, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(frmEntry.EndTimePicker.Value, DateFormat.LongTime)))
                                ' The appointment values are copied into the form only after the
                                ' comparison, so strChanges describes the form's values before
                                ' they are overwritten.
                                frmEntry.StartDatePicker.Value = CDate(FormatDateTime(objAppt.Start, DateFormat.ShortDate))
                                frmEntry.StartTimePicker.Value = CDate(FormatDateTime(objAppt.Start, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(objAppt.Start, DateFormat.LongTime))
                                frmEntry.EndDatePicker.Value = CDate(FormatDateTime(objAppt.End, DateFormat.ShortDate))
                                frmEntry.EndTimePicker.Value = CDate(FormatDateTime(objAppt.End, DateFormat.ShortDate) & StringDecoder.DecodeString("", 61491) & FormatDateTime(objAppt.End, DateFormat.LongTime))
                                frmEntry.TypeComboBox.Text = objAppt.Subject
                                frmEntry.DescriptionTextBox2.Text = objAppt.Body
                                ' The description must carry the id marker so a later sync can
                                ' match this appointment back to its entry.
                                If Not frmEntry.DescriptionTextBox2.Text.Contains(StringDecoder.DecodeString("", 63446) & frmEntry.IdTextBox.Text & StringDecoder.DecodeString("", 59505)) Then
                                    frmEntry.DescriptionTextBox2.Text = frmEntry.DescriptionTextBox2.Text & StringDecoder.DecodeString("", 60708) & frmEntry.IdTextBox.Text & StringDecoder.DecodeString("", 59505)
                                End If
                                ' The resource key from field 0 is added to the form's DateFormat
                                ' text between decoded delimiters. This happens only once, so
                                ' repeated syncs do not duplicate it.
                                If Not frmEntry.DateFormat.Contains(StringDecoder.DecodeString("", 60849) & strParts(0) & StringDecoder.DecodeString("", 60849)) Then
                                    frmEntry.DateFormat = frmEntry.DateFormat & StringDecoder.DecodeString("", 60849) & strParts(0) & StringDecoder.DecodeString("", 60849)
                                End If
                                ' Importance maps to SortCombo index 9 for high, 0 for low and 5
                                ' for anything else.
                                If objAppt.Importance = Outlook.OlImportance.olImportanceHigh Then
                                    frmEntry.SortCombo.SelectedIndex = 9
                                ElseIf objAppt.Importance = Outlook.OlImportance.olImportanceLow Then
                                    frmEntry.SortCombo.SelectedIndex = 0
                                Else
                                    frmEntry.SortCombo.SelectedIndex = 5
                                End If
                                ' IsDirty is cleared first, so the check below reflects only what
                                ' happens in the save or dialog step.
                                frmEntry.IsDirty = False
                                frmEntry.AllowDelete = True
                                frmEntry.AllowEdit = True
                                ' With confirm on, a manual run always opens the dialog.
                                ' Otherwise, a non-empty change list brings up a Yes/No prompt:
                                ' Yes saves and No opens the dialog. An empty change list, or
                                ' confirm off, saves straight away.
                                If blnConfirm Then
                                    If cAbortMonitor Then
                                        frmEntry.ShowDialog()
                                    Else
                                        If Len(strChanges) > 0 Then
                                            dlgResult = MessageBox.Show(StringDecoder.DecodeString("", 60478) & AppSettings.PageSize & StringDecoder.DecodeString("", 58030) & strChanges & StringDecoder.DecodeString("", 63592), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                                            If dlgResult = DialogResult.Yes Then
                                                frmEntry.SaveSchedule(False, False, False, False, False, False)
                                            Else
                                                frmEntry.ShowDialog()
                                            End If
                                        Else
                                            frmEntry.SaveSchedule(False, False, False, False, False, False)
                                        End If
                                    End If
                                Else
                                    frmEntry.SaveSchedule(False, False, False, False, False, False)
                                End If
                                ' A dirty entry's id is added to the AppSettings list. If the
                                ' appointment body lacks the id marker, the marker is appended and
                                ' the appointment saved, so later syncs find it by id.
                                If frmEntry.IsDirty Then
                                    AppSettings.AddToList(CInt(frmEntry.IdTextBox.Text))
                                    If Not strBody.Contains(StringDecoder.DecodeString("", 63446) & frmEntry.IdTextBox.Text & StringDecoder.DecodeString("", 59505)) Then
                                        objAppt.Body = strBody & StringDecoder.DecodeString("", 63446) & frmEntry.IdTextBox.Text & StringDecoder.DecodeString("", 59505)
                                        objAppt.Save()
                                    End If
                                Else
                                    ' For an unsaved entry, the user is asked whether to continue.
                                    ' No sets blnCancelled and leaves only this folder's item
                                    ' loop: later config lines still run, but the last-sync time
                                    ' is not updated.
                                    dlgResult = MessageBox.Show(StringDecoder.DecodeString("", 60233), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
                                    If dlgResult = DialogResult.No Then
                                        blnCancelled = True
                                        Exit For
                                    End If
                                End If
                                frmEntry.AllowEdit = False
                            End If
                        Next
                        frmEntry.Close()
                        frmEntry.Dispose()
                    End If
                Next
                ' Skipped after a cancel, so the next run re-reads the same change window.
                If Not blnCancelled Then AppSettings.SettingValue(StringDecoder.DecodeString("", 62671)) = strNow
                openItems = Nothing
                olApp = Nothing
                olNs = Nothing
                MyFolder = Nothing
            Else
                ' Reached when the config ends up empty, for example after a picker selection of
                ' two characters or fewer.
                MsgBox(StringDecoder.DecodeString("", 62816))
            End If
        Catch ex As Exception
            MsgBox("Error handling the monitor.cfg.  -" & Err.Description)
        End Try
        ' Forces a collection so the COM wrappers whose references were cleared above can be
        ' finalized and release their hold on Outlook.
        GC.Collect()
    End Function

    ''' <summary>
    ''' Shows a decoded message, then compares the row count of a version query with three times the
    ''' license count. Above that limit it offers the same upgrade launch as SyncSchedule; otherwise
    ''' it runs a second decoded query. There is no Try here, so database errors propagate to the
    ''' caller.
    ''' </summary>
    Private Function CheckForCorrectVersion() As Boolean
        MsgBox(StringDecoder.DecodeString("", 63362))
        Dim strSQL_Command As String = "SELECT ONLINE_DATA_VERSION_ACCEPTED FROM IT_data;"
        Dim DS_Results As DataSet = Nothing
        Dim DS_Temp As DataSet = Nothing
        DS_Results = JallaTo.modSQL.SQL_Read_DataSet(strSQL_Command, DS_Temp, False, False, False, False)
        Dim getPIDNumber As Integer = GetLicenseCount()
        ' With a license count of 1, four or more rows bring up the upgrade offer.
        If DS_Results.Tables(0).Rows.Count > (getPIDNumber * 3) Then
            If MsgBox("This PC was using an old version of JallaTo!  Would you like us to upgrade you now?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                Try
                    Dim CurVersion As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                    System.Diagnostics.Process.Start(StringDecoder.DecodeString("", 59631) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 63420) & CurVersion.Major.ToString & CurVersion.Minor.ToString & CurVersion.Build.ToString & "")
                Catch ex As Exception
                    MsgBox("Error Cannot find the JallaTo.exe to start for upgrading.  -" & Err.Description)
                End Try
            End If
        Else
            strSQL_Command = StringDecoder.DecodeString("", 63213)
            DS_Temp = Nothing
            DS_Results = JallaTo.modSQL.SQL_Read_DataSet(strSQL_Command, DS_Temp, False, False, False, False)
        End If
    End Function

    ''' <summary>
    ''' Pushes one schedule row to Outlook. A config line applies when its resource key appears in
    ''' the row's resource column or in strNameAndBody, or when the key is empty. For each such line
    ''' it finds appointments in that line's folder by the row's id, then deletes, cancels, updates
    ''' or creates one. It returns True once any appointment has been deleted, displayed or saved; a
    ''' Nothing row does nothing and returns False.
    ''' </summary>
    Public Function ProcessScheduleRow(ByVal rowCalendar As DataRow, ByVal blnDelete As Boolean, ByVal strNameAndBody As String) As Boolean
        ' Read before the Try, so a missing or unreadable config file throws to the caller instead
        ' of being reported here.
        Dim strMonitorFl As String = IO.File.ReadAllText(AppSettings.AppDataDirectory & "\JallaTo Reference files\MonitorIt.Cfg")
        Dim blnDone As Boolean = False
        Dim intLicenseCount As Integer = GetLicenseCount()
        Try
            Me.MessageLabel.Text = "Reading..."
            Me.Show()
            Me.Refresh()
            If Not IsNothing(rowCalendar) Then
                If Len(strMonitorFl) > 0 Then
                    Dim LineCount As Integer = 0
                    For Each line As String In strMonitorFl.Split(ControlChars.Lf)
                        If Len(line) > 3 Then
                            LineCount = LineCount + 1
                        End If
                    Next
                    'Check value of count
                    If LineCount > (intLicenseCount * 3) Then
                        ' Same limit as SyncSchedule: more than three counted lines per licensed
                        ' unit stops the method before Outlook is started.
                        If MsgBox("This PC was using an old version of JallaTo! Click 'yes' to upgrade now.  Click 'no' to continue but YOU MUST UPGRADE WITHIN 7 DAYS. TWO EMAILS PER HOUR WILL BE BLOCKED.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            Try
                                Dim CurVersion As System.Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
                                System.Diagnostics.Process.Start(StringDecoder.DecodeString("", 59631) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 63420) & CurVersion.Major.ToString & CurVersion.Minor.ToString & CurVersion.Build.ToString & "")
                            Catch ex As Exception
                                MsgBox("Error Cannot find the JallaTo.exe to start for upgrading.  -" & Err.Description)
                            End Try
                        End If
                        Exit Function
                    End If 'end of the number of lines vs count
                    Dim rowData As DataRow = rowCalendar
                    ' Each status change is followed by Show and Refresh so the label repaints
                    ' while the UI thread is busy with COM calls.
                    Me.MessageLabel.Text = StringDecoder.DecodeString("", 60109)
                    Me.Show()
                    Me.Refresh()
                    Dim olApp As Outlook._Application = Nothing
                    Try
                        olApp = New Outlook.Application
                    Catch ex As Exception
                        MsgBox("Error getting APPLICATION object" & Err.Description)
                    End Try
                    Dim olNs As Outlook.NameSpace = olApp.Session
                    Dim MyFolder As Outlook.MAPIFolder = Nothing
                    Dim openItems As Outlook.Items = Nothing
                    Dim objMyAppointment As Outlook.AppointmentItem = Nothing
                    Me.MessageLabel.Text = StringDecoder.DecodeString("", 63623)
                    Me.Show()
                    Me.Refresh()
                    For Each strLine As String In strMonitorFl.Split(ControlChars.Lf)
                        Dim strParts() As String = strLine.Split("|"c)
                        ' A line with fewer than three '|' fields stops the loop. An empty line,
                        ' such as the one left after a final line feed, also counts.
                        If strParts.GetUpperBound(0) < 2 Then
                            MsgBox(StringDecoder.DecodeString("", 57739), MsgBoxStyle.Critical)
                            Exit For
                        End If
                        strParts(2) = strParts(2).Replace(StringDecoder.DecodeString("", 58055), "")
                        strParts(2) = strParts(2).Replace(StringDecoder.DecodeString("", 61925), "")
                        ' The key has to appear between decoded delimiters in the row's resource
                        ' text or in strNameAndBody. An empty key matches every row.
                        If CStr(rowData(StringDecoder.DecodeString("", 62566))).Contains(StringDecoder.DecodeString("", 60849) & strParts(0) & StringDecoder.DecodeString("", 60849)) Or strNameAndBody.Contains(StringDecoder.DecodeString("", 60849) & strParts(0) & StringDecoder.DecodeString("", 60849)) Or strParts(0) = "" Then
                            Me.MessageLabel.Text = StringDecoder.DecodeString("", 61980) & strParts(2) & StringDecoder.DecodeString("", 62043)
                            Me.Show()
                            Me.Refresh()
                            Try
                                Dim FolderArray() As String = strParts(2).Split("/"c)
                                ' A failed lookup only shows a message. MyFolder then keeps
                                ' whatever it held before, and the Restrict call below works on
                                ' that.
                                MyFolder = olNs.Folders(FolderArray(0))
                                For i As Integer = 1 To FolderArray.GetUpperBound(0)
                                    MyFolder = MyFolder.Folders(FolderArray(i))
                                Next
                            Catch ex As Exception
                                MsgBox(StringDecoder.DecodeString("", 59492))
                            End Try
                            Me.MessageLabel.Text = StringDecoder.DecodeString("", 58800) & strParts(2) & StringDecoder.DecodeString("", 62043)
                            Me.Show()
                            Me.Refresh()
                            ' The filter is built from decoded text around the row's id value, and
                            ' at most the first match is acted on below.
                            Dim strFilter As String = StringDecoder.DecodeString("", 58087) & CStr(rowData(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59678)
                            Me.MessageLabel.Text = StringDecoder.DecodeString("", 63215)
                            Me.Show()
                            Me.Refresh()
                            openItems = MyFolder.Items.Restrict(strFilter)
                            Me.MessageLabel.Text = StringDecoder.DecodeString("", 59738) & openItems.Count & StringDecoder.DecodeString("", 62395)
                            Me.Show()
                            Me.Refresh()
                            ' Delete mode. With the meeting setting on, the first match is marked
                            ' cancelled before it is handled; a second setting then decides
                            ' whether it is shown modally or deleted.
                            If blnDelete Then
                                If openItems.Count > 0 Then
                                    objMyAppointment = openItems.GetFirst()
                                    If AppSettings.SettingValue(StringDecoder.DecodeString("", 62327)) = StringDecoder.DecodeString("", 61084) Then
                                        objMyAppointment.MeetingStatus = Outlook.OlMeetingStatus.olMeetingCanceled
                                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 63465)) = StringDecoder.DecodeString("", 61084) Then
                                            objMyAppointment.Display(True)
                                        Else
                                            objMyAppointment.Delete()
                                        End If
                                    Else
                                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 63465)) = StringDecoder.DecodeString("", 61084) Then
                                            objMyAppointment.Display(True)
                                        Else
                                            objMyAppointment.Delete()
                                        End If
                                    End If
                                    blnDone = True
                                End If
                            Else
                                ' Not in delete mode, and the row no longer lists this numeric
                                ' key: the appointment in that resource's folder is removed, so a
                                ' resource dropped from a schedule loses its copy.
                                If Not CStr(rowData(StringDecoder.DecodeString("", 62566))).Contains(StringDecoder.DecodeString("", 60849) & strParts(0) & StringDecoder.DecodeString("", 60849)) And IsNumeric(strParts(0)) Then
                                    If openItems.Count > 0 Then
                                        objMyAppointment = openItems.GetFirst()
                                        objMyAppointment.Delete()
                                        blnDone = True
                                    End If
                                Else
                                    If CStr(rowData(StringDecoder.DecodeString("", 62566))).Contains(StringDecoder.DecodeString("", 60849) & strParts(0) & StringDecoder.DecodeString("", 60849)) Or strParts(0) = "" Then
                                        Dim strAttendees As String = ""
                                        ' The current Windows user name and a ';'-joined group
                                        ' list built from the row's resources form the optional
                                        ' attendees. Each part is included only when its setting
                                        ' is non-empty.
                                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 62791)) <> "" Then strAttendees = Environment.UserName
                                        If AppSettings.SettingValue(StringDecoder.DecodeString("", 59001)) <> "" Then
                                            Dim strResources As String = CStr(rowData(StringDecoder.DecodeString("", 62566)))
                                            strAttendees = strAttendees & StringDecoder.DecodeString("", 59908) & AppSettings.BuildGroupList(strResources, "", ";")
                                        End If
                                        If False And AppSettings.SettingValue(StringDecoder.DecodeString("", 62327)) = StringDecoder.DecodeString("", 61084) Then
                                            objMyAppointment = MyFolder.Items.Add(Outlook.OlItemType.olAppointmentItem)
                                        Else
                                            ' An existing first match is updated in place;
                                            ' otherwise a new appointment is added to the folder.
                                            If openItems.Count > 0 Then
                                                objMyAppointment = openItems.GetFirst()
                                            Else
                                                objMyAppointment = MyFolder.Items.Add(Outlook.OlItemType.olAppointmentItem)
                                            End If
                                        End If
                                        Dim strSubject As String = ""
                                        Dim strBody As String = ""
                                        Dim objFormatter As DateFormatter = New DateFormatter
                                        ' The template supplies both subject and body, each filled
                                        ' in from the row. The row id marker is appended to the
                                        ' body unless the rendered template already contains it.
                                        objFormatter.LoadTemplate(AppSettings.SourceFolder & StringDecoder.DecodeString("", 62730), strSubject, strBody)
                                        strSubject = objFormatter.RenderTemplate("", 0, strSubject, rowCalendar)
                                        strBody = objFormatter.RenderTemplate("", 0, strBody, rowCalendar)
                                        objFormatter = Nothing
                                        With objMyAppointment
                                            .Subject = strSubject
                                            .Location = ""
                                            If InStr(strBody, StringDecoder.DecodeString("", 63446) & CStr(rowData(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59505)) > 0 Then
                                                .Body = strBody
                                            Else
                                                .Body = strBody & StringDecoder.DecodeString("", 60708) & CStr(rowData(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59505)
                                            End If
                                            ' Start and end come from two row columns converted
                                            ' through text, so CDate parses them with the current
                                            ' culture.
                                            .Start = CDate(CStr(rowData(StringDecoder.DecodeString("", 58441))))
                                            .End = CDate(CStr(rowData(StringDecoder.DecodeString("", 61984))))
                                            .BusyStatus = Outlook.OlBusyStatus.olBusy
                                            If AppSettings.SettingValue(StringDecoder.DecodeString("", 62327)) = StringDecoder.DecodeString("", 61084) Then
                                                .MeetingStatus = Outlook.OlMeetingStatus.olMeeting
                                            End If
                                            .OptionalAttendees = strAttendees
                                            If AppSettings.SettingValue(StringDecoder.DecodeString("", 59865)) = StringDecoder.DecodeString("", 61084) Then
                                                ' Attachments are removed from last to first, so
                                                ' deleting one does not shift the index of those
                                                ' still to be visited.
                                                For intAttachment As Integer = .Attachments.Count To 1 Step -1
                                                    .Attachments(intAttachment).Delete()
                                                Next
                                                ' Files listed for this row in the database are
                                                ' attached only when they exist on disk, replacing
                                                ' the attachments just removed.
                                                Dim strSQL_Command As String = StringDecoder.DecodeString("", 57595) & CStr(Convert.ToInt32(rowData(StringDecoder.DecodeString("", 58281)))) & StringDecoder.DecodeString("", 61545)
                                                Dim DS_Temp As DataSet = Nothing
                                                For Each rowFile As DataRow In JallaTo.modSQL.SQL_Read_DataSet(strSQL_Command, DS_Temp, False, False, False, False).Tables(0).Select()
                                                    If IO.File.Exists(Convert.ToString(rowFile(StringDecoder.DecodeString("", 61316)))) Then
                                                        If IO.File.Exists(Convert.ToString(rowFile(StringDecoder.DecodeString("", 61316)))) Then
                                                            .Attachments.Add(Convert.ToString(rowFile(StringDecoder.DecodeString("", 61316))))
                                                        End If
                                                    End If
                                                Next
                                            End If
                                            ' The category is a decoded prefix plus the first
                                            ' config value.
                                            .Categories = StringDecoder.DecodeString("", 62071) & AppSettings.ConfigValues(0)
                                            Me.MessageLabel.Text = StringDecoder.DecodeString("", 63031)
                                            Me.Show()
                                            Me.Refresh()
                                            ' With the display setting non-empty, the appointment
                                            ' is shown modally instead of being saved directly.
                                            If AppSettings.SettingValue(StringDecoder.DecodeString("", 58312)) <> "" Then
                                                .Display(True)
                                            Else
                                                .Save()
                                            End If
                                            blnDone = True
                                            Me.MessageLabel.Text = StringDecoder.DecodeString("", 59492)
                                            Me.Show()
                                            Me.Refresh()
                                        End With
                                    End If
                                End If
                            End If
                            ' An empty-key line applies to every row, so it is treated as the last
                            ' line and stops the loop.
                            If strParts(0) = "" Then
                                Exit For
                            End If
                        End If
                    Next
                    openItems = Nothing
                    olApp = Nothing
                    olNs = Nothing
                    MyFolder = Nothing
                Else
                    MsgBox(StringDecoder.DecodeString("", 62282))
                End If
            End If
        Catch ex As Exception
            MsgBox("Error handling the monitor.cfg.  -" & Err.Description)
        End Try
        GC.Collect()
        Return blnDone
    End Function

    ''' <summary>
    ''' Opens Outlook's folder picker and returns the chosen folder's FolderPath. A folder whose
    ''' default item type is not appointment is returned only if the user confirms. Cancelling the
    ''' picker leaves MyFolder Nothing, so the property access throws and the empty Catch returns an
    ''' empty string.
    ''' </summary>
    Public Function PickOutlookFolder() As String
        Dim strPath As String = ""
        Try
            Dim olApp As Outlook._Application = New Outlook.Application
            Dim olNs As Outlook.NameSpace = olApp.Session
            Dim MyFolder As Outlook.MAPIFolder = Nothing
            MyFolder = olNs.PickFolder()
            If MyFolder.DefaultItemType <> Outlook.OlItemType.olAppointmentItem Then
                If MessageBox.Show(StringDecoder.DecodeString("", 59795), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation) = DialogResult.Yes Then
                    strPath = MyFolder.FolderPath.ToString
                End If
            Else
                strPath = MyFolder.FolderPath.ToString
            End If
        Catch ex As Exception
        End Try
        Return strPath
    End Function

    ''' <summary>
    ''' Lists every folder path up to five levels deep, starting with each top-level store, with
    ''' names joined by '/': 'Store', 'Store/Calendar', 'Store/Calendar/Team'. Deeper folders are
    ''' not listed. This is the same separator the folder walks in this class split on. On error a
    ''' message is shown and the partial list is returned.
    ''' </summary>
    Public Function ListFolderPaths() As ArrayList
        Dim ArrayList1 As New ArrayList
        Try
            Dim olApp As Outlook._Application = New Outlook.Application
            Dim olNs As Outlook.NameSpace = olApp.Session
            Dim fContacts As Outlook.MAPIFolder = Nothing
            For Each oSubFolder As Outlook.MAPIFolder In olNs.Folders
                ArrayList1.Add(oSubFolder.Name)
                For Each oSubFolder2 As Outlook.MAPIFolder In oSubFolder.Folders
                    ArrayList1.Add(oSubFolder.Name & "/" & oSubFolder2.Name)
                    For Each oSubFolder3 As Outlook.MAPIFolder In oSubFolder2.Folders
                        ArrayList1.Add(oSubFolder.Name & "/" & oSubFolder2.Name & "/" & oSubFolder3.Name)
                        For Each oSubFolder4 As Outlook.MAPIFolder In oSubFolder3.Folders
                            ArrayList1.Add(oSubFolder.Name & "/" & oSubFolder2.Name & "/" & oSubFolder3.Name & "/" & oSubFolder4.Name)
                            For Each oSubFolder5 As Outlook.MAPIFolder In oSubFolder4.Folders
                                ArrayList1.Add(oSubFolder.Name & "/" & oSubFolder2.Name & "/" & oSubFolder3.Name & "/" & oSubFolder4.Name & "/" & oSubFolder5.Name)
                            Next
                        Next
                    Next
                Next
            Next
        Catch ex As Exception
            MsgBox("Error Getting Contacts from Outlook.  -" & Err.Description)
        End Try
        Return ArrayList1
    End Function

    ''' <summary>
    ''' Returns an empty string whatever intListRowItem holds.
    ''' </summary>
    Public Function ReturnEmpty(ByVal intListRowItem As String) As String
        Return ""
    End Function

    ''' <summary>
    ''' Load only forces a repaint; all real work starts from the public methods.
    ''' </summary>
    Private Sub ScheduleForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Refresh()
    End Sub
End Class
