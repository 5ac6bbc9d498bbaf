' Checks a remote server for a newer release of the running application and can download and start
' it. RunUpdateCheck builds a text payload and posts it as UTF-8. The payload holds OS name,
' culture, memory, a license drive type, the database server kind, the installed version, one
' value from each of three queries and, depending on one ini setting, the MAC address and host
' name. The reply is split on '|'. Its fourth field is stored in AppSettings.UserName and searched
' for markers built from this machine's identifiers. A match shows a critical message, sets
' AppSettings.IsVerbose2 and closes the form. Unless the check is quiet, the first field is
' compared as a version, and on the user's consent a zip is downloaded, extracted, an executable
' started, a second report posted and the form closed.
Imports System.IO
Imports System.Net
Imports System.Web
Imports ICSharpCode.SharpZipLib.Zip
Imports JallaTo.modSQL

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' isAutomatic marks a check the user did not start: it lowers the online version by 10 before
    ''' comparing and hides the "no update" and error messages. quietCheck skips the status label,
    ''' the version comparison and every prompt, but still sends the report and applies the marker
    ''' checks on the reply.
    ''' </summary>
    Private Sub RunUpdateCheck(ByVal isAutomatic As Boolean, Optional ByVal quietCheck As Boolean = False)

        Try
            ' The status text is set only for non-quiet checks, but it is cleared at the end
            ' either way.
            If quietCheck = False Then
                StatusLabel2.Text = StringDecoder.DecodeString("", 58778)
                StatusLabel2.ForeColor = Color.Black
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim version As String = System.Windows.Forms.Application.ProductVersion
            Dim arr() As String = version.Split("."c)
            Dim majorversion As String = arr(0)
            Dim minorversion As String = arr(1)
            Dim buildversion As String = arr(2)
            ' Packs the version into one integer for comparison, e.g. 2.3.45 gives 2*10000 +
            ' 3*1000 + 45 = 23045. A ProductVersion with fewer than three parts throws here and
            ' ends in the outer handler, so nothing is sent.
            Dim iversion As Integer = Convert.ToInt32(arr(0)) * 10000 + Convert.ToInt32(arr(1)) * 1000 + Convert.ToInt32(arr(2)) * 1

            ' HDDID stays empty unless the ini read below succeeds; it is also sent in the
            ' post-update report.
            Dim HDDID As String = ""
            Dim extrainfo As String = ""
            Dim MACID As String = ""

            Try
                ' The empty test is repeated for each interface, so MACID ends up as the first
                ' non-empty physical address string.
                For Each netWrkInterface As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
                    If MACID = "" Then MACID = netWrkInterface.GetPhysicalAddress.ToString()
                Next
                ' The same ini comparison is repeated before the identity name and host name
                ' fields, so this one setting decides whether machine-identifying values go into
                ' the payload.
                If AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59787)) <> StringDecoder.DecodeString("", 60944) Then
                    extrainfo = extrainfo & StringDecoder.DecodeString("", 62575) & MACID
                End If
            Catch ex As Exception
            End Try

            ' Any exception in this block stops appending the remaining fields. The payload built
            ' so far, plus the field added after the block, is still sent.
            Try

                If isAutomatic = True Then
                    extrainfo &= StringDecoder.DecodeString("", 58069)
                Else
                    extrainfo &= StringDecoder.DecodeString("", 60708)
                End If
                extrainfo &= StringDecoder.DecodeString("", 58871) & HttpUtility.UrlEncode(Reporting.Host.Info.OSFullName)

                extrainfo &= StringDecoder.DecodeString("", 61069) & HttpUtility.UrlEncode(System.Globalization.CultureInfo.CurrentCulture.DisplayName.ToString)

                extrainfo &= StringDecoder.DecodeString("", 60596) & HttpUtility.UrlEncode(Reporting.Host.Info.TotalPhysicalMemory.ToString)

                Dim licenseDialog As New LicenseForm
                Dim drivetype As Long
                Dim licenseText As String = ""

                ' The dialog exists only for this call and is disposed right after. drivetype is
                ' read afterwards and is sent as 0 if the call leaves it unset.
                licenseDialog.RefreshLicenseStatus(drivetype, licenseText)
                licenseDialog.Dispose()
                extrainfo &= StringDecoder.DecodeString("", 63738) & CStr(drivetype)

                extrainfo &= StringDecoder.DecodeString("", 61482) & CStr(CInt(AppSettings.BoolToShort(AppSettings.AllowEmptyValues)))

                Dim eStartDate As String = ""
                ' If GetUpperUserName fails or returns Nothing, Replace throws and the value stays
                ' empty, so the product name is used below. An empty result also gets no prefix.
                Try
                    Dim sqlg As New SessionInfoReader
                    eStartDate = sqlg.GetUpperUserName()
                    sqlg = Nothing

                    eStartDate = eStartDate.Replace(StringDecoder.DecodeString("", 57386), StringDecoder.DecodeString("", 61491))
                    If eStartDate <> "" Then eStartDate = StringDecoder.DecodeString("", 61553) & eStartDate
                Catch ex As Exception
                End Try

                If eStartDate = "" Then eStartDate = Reporting.Product.Name.ToString

                If AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59787)) <> StringDecoder.DecodeString("", 60944) Then
                    extrainfo &= StringDecoder.DecodeString("", 58560) & HttpUtility.UrlEncode(eStartDate)
                End If

                If AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 59787)) <> StringDecoder.DecodeString("", 60944) Then
                    extrainfo &= StringDecoder.DecodeString("", 63520) & HttpUtility.UrlEncode(Reporting.Host.Name.ToString)
                End If


                ' HDDID comes from an ini file under AppSettings.Company and defaults to "" when
                ' the key is absent.
                Dim newreg As New IniFile(AppSettings.Company & StringDecoder.DecodeString("", 61016))
                HDDID = Convert.ToString(newreg.ReadString(StringDecoder.DecodeString("", 59289), StringDecoder.DecodeString("", 61512), ""))
                newreg = Nothing

                extrainfo &= StringDecoder.DecodeString("", 61246) & HttpUtility.UrlEncode(HDDID)
                extrainfo &= StringDecoder.DecodeString("", 62286) & HttpUtility.UrlEncode(AppSettings.Recipient)

                ' Exactly one of three markers is appended, and MySQL is tested first.
                If Using_MySQL_Server = True Then
                    extrainfo &= StringDecoder.DecodeString("", 62941)
                ElseIf Using_SQL_Server = True Then
                    extrainfo &= StringDecoder.DecodeString("", 58251)
                Else
                    extrainfo &= StringDecoder.DecodeString("", 59224)
                End If

                ' The version is sent as dotted parts, not as the packed integer.
                extrainfo = extrainfo & StringDecoder.DecodeString("", 59594) & majorversion & StringDecoder.DecodeString("", 59042) & minorversion & StringDecoder.DecodeString("", 59042) & buildversion
                extrainfo &= StringDecoder.DecodeString("", 57514) & CStr(AppSettings.CommandTimeout)

                ' Each of the three queries reads the first row of the first table; Select("")
                ' returns all rows. A result with no rows makes the (0) index throw, which ends
                ' the block and drops the later fields.
                Dim strSQL As String = StringDecoder.DecodeString("", 57565)
                Dim dsT As DataSet = SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)
                Dim drT As DataRow = dsT.Tables(0).Select("")(0)
                extrainfo &= StringDecoder.DecodeString("", 62050) & CStr(drT.Item(StringDecoder.DecodeString("", 59497)))

                strSQL = StringDecoder.DecodeString("", 58884)
                dsT = SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)
                drT = dsT.Tables(0).Select("")(0)
                extrainfo &= StringDecoder.DecodeString("", 61616) & CStr(drT.Item(StringDecoder.DecodeString("", 59497)))

                strSQL = StringDecoder.DecodeString("", 61064)
                dsT = SQL_Read_DataSet(strSQL, Nothing, False, False, False, False)
                drT = dsT.Tables(0).Select("")(0)
                extrainfo &= StringDecoder.DecodeString("", 58294) & CStr(drT.Item(StringDecoder.DecodeString("", 59497)))
                extrainfo &= StringDecoder.DecodeString("", 61858) & HttpUtility.UrlEncode(AppSettings.SessionKey)

            Catch ex As Exception
            End Try

            ' This field sits outside the inner Try, so it is present even when the middle block
            ' failed.
            extrainfo &= StringDecoder.DecodeString("", 61297) & AppSettings.SettingValue(StringDecoder.DecodeString("", 58097))
            Dim bData() As Byte
            bData = System.Text.Encoding.UTF8.GetBytes(extrainfo)

            Dim client As New System.Net.WebClient
            ' Default network credentials go to the proxy unless the setting equals the compared
            ' value; the same test is used for the download and the second report.
            If AppSettings.SettingValue(StringDecoder.DecodeString("", 60499)) <> StringDecoder.DecodeString("", 60944) Then
                client.Proxy.Credentials = CredentialCache.DefaultNetworkCredentials
            End If
            client.Headers.Add(StringDecoder.DecodeString("", 59730), StringDecoder.DecodeString("", 63082))
            ' Network or server failures here jump to the outer handler, so the reply checks never
            ' run.
            Dim data() As Byte = client.UploadData(StringDecoder.DecodeString("", 59631) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 57560), StringDecoder.DecodeString("", 63037), bData)
            client.Dispose()

            Dim responseString As String = System.Text.Encoding.UTF8.GetString(data)

            bData = Nothing

            Dim arrresponsestring() As String = responseString.Split("|"c)

            ' At least three fields are needed; fewer leads to the "no information" branch. When
            ' the fourth field is missing, AppSettings.UserName keeps whatever value it held
            ' before, and the checks below run against that.
            If arrresponsestring.GetUpperBound(0) >= 2 Then
                If arrresponsestring.GetUpperBound(0) >= 3 Then
                    AppSettings.UserName = arrresponsestring(3)
                End If

                ' Each check builds a marker from a prefix, a local identifier and a shared
                ' suffix, and looks for it in the fourth field. The length guards stop empty or
                ' short identifiers from matching. Me.Close does not leave the method, so later
                ' checks and the version comparison still run.
                If Len(MACID) > 6 And AppSettings.UserName.Contains(StringDecoder.DecodeString("", 60485) & MACID & StringDecoder.DecodeString("", 60849)) Then
                    MsgBox(StringDecoder.DecodeString("", 59475), MsgBoxStyle.Critical)
                    AppSettings.IsVerbose2 = True
                    Me.Close()
                End If

                If Len(Reporting.Host.Name.ToString) > 6 And AppSettings.UserName.Contains(StringDecoder.DecodeString("", 62008) & Reporting.Host.Name.ToString & StringDecoder.DecodeString("", 60849)) Then
                    MsgBox(StringDecoder.DecodeString("", 59475), MsgBoxStyle.Critical)
                    AppSettings.IsVerbose2 = True
                    Me.Close()
                End If

                If Len(MACID) > 6 And Len(Reporting.Host.Name.ToString) > 6 And AppSettings.UserName.Contains(StringDecoder.DecodeString("", 63133) & MACID & StringDecoder.DecodeString("", 62510) & Reporting.Host.Name.ToString & StringDecoder.DecodeString("", 60849)) Then
                    MsgBox(StringDecoder.DecodeString("", 59475), MsgBoxStyle.Critical)
                    AppSettings.IsVerbose2 = True
                    Me.Close()
                End If

                ' Matches the packed version number, e.g. 23045, rather than the dotted form.
                If AppSettings.UserName.Contains(StringDecoder.DecodeString("", 62353) & CStr(iversion) & StringDecoder.DecodeString("", 60849)) Then
                    MsgBox(StringDecoder.DecodeString("", 62411), MsgBoxStyle.Critical)
                    AppSettings.IsVerbose2 = True
                    Me.Close()
                End If

                ' A missing or unreadable file is ignored. Content of ten characters or fewer is
                ' not checked, and the value is trimmed before matching.
                Try
                    Dim MACIDS As String = ""
                    MACIDS = File.ReadAllText(AppSettings.Company & StringDecoder.DecodeString("", 62864))
                    If Len(MACIDS) > 10 Then
                        If AppSettings.UserName.Contains(StringDecoder.DecodeString("", 60545) & MACIDS.Trim & StringDecoder.DecodeString("", 60849)) Then
                            MsgBox(StringDecoder.DecodeString("", 59475), MsgBoxStyle.Critical)
                            AppSettings.IsVerbose2 = True
                            Me.Close()
                        End If
                    End If

                Catch ex As Exception
                End Try

                If quietCheck = False Then

                    ' The server version is packed the same way as the local one. A reply version
                    ' with fewer than three parts throws into the outer handler.
                    Dim onlineversion As String = arrresponsestring(0)
                    Dim oversion() As String = onlineversion.Split("."c)
                    Dim oMajorversion As String = oversion(0)
                    Dim oMinorversion As String = oversion(1)
                    Dim oBuildversion As String = oversion(2)
                    Dim ioversion As Integer = Convert.ToInt32(oversion(0)) * 10000 + Convert.ToInt32(oversion(1)) * 1000 + Convert.ToInt32(oversion(2)) * 1

                    ' Automatic checks need a larger gap to prompt. With local 23045 and online
                    ' 2.3.50, 23050 - 10 = 23040 is not greater, so only a manual check prompts.
                    ' Online 2.3.60 gives 23050 and prompts in both cases.
                    If isAutomatic = True Then
                        ioversion = ioversion - 10
                    End If

                    If ioversion > iversion Then
                        Dim SystemX As String = arrresponsestring(1)
                        Dim Notes As String = arrresponsestring(2)
                        ' The second field gets a separator appended only when it is longer than
                        ' one character; an empty or one-character field adds nothing.
                        If Len(SystemX) > 1 Then
                            SystemX = SystemX & StringDecoder.DecodeString("", 59121)
                        End If
                        Dim updateResult As DialogResult = System.Windows.Forms.MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 60308), StringDecoder.DecodeString("", 63570), "", "", "") & StringDecoder.DecodeString("", 61491) & arrresponsestring(0) & StringDecoder.DecodeString("", 59121) & SystemX & AppSettings.FormatText(StringDecoder.DecodeString("", 58119), StringDecoder.DecodeString("", 62317), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        If updateResult = DialogResult.Yes Then

                            Try

                                ' Both files are removed first. If the zip lacks the executable,
                                ' Process.Start then fails instead of starting a leftover copy.
                                If File.Exists(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 61901)) Then
                                    File.Delete(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 61901))
                                End If
                                If File.Exists(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 57587)) Then
                                    File.Delete(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 57587))
                                End If

                                Dim DLClient As New System.Net.WebClient
                                If AppSettings.SettingValue(StringDecoder.DecodeString("", 60499)) <> StringDecoder.DecodeString("", 60944) Then

                                    DLClient.Proxy.Credentials = CredentialCache.DefaultNetworkCredentials
                                End If
                                DLClient.DownloadFile(StringDecoder.DecodeString("", 59631) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 58658), AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 61901))
                                Dim fastZip As New FastZip
                                ' An empty filter extracts every entry into
                                ' AppSettings.AppDataDirectory, next to the zip.
                                fastZip.ExtractZip(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 61901), AppSettings.AppDataDirectory, "")
                                Process.Start(AppSettings.AppDataDirectory & StringDecoder.DecodeString("", 57587))

                                ' The second report carries the dotted version, isAutomatic as
                                ' True or False, and HDDID. It is sent after the new process
                                ' starts, so a failure here still leaves that process running,
                                ' shows the error and keeps the form open.
                                bData = System.Text.Encoding.UTF8.GetBytes(StringDecoder.DecodeString("", 59093) & majorversion & StringDecoder.DecodeString("", 59042) & minorversion & StringDecoder.DecodeString("", 59042) & buildversion & StringDecoder.DecodeString("", 63028) & CStr(isAutomatic) & StringDecoder.DecodeString("", 61940) & HttpUtility.UrlEncode(HDDID))
                                client = New System.Net.WebClient
                                If AppSettings.SettingValue(StringDecoder.DecodeString("", 60499)) <> StringDecoder.DecodeString("", 60944) Then
                                    client.Proxy.Credentials = CredentialCache.DefaultNetworkCredentials
                                End If
                                client.Headers.Add(StringDecoder.DecodeString("", 59730), StringDecoder.DecodeString("", 63082))
                                data = client.UploadData(StringDecoder.DecodeString("", 59631) & AppSettings.BackupFileName & StringDecoder.DecodeString("", 60937), StringDecoder.DecodeString("", 63037), bData)
                                client.Dispose()

                                bData = Nothing
                                ' The flag is set before closing, as on the marker-match paths.
                                AppSettings.IsVerbose2 = True

                                Me.Close()
                            Catch ex As Exception
                                ' Any failure in download, extraction, start or the second report
                                ' shows the full exception text; the form stays open.
                                MsgBox(StringDecoder.DecodeString("", 60255) & ex.ToString)
                            End Try

                        End If
                    Else

                        ' The "up to date" message appears only for a manual check.
                        If quietCheck = False And isAutomatic = False Then
                            System.Windows.Forms.MessageBox.Show(AppSettings.FormatText(StringDecoder.DecodeString("", 63421), StringDecoder.DecodeString("", 60855), "", "", ""), StringDecoder.DecodeString("", 58085), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            Else
                ' A reply with fewer than three fields is reported only to a manual, non-quiet
                ' check.
                If quietCheck = False And isAutomatic = False Then
                    MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 61846), StringDecoder.DecodeString("", 62855), "", "", ""), MsgBoxStyle.Information)
                End If
            End If

            ' The cursor and status label are reset on every path that does not throw, including
            ' after Me.Close was called above.
            Cursor.Current = Cursors.Default
            StatusLabel2.Text = ""
            StatusLabel2.ForeColor = Color.Black

        Catch ex As Exception
            ' Automatic checks fail silently apart from clearing the label. Err.Description holds
            ' the message of the exception just caught.
            If quietCheck = False Then
                StatusLabel2.Text = ""
                If isAutomatic = False Then MsgBox(StringDecoder.DecodeString("", 62381) & Err.Description)
            End If

            Cursor.Current = Cursors.Default
        End Try

    End Sub

End Class
