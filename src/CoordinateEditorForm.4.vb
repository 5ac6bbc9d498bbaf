' Sends coordinate and name look-ups to a web service whose base address LoadRow reads from
' settings into _baseUrl, and shows the answers in message boxes. getData performs each HTTP GET
' and returns an empty string on any failure, which every caller treats as nothing found.
' getLAData pads an answer line so that fixed field indexes can be read from it. The name search
' writes fetched coordinates into _coordinateInput and, when a row is held in _currentRow2, can
' copy them into that row's mapInfo and then call SaveRecord, which sends the row's fields to the
' service as URL path segments.
Partial Public Class CoordinateEditorForm
    Inherits System.Windows.Forms.Form

    Private Sub OnConvertClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        ' Turning "}" into "," and appending a comma makes the text split as a comma list, e.g.
        ' "1.5,2,3,4" becomes five elements with an empty last one.
        Dim coordinate As String = NotesTextBox.Text.Replace("}", ",") & ","

        Dim coords() As String = coordinate.Split(",")

        Dim newLat As String = "", newAmount As String
        Dim s() As String
        ' Four numeric leading fields are required, so "1,2,3" fails: its fourth element is the
        ' empty one created by the appended comma.
        If coords.GetUpperBound(0) >= 3 AndAlso IsNumeric(coords(0).Trim) AndAlso IsNumeric(coords(1).Trim) AndAlso IsNumeric(coords(2).Trim) AndAlso IsNumeric(coords(3).Trim) Then
            ' Each value is scaled to millionths and rounded by CInt, e.g. "51.5" becomes
            ' 51500000, and magnitudes beyond about 2147.48 overflow Integer and throw.
            coords(0) = CInt(coords(0).Trim * 1000000)
            coords(1) = CInt(coords(1).Trim * 1000000)
            coords(2) = CInt(coords(2).Trim * 1000000)
            coords(3) = CInt(coords(3).Trim * 1000000)
            ' The bracketed list is appended to _baseUrl with no slash between them, and getData
            ' inserts that slash.
            newLat = "[" & coords(0).Trim & "],[" & coords(1).Trim & "],[" & coords(2).Trim & "],[" & coords(3).Trim & "]"
            newAmount = getData(_baseUrl & newLat)
            If Len(newAmount) > 0 Then
                ' An answer beginning "Location " is read as a listing whose second line is the
                ' matching record, and field 3 of that record is shown as the case number.
                If newAmount.Substring(0, 9) = "Location " Then
                    s = newAmount.Split(vbNewLine)
                    If s.GetUpperBound(0) >= 1 Then
                        MsgBox("Case # " & CStr(getLAData(s(1).Trim)(3)))
                    End If
                Else
                    MessageBox.Show(newAmount, "State School Board Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("No case matching that location found.", "State School Board Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MsgBox("This is not a usable coordinate")
        End If
    End Sub

    ''' <summary>
    ''' Looks up local authorities by the name in AddressTextBox. The first answer line is a header
    ''' and the last element is not treated as a record, so the record lines are 1 to the upper
    ''' bound minus 1.
    ''' </summary>
    Private Sub OnSearchClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Me.Cursor = Cursors.WaitCursor
        ResultTextBox.Text = ""

        Dim tmp As String
        tmp = getData(_baseUrl & "/LAName/" & AddressTextBox.Text)
        Dim i As Integer
        Dim s() As String

        If Len(tmp) > 0 Then
            s = tmp.Split(vbNewLine)
            ' A single-line answer carries no records and is shown as it stands.
            If s.GetUpperBound(0) <= 0 Then
                MessageBox.Show(tmp, "State School Board Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim ra As String = "", rb As String = ""
                ' An upper bound of 2 means exactly one record, in s(1), and that case skips the
                ' prompt. Anything above 2 lists every record and asks the user to choose.
                If s.GetUpperBound(0) > 2 Then
                    For i = 1 To s.GetUpperBound(0) - 1
                        rb = rb & i & " - " & CStr(getLAData(s(i).Trim)(0)) & "," & CStr(getLAData(s(i).Trim)(1)) & "," & CStr(getLAData(s(i).Trim)(2)) & "," & CStr(getLAData(s(i).Trim)(3)) & "," & CStr(getLAData(s(i).Trim)(4)) & "," & CStr(getLAData(s(i).Trim)(5))
                        rb = rb & vbNewLine
                    Next
                    ' The default response is non-numeric text, so accepting it unchanged skips
                    ' the coordinate update and ends in the count message.
                    ra = InputBox("Please select the Local Authority you would like to retrieve:" & rb, "Multiple Local Authorities Found", "Send Profile/Odometer Information")
                    If IsNumeric(ra) Then
                        ' The number typed is used directly as the line index, so 1 picks the
                        ' first listed authority, and that line is copied into s(1) for the code
                        ' below.
                        s(1) = s(CInt(ra))
                    End If
                End If
                If s.GetUpperBound(0) = 2 Or IsNumeric(ra) Then
                    ' Fields 8 and 9 hold north and east in millionths. They are divided back to
                    ' degrees, e.g. 51500000 becomes 51.5, and non-numeric text is kept as it is.
                    Dim sNorth As String = getLAData(s(1).Trim)(8)
                    Dim sEast As String = getLAData(s(1).Trim)(9)
                    If IsNumeric(sNorth) Then
                        sNorth = CDbl(sNorth) / 1000000
                    End If
                    If IsNumeric(sEast) Then
                        sEast = CDbl(sEast) / 1000000
                    End If
                    ResultTextBox.Text = sEast & "," & sNorth
                    Dim jdsq() As String
                    ' Only the old value's third comma field is carried over, e.g. "1,2,300" with
                    ' east 5 and north 6 gives "5,6,300". The line break appended before the split
                    ' stays at the end of that field.
                    jdsq = (_coordinateInput & vbNewLine).Split(",")
                    _coordinateInput = sEast & "," & sNorth
                    If jdsq.GetUpperBound(0) >= 2 Then
                        _coordinateInput = _coordinateInput & "," & jdsq(2)
                    End If
                    UpdateCoordinateDisplay()
                    MainTabs.SelectedIndex = 0
                    ' LoadRow fills _currentRow2 only when _currentLocText is numeric, so the
                    ' offer to update the address file appears only for such a record.
                    If IsNumeric(_currentLocText) And Not _currentRow2 Is Nothing Then
                        Dim t As DialogResult
                        t = MessageBox.Show("Would you like to update your current address file with the same coordinates as the fetched local authority?", "New Coordinates Fetched", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If t = Windows.Forms.DialogResult.Yes Then
                            _currentRow2.Item("mapInfo") = _coordinateInput
                            ' True selects SaveRecord's confirmed path, which sends without
                            ' checking the profile-send settings.
                            SaveRecord(True)
                        End If
                    End If
                Else
                    MsgBox(s.GetUpperBound(0) - 1 & " local authorities was found matching that name.")
                End If
            End If
        End If

        Me.Cursor = Cursors.Default
    End Sub


    Private Sub OnItemSelected(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchButton.Click
        If ItemSelector.SelectedIndex >= 0 Then
            ' _itemKeys is indexed by the selector's position, so its entries must stay in the
            ' same order as ItemSelector's items.
            Dim tmp As String = getData(_baseUrl & "/boards/search/" & CStr(_itemKeys(ItemSelector.SelectedIndex)) & "/particular")
            If Len(tmp) > 0 Then
                MessageBox.Show(tmp, "State School Board Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else : MessageBox.Show("No information was found for the selected school board - error.", "New Coordinates Fetched", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

#Region "Properties"

    ''' <summary>
    ''' Fills the dialog from the values the caller set (row, coordinates, record id) and from the
    ''' saved settings. The look-up address comes from a setting (Dialogs/LookupUrl).
    ''' </summary>
    Public Sub LoadRow()
        _baseUrl = AppSettings.IniValue("Dialogs", "LookupUrl")
        ' With no LookupUrl setting, look-ups go to the local machine.
        If Len(_baseUrl) = 0 Then _baseUrl = "http://127.0.0.1"
        If IsNumeric(_currentLocText) Then _currentRow2 = _currentRow
        ' The box is ticked only when Option3 equals the settings' string form of True.
        ActiveCheckBox.Checked = (AppSettings.SettingValue("Option3") = CStr(AppSettings.BoolToShort(True)))
        ' Any Option1 value other than the two named ones, including an empty one, selects
        ' RegexMatchRadio.
        If AppSettings.SettingValue("Option1") = "Daily" Then
            ExactMatchRadio.Checked = True
        ElseIf AppSettings.SettingValue("Option1") = "Maximized" Then
            PrefixMatchRadio.Checked = True
        Else
            RegexMatchRadio.Checked = True
        End If
        UpdateCoordinateDisplay()
    End Sub

    Private Sub UpdateCoordinateDisplay()
        UserTextBox.Text = _coordinateInput
        LookupElevation()
    End Sub

    Private Sub SwitchLanguage()
        Me.Text = AppSettings.FormatText("cap_coordinates", Me.Text, "", "", "")
        ActionButton.Text = AppSettings.FormatText("cmd_close", ActionButton.Text, "", "", "")
    End Sub

    ' Degrees, minutes and seconds (or decimal degrees) to thousandths of a degree
    Private Function ParseCoordinate(ByVal text As String) As Double
        ' Degree, minute and second marks become spaces, so "51°30'36"" splits into 51, 30 and 36.
        Dim parts() As String = text.Replace(ChrW(176), " ").Replace("'", " ").Replace(Chr(34), " ").Trim.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim value As Double = 0
        Dim divisor As Double = 1
        For Each part As String In parts
            ' The parts are divided by 1, 60 and 3600 in turn: 51 + 0.5 + 0.01 = 51.51, returned
            ' as 51510. A non-numeric part still advances the divisor.
            If IsNumeric(part) Then value = value + Math.Abs(CDbl(part)) / divisor
            divisor = divisor * 60
        Next
        ' The sign comes only from a leading "-", because every part was added as an absolute
        ' value.
        If text.Trim.StartsWith("-") Then value = -value
        Return value * 1000
    End Function

#End Region

#Region "Data"


#Region "Web Data"

    Private Function getData(ByVal url As String) As String
        Try
            ' a look-up that follows the setting's address with no "/" between them gets one
            If Not url.StartsWith(_baseUrl & "/") Then url = url.Insert(Len(_baseUrl), "/")
            Dim client As New System.Net.WebClient
            Dim result As String = client.DownloadString(url)
            client.Dispose()
            Return result
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ' One line of a look-up answer, split into its comma separated fields (at least ten)
    Private Function getLAData(ByVal line As String) As String()
        ' The ten padding commas guarantee indexes 0 to 9 exist, e.g. "a,b" yields twelve
        ' elements.
        Return (line & ",,,,,,,,,,").Split(","c)
    End Function

    ''' <summary>
    ''' Returns the response text so that callers can compare it with "Complete".
    ''' </summary>
    Private Function ValidateSchedule(ByVal url As String, ByVal showResult As Boolean) As String
        Dim result As String = getData(url)
        If showResult Then MessageBox.Show(result, "State School Board Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return result
    End Function

    Private Sub SaveRecord(Optional ByVal confirmed As Boolean = False)
        Try
            ' A non-empty _contactTelText means nothing is sent.
            If Len(_contactTelText) > 0 Then
            Else
                Dim query As String = ""
                query = query & "/addresses/edit/" & CStr(_currentRow2("DataID"))

                query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("FullAddress")))

                ' The first two mapInfo fields hold east and north in degrees and are sent in
                ' millionths, in the same form as the look-up answers.
                Dim stq() As String = (CStr(_currentRow2("mapInfo")) & vbNewLine.Replace("}", ",") & ",").Split(",")
                If Not IsNumeric(stq(0)) Then stq(0) = String.Empty
                If Not IsNumeric(stq(1)) Then stq(1) = String.Empty
                stq(0) = CInt(stq(0).Trim * 1000000)
                stq(1) = CInt(stq(1).Trim * 1000000)
                query = query & "/" & stq(0)
                query = query & "/" & stq(1)

                ' LocationName and LocationNumber travel as one encoded segment, joined by a
                ' comma.
                query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("LocationName")) & "," & CStr(_currentRow2("LocationNumber")))

                query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("StreetName")))

                ' Only the text before the first comma is sent, e.g. "Road,Rd" sends "Road".
                If CStr(_currentRow2("StreetType")).Contains(",") Then
                    query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("StreetType")).Substring(0, InStr(CStr(_currentRow2("StreetType")), ",") - 1))
                Else
                    query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("StreetType")))
                End If

                query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("City")))

                query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("State")))

                query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("ZipCode")))

                query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("PhoneNumber")))

                query = query & "/" & System.Web.HttpUtility.UrlEncode(CStr(_currentRow2("EmailAddress")))

                ' _extraQuery is appended as it stands, without URL encoding.
                query = query & _extraQuery

                If confirmed Then
                    ' The edit request is sent only when the add request answers exactly
                    ' "Complete". The same query tail follows both prefixes.
                    If ValidateSchedule(_baseUrl & "/addresses/add/" & query, False) = "Complete" Then ValidateSchedule(_baseUrl & "/addresses/edit/" & query, False)
                Else
                    Dim emi As Boolean = False
                    If AppSettings.SettingValue("ProfileSendDefault") = "Send Profile/Odometer Information" Then emi = True
                    If AppSettings.SettingValue("ProfileSendMode") = "Send Profile/Odometer Information" Then emi = False
                    ' With "Do Not Send…" nothing is sent, and with "Send Profile/Odometer
                    ' Information" only the add request goes out. Any other mode also sends the
                    ' edit request after a "Complete" answer and shows its result.
                    If AppSettings.SettingValue("ProfileSendMode") <> "Do Not Send Profile/Odometer Information" Then
                        If ValidateSchedule(_baseUrl & "/addresses/add/" & query, False) = "Complete" Then
                            If AppSettings.SettingValue("ProfileSendMode") <> "Send Profile/Odometer Information" Then ValidateSchedule(_baseUrl & "/addresses/edit/" & query, True)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure while reading the row or sending is reported here with Err.Description
            ' rather than raised to the caller.
            MsgBox("Error Updating Web Address Database: " & Err.Description)
        End Try
    End Sub

#End Region

#End Region

End Class
