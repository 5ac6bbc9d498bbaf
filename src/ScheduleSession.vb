''' <summary>
''' Signs a user into the session and copies that user's database row into the shared AppSettings
''' state. AppInfo is the entry point. It may first check the credentials against a directory, then
''' looks up the user by employee number alone, or by employee number plus the Hash of the password,
''' and may fall back to LoadById(0, False). Both AppInfo and LoadById pass the first matching row
''' to ApplyUser, which fills display, filter, permission and host fields, may make one extra
''' LoadById hop to a linked user, and writes a log row. A DisplayPage of -1 means no user is
''' loaded, and every failure path sets it.
''' </summary>
Public Class ScheduleSession

    ''' <summary>
    ''' Returns the Base64 text of the SHA-256 digest of the input, so the result is always 44
    ''' characters: 32 bytes encode to 43 characters plus one '=' pad.
    ''' </summary>
    Public Function Hash(ByVal strIn As String) As String

        Dim sOut As String
        Dim SHA256 As System.Security.Cryptography.SHA256Managed
        Dim HashValue As Byte()
        Dim messageBytes As Byte()

        ' Len is 0 for Nothing as well as for "", so a null password is replaced with a decoded
        ' default before hashing rather than reaching GetBytes.
        If Len(strIn) = 0 Then
            strIn = StringDecoder.DecodeString("", 60942)
        End If

        SHA256 = Nothing

        Try

            'convert the string to bytes and grab the SHA256 hash for the password
            HashValue = Nothing
            ' Encoding.Unicode is UTF-16 little-endian, two bytes per character, so "ab" hashes as
            ' 4 bytes; stored hashes only match if they were built from the same encoding.
            messageBytes = System.Text.Encoding.Unicode.GetBytes(strIn)

            SHA256 = New System.Security.Cryptography.SHA256Managed
            SHA256.Initialize()
            messageBytes = SHA256.ComputeHash(messageBytes)

            'convert the bytes to a string...
            sOut = Convert.ToBase64String(messageBytes)

        Finally

            'Dispose of object for performance and security...
            If SHA256 IsNot Nothing Then
                ' The Finally block clears the hasher even when hashing throws; the exception then
                ' goes on to the caller, and AppInfo's Catch reports it.
                SHA256.Clear()
                SHA256 = Nothing
            End If

        End Try

        Return sOut

    End Function

    ''' <summary>
    ''' Loads the user with the given integer key and returns True if at least one row matched.
    ''' allowAdmin is passed on to ApplyUser, where True skips copying the display fields and blocks
    ''' a second linked-user hop.
    ''' </summary>
    Public Function LoadById(ByVal lngEmployeeKey As Integer, ByVal allowAdmin As Boolean) As Boolean

        Dim strSQL As String

        'Create the SQL query to return the user specified...
        Try
            ' CStr of an Integer yields only digits and an optional minus sign, so the key needs
            ' no quote escaping.
            strSQL = StringDecoder.DecodeString("", 62877) & CStr(lngEmployeeKey) & ""

            Dim drs() As DataRow
            Dim rSet As DataSet = Nothing

            'Create a DataTable to hold the query results...
            drs = JallaTo.modSQL.SQL_Read_DataSet(strSQL, rSet, True, False, False, False).Tables(0).Select

            'Verify the user exists in the database...
            If drs.GetUpperBound(0) >= 0 Then
                ' GetUpperBound(0) is -1 for an empty array, so this runs only when a row exists;
                ' if several rows match, only the first is used.
                Call ApplyUser(drs(0), allowAdmin)
                Return True
            End If

            ' -1 marks "no user loaded", so ApplyUser's later log write, which needs DisplayPage >
            ' 0, cannot run for this session.
            AppSettings.DisplayPage = -1
            Return False

        Catch ex As Exception
            MsgBox(StringDecoder.DecodeString("", 61268) & Err.Description)
            AppSettings.DisplayPage = -1
            Return False
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Authenticates by employee number and password and returns True once a user row has been
    ''' applied.
    ''' </summary>
    Public Function AppInfo(ByVal strEmployeeNumber As String, ByVal strPassword As String) As Boolean

        Dim blnDirectoryLogon As Boolean = False
        Dim objAuth As DirectoryAuthenticator
        Dim drs() As DataRow
        Dim rSet As DataSet
        Dim strSQL As String

        ' If either argument is Nothing, the directory step is skipped and the password query
        ' below is used directly.
        If strEmployeeNumber IsNot Nothing And strPassword IsNot Nothing Then

            If AppSettings.SettingValue(StringDecoder.DecodeString("", 58935)) = StringDecoder.DecodeString("", 61084) Then

                ' The bind is attempted when at least one of the two strings is non-empty.
                If Len(strEmployeeNumber) > 0 Or Len(strPassword) > 0 Then
                    Try
                        objAuth = New DirectoryAuthenticator
                        If objAuth.BindDirectory(AppSettings.SettingValue(StringDecoder.DecodeString("", 62614)), strEmployeeNumber, strPassword) Then
                            blnDirectoryLogon = True
                        Else
                            ' A failed bind only shows a message; blnDirectoryLogon stays False,
                            ' so the database password check below still runs.
                            MsgBox(StringDecoder.DecodeString("", 60219))
                        End If
                        objAuth = Nothing
                    Catch ex As Exception
                        ' Directory exceptions are also only reported, and the same password-query
                        ' path follows.
                        MsgBox(StringDecoder.DecodeString("", 59148) & Err.Description)
                    End Try
                End If

            End If

        End If

        Try
            If blnDirectoryLogon Then
                ' After a successful bind, the password is not checked again. Single quotes are
                ' doubled so the number fits inside a quoted SQL literal; for example O'Neil
                ' becomes O''Neil.
                strSQL = StringDecoder.DecodeString("", 58837) & Replace(strEmployeeNumber, "'", "''") & StringDecoder.DecodeString("", 62043)
                rSet = Nothing
                drs = JallaTo.modSQL.SQL_Read_DataSet(strSQL, rSet, True, False, False, False).Tables(0).Select
            Else
                ' Base64 output contains only letters, digits, '+', '/' and '=', so the hash can
                ' be appended without quote escaping.
                strSQL = StringDecoder.DecodeString("", 58837) & Replace(strEmployeeNumber, "'", "''") & StringDecoder.DecodeString("", 58358) & Hash(strPassword) & StringDecoder.DecodeString("", 62043)
                rSet = Nothing
                drs = JallaTo.modSQL.SQL_Read_DataSet(strSQL, rSet, True, False, False, False).Tables(0).Select
            End If

            'Verify the user exists in the database...
            If drs.GetUpperBound(0) >= 0 Then
                ' AppInfo always passes False, so the row's display fields are copied and a
                ' linked-user hop is allowed.
                Call ApplyUser(drs(0), False)
                Return True
            End If

            ' This warning appears only when the directory accepted the credentials but no
            ' database row matched.
            If blnDirectoryLogon Then MsgBox(StringDecoder.DecodeString("", 58302), MsgBoxStyle.Exclamation)

            ' This setting decides whether an unmatched login fails outright or loads the key-0
            ' record instead.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 61855)) = StringDecoder.DecodeString("", 61084) Then
                AppSettings.DisplayPage = -1
                Return False
            End If

            ' The fallback's result becomes AppInfo's result, including its DisplayPage of -1 if
            ' key 0 is missing.
            Return LoadById(0, False)

        Catch ex As Exception
            ' Also catches exceptions thrown by Hash and by the queries.
            MsgBox(StringDecoder.DecodeString("", 62051) & Err.Description)
            AppSettings.DisplayPage = -1
            Return False
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Copies one user row into AppSettings. Any exception not caught here, such as a failed
    ''' Convert or CBool on a null column, goes to the calling function's Catch, which sets
    ''' DisplayPage to -1.
    ''' </summary>
    Private Sub ApplyUser(ByVal userRow As DataRow, ByVal allowAdmin As Boolean)

        Dim found As Boolean
        Dim reader As SessionInfoReader
        Dim fields() As String
        Dim savedUserId As Integer
        Dim rSet As DataSet
        Dim groupSet As DataSet
        Dim extraMembers As String
        Dim hasMember As Boolean
        Dim userName As String

        If Not allowAdmin Then
            ' If the conversion below throws, DisplayPage is left at -1 rather than at the
            ' previous user's value.
            AppSettings.DisplayPage = -1
            AppSettings.DisplayPage = Convert.ToInt32(userRow(StringDecoder.DecodeString("", 58281)))
            ' Concatenating with "" guarantees a String value even when the column holds no text.
            AppSettings.Recipient = "" & Convert.ToString(userRow(StringDecoder.DecodeString("", 58617)))
            AppSettings.Subject = "" & Convert.ToString(userRow(StringDecoder.DecodeString("", 61316)))
            AppSettings.Subject = AppSettings.AddSingleQuotes(AppSettings.Subject)
            AppSettings.Notes = "" & Convert.ToString(userRow(StringDecoder.DecodeString("", 63501)))
        End If

        AppSettings.HostName = ""
        Try
            reader = New SessionInfoReader
            AppSettings.HostName = reader.GetUpperUserName()
            reader = Nothing
            AppSettings.HostName = AppSettings.HostName.Replace(StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 61491))
            If AppSettings.HostName <> "" Then AppSettings.HostName = StringDecoder.DecodeString("", 61553) & AppSettings.HostName
        Catch ex As Exception
        End Try

        If AppSettings.HostName = "" Then AppSettings.HostName = Environment.MachineName.Replace(StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 61491))

        Try
            ' The '|'-separated column is split after appending a decoded suffix. If the array has
            ' fewer than eight elements, or the column is null, the Catch sets Comment to empty
            ' and Items to the split of the suffix alone.
            fields = (CStr(userRow(StringDecoder.DecodeString("", 60463))) & StringDecoder.DecodeString("", 62126)).Split("|"c)

            ' The eighth element, when numeric, is the key of a linked user whose row replaces
            ' this one.
            If Len(fields(7)) > 0 Then
                If IsNumeric(fields(7)) Then
                    If Not allowAdmin Then
                        savedUserId = AppSettings.DisplayPage
                        If Not LoadById(CInt(fields(7)), True) Then
                            MsgBox(StringDecoder.DecodeString("", 63215) & fields(7) & StringDecoder.DecodeString("", 62043), MsgBoxStyle.Critical)
                            ' A failed nested LoadById set DisplayPage to -1, so this user's value
                            ' is restored and processing continues with this row.
                            AppSettings.DisplayPage = savedUserId
                        Else
                            Exit Sub
                        End If
                    Else
                        MsgBox(StringDecoder.DecodeString("", 62786))
                    End If
                End If
            End If

            AppSettings.Comment = "" & fields(0)
            ' Items holds every split element, including any that came from the appended suffix.
            AppSettings.Items = fields
        Catch ex As Exception
            AppSettings.Comment = ""
            AppSettings.Items = StringDecoder.DecodeString("", 62126).Split("|"c)
        End Try

        AppSettings.ExtraFilter = "" & Convert.ToString(userRow(StringDecoder.DecodeString("", 62403)))
        AppSettings.ExtraFilter = AppSettings.ExtraFilter.Replace(StringDecoder.DecodeString("", 58281), StringDecoder.DecodeString("", 59082))
        AppSettings.ExtraFilter = AppSettings.ExtraFilter.Replace(StringDecoder.DecodeString("", 63566), "")

        If Len(AppSettings.ExtraFilter) > 2 Then

            If AppSettings.ExtraFilter.Substring(0, 1) <> StringDecoder.DecodeString("", 59082) Then

                ' found starts False and is set in only one of the two branches per call. It
                ' records whether any cached group key appears in the list, wrapped in the
                ' delimiter.
                For Each groupRow As DataRow In JallaTo.modSQL.Global_DataTable_Groups.Select("")
                    If AppSettings.ExtraFilter.Contains(StringDecoder.DecodeString("", 60849) & CStr(groupRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then
                        found = True
                        Exit For
                    End If
                Next

                ' When no group key is listed, members of the listed values are queried, and each
                ' member key not already present is appended wrapped in delimiters, so no key is
                ' added twice.
                If Not found Then
                    rSet = Nothing
                    Dim memberSet As DataSet = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 60792) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505), rSet, False, False, False, False)
                    For Each memberRow As DataRow In memberSet.Tables(0).Select()
                        If Not AppSettings.ExtraFilter.Contains(StringDecoder.DecodeString("", 60849) & CStr(memberRow(StringDecoder.DecodeString("", 57565))) & StringDecoder.DecodeString("", 60849)) Then AppSettings.ExtraFilter = AppSettings.ExtraFilter & StringDecoder.DecodeString("", 60849) & CStr(memberRow(StringDecoder.DecodeString("", 57565))) & StringDecoder.DecodeString("", 60849)
                    Next
                Else
                    ' When a group key is listed, each matching cached group adds all of its
                    ' members only if none of them is already in ExtraFilter. The additions are
                    ' gathered in extraMembers, with a delimiter before each one, and appended
                    ' after the loop, so they do not affect the checks for later groups.
                    extraMembers = ""
                    groupSet = Nothing
                    For Each groupRow As DataRow In JallaTo.modSQL.Global_DataTable_Groups.Select(StringDecoder.DecodeString("", 62813) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505))
                        hasMember = False
                        rSet = Nothing
                        ' One query runs for each matching group.
                        groupSet = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 62206) & CStr(groupRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 59505), rSet, False, False, False, False)

                        For Each memberRow As DataRow In groupSet.Tables(0).Select()
                            If AppSettings.ExtraFilter.Contains(StringDecoder.DecodeString("", 60849) & CStr(memberRow(StringDecoder.DecodeString("", 57465))) & StringDecoder.DecodeString("", 60849)) Then
                                hasMember = True
                                Exit For
                            End If
                        Next

                        If Not hasMember Then
                            For Each memberRow As DataRow In groupSet.Tables(0).Select()
                                If Not AppSettings.ExtraFilter.Contains(StringDecoder.DecodeString("", 60849) & CStr(memberRow(StringDecoder.DecodeString("", 57465))) & StringDecoder.DecodeString("", 60849)) Then extraMembers = extraMembers & StringDecoder.DecodeString("", 60849) & CStr(memberRow(StringDecoder.DecodeString("", 57465)))
                            Next
                        End If
                    Next
                    groupSet = Nothing
                    AppSettings.ExtraFilter += extraMembers
                End If

            Else

                For Each groupRow As DataRow In JallaTo.modSQL.Global_DataTable_Groups.Select("")
                    If AppSettings.ExtraFilter.Contains(StringDecoder.DecodeString("", 60849) & CStr(groupRow(StringDecoder.DecodeString("", 58281))) & StringDecoder.DecodeString("", 60849)) Then
                        found = True
                        Exit For
                    End If
                Next

                If Not found Then
                Else
                    rSet = Nothing
                    ' In this branch, members are expanded only when a group key is listed;
                    ' otherwise ExtraFilter is left unchanged.
                    Dim memberSet As DataSet = JallaTo.modSQL.SQL_Read_DataSet(StringDecoder.DecodeString("", 62206) & AppSettings.JoinColumnValues(Nothing, Nothing, AppSettings.ExtraFilter, False) & StringDecoder.DecodeString("", 59505), rSet, False, False, False, False)
                    For Each memberRow As DataRow In memberSet.Tables(0).Select()
                        If Not AppSettings.ExtraFilter.Contains(StringDecoder.DecodeString("", 60849) & CStr(memberRow(StringDecoder.DecodeString("", 57465))) & StringDecoder.DecodeString("", 60849)) Then AppSettings.ExtraFilter = AppSettings.ExtraFilter & StringDecoder.DecodeString("", 60849) & CStr(memberRow(StringDecoder.DecodeString("", 57465))) & StringDecoder.DecodeString("", 60849)
                    Next
                End If

            End If

            ' This final Replace applies to the result of both branches.
            AppSettings.ExtraFilter = AppSettings.ExtraFilter.Replace(StringDecoder.DecodeString("", 58359), StringDecoder.DecodeString("", 60849))

        End If

        AppSettings.Period = "" & Convert.ToString(userRow(StringDecoder.DecodeString("", 63046)))
        ' CBool throws on a null column, and the caller's Catch then ends the login with
        ' DisplayPage at -1.
        AppSettings.IsOffline = CBool(userRow(StringDecoder.DecodeString("", 57770)))
        AppSettings.IsLocked = CBool(userRow(StringDecoder.DecodeString("", 57590)))
        AppSettings.IsLocked = AppSettings.IsLocked
        AppSettings.AllowEdit = CBool(userRow(StringDecoder.DecodeString("", 61432)))
        AppSettings.AllowDelete = CBool(userRow(StringDecoder.DecodeString("", 63509)))
        AppSettings.AllowExport = CBool(userRow(StringDecoder.DecodeString("", 61883)))

        ' When this setting is on, the user is warned and the row's flags are overridden so the
        ' session is locked, not offline, and cannot edit, delete or export.
        If AppSettings.SettingValue(StringDecoder.DecodeString("", 61921)) = StringDecoder.DecodeString("", 61084) Then
            MessageBox.Show(StringDecoder.DecodeString("", 60635), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            AppSettings.IsOffline = False
            AppSettings.IsLocked = True
            AppSettings.IsLocked = True
            AppSettings.AllowEdit = False
            AppSettings.AllowDelete = False
            AppSettings.AllowExport = False
        End If

        Try
            ' Writes a log entry only for a loaded user. Any failure here is swallowed, so logging
            ' never undoes the login.
            If AppSettings.DisplayPage > 0 Then
                userName = ""
                Try
                    reader = New SessionInfoReader
                    userName = reader.GetUpperUserName()
                    reader = Nothing
                    userName = userName.Replace(StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 61491))
                    If userName <> "" Then userName = StringDecoder.DecodeString("", 61553) & userName
                Catch ex As Exception
                End Try

                If userName = "" Then userName = My.User.Name.ToString()

                Dim strConnection As String = ""
                ' The inserted row holds the computer name, user name and version joined by a
                ' decoded separator, then Subject plus HostName, then the current time in a
                ' decoded format.
                JallaTo.modSQL.SQL_Write_DataSet(strConnection, StringDecoder.DecodeString("", 59604) & AppSettings.AddSingleQuotes(My.Computer.Name.ToString() & StringDecoder.DecodeString("", 60875) & userName & StringDecoder.DecodeString("", 60875) & GetVersionString()) & StringDecoder.DecodeString("", 62315) & AppSettings.AddSingleQuotes(AppSettings.Subject & StringDecoder.DecodeString("", 57628) & AppSettings.HostName) & StringDecoder.DecodeString("", 62315) & Now.ToString(StringDecoder.DecodeString("", 58511)) & StringDecoder.DecodeString("", 59676), Nothing, Nothing, False)
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Function GetVersionString() As String

        Dim version As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version

        Return version.Major.ToString() & StringDecoder.DecodeString("", 59042) & version.Minor.ToString() & StringDecoder.DecodeString("", 59042) & version.Build.ToString()

    End Function

End Class
