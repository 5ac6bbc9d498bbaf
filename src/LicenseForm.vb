' Shows and enforces the application's license state on a form. RefreshLicenseStatus runs when the
' form loads and again after a new key is entered, and it reads the license file and the stored
' registration name. A file not yet in the compact "~" form is checked by VerifyLicense through
' the Infralution licensing library and, if it passes, is re-encoded into a checksummed code. That
' code is then decoded to set the shared IS_Pro and IS_Lite flags, the status and progress labels,
' AppSettings.SessionKey and AppSettings.AllowEmptyValues, and the key and support buttons read
' these later. The request button builds a support request string from the machine name, the
' entered name and a CheckSum code.
Imports Infralution.Licensing

Imports JallaTo

Public Class LicenseForm

    ''' <summary>
    ''' Passed with strLicenseFile to EncryptedLicenseProvider.GetLicense in VerifyLicense.
    ''' </summary>
    Dim strLicenseParameters As String = "<LICENSE_PARAMETERS>"
    ''' <summary>
    ''' Path of the license file under the company folder; RefreshLicenseStatus reads the same path
    ''' directly as text.
    ''' </summary>
    Dim strLicenseFile As String = AppSettings.Company & "\system_files\depricated.dll"
    ''' <summary>
    ''' Key handed to EvaluationMonitor when no encrypted license is found.
    ''' </summary>
    Dim strEvaluationKey As String = "ssmxx000"
    ''' <summary>
    ''' Result of the last VerifyLicense call, returned as its value; every branch there assigns it.
    ''' </summary>
    Dim blnLicensed As Boolean = True
    ''' <summary>
    ''' Last CheckSum code built by the request button.
    ''' </summary>
    Dim strRequestCode As String = ""
    ''' <summary>
    ''' Days left as computed by the last VerifyLicense call; stays 0 until VerifyLicense has run,
    ''' and it goes into the support request and support launch strings.
    ''' </summary>
    Dim lngDaysLeft As Int64
    ''' <summary>
    ''' Set by VerifyLicense for PL/PF/PO and VL/VN licenses, then read by RefreshLicenseStatus when
    ''' it builds the user checksum, so VerifyLicense must run first.
    ''' </summary>
    Dim strLicenseUser As String = ""

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        InitText()

    End Sub

    ''' <summary>
    ''' Reduces a string to a six-character code. The first character is skipped; each later
    ''' character's code times its index times 123456 contributes its last six digits to a sum that
    ''' is itself cut to six digits. Example "AB": 66*1*123456 = 8148096, giving 148096, so the
    ''' result is "148096". For a string of one character or empty, the loop does not run and
    ''' "0808080" trims to "808080".
    ''' </summary>
    Private Function CheckSum(ByVal strWord As String) As String
        Dim lngTemp As Int64 = 0
        Dim lngSum As Int64 = 0
        ' Appending an empty string turns Nothing into "", so Len and Substring work on a real
        ' string.
        strWord &= ""
        For x As Integer = 0 To Len(strWord) - 2
            lngTemp = Asc(strWord.Substring(x + 1, 1)) * (x + 1) * 123456
            lngSum += CLng(CStr(lngTemp).Substring(Len(CStr(lngTemp)) - 6, 6))
            ' Keeps only the low six digits so the running sum never grows past six digits.
            If Len(CStr(lngSum)) > 6 Then lngSum = CLng(CStr(lngSum).Substring(Len(CStr(lngSum)) - 6, 6))
        Next
        ' Short sums are padded on the left from the "080808" prefix rather than with zeros, e.g.
        ' a sum of 1234 gives "081234".
        Dim strResult As String = "080808" & CStr(lngSum)
        Return strResult.Substring(Len(strResult) - 6, 6)
    End Function

    ''' <summary>
    ''' Inserts a dash after every fifth character and drops a trailing one, e.g. "ABCDEFGHIJ"
    ''' becomes "ABCDEFGHIJ" grouped as "ABCDE-FGHIJ".
    ''' </summary>
    Private Function CheckTwist(ByVal str As String) As String
        Dim strResult As String = ""
        For i As Integer = 0 To Len(str) - 1
            strResult &= str.Substring(i, 1)
            ' The division is floating point, so the test is true only when i+1 is an exact
            ' multiple of 5.
            If ((i + 1) / 5) = CInt((i + 1) / 5) Then strResult &= "-"
        Next
        If strResult.Substring(Len(strResult) - 1, 1) = "-" Then strResult = strResult.Substring(0, Len(strResult) - 1)
        Return strResult
    End Function

    ''' <summary>
    ''' Works out the license state and shows it; intResult returns the days remaining and
    ''' strNext_Payment returns the decoded payment/edition field ("Pro" in every unlicensed
    ''' outcome).
    ''' </summary>
    Public Sub RefreshLicenseStatus(Optional ByRef intResult As Int64 = 0, Optional ByRef strNext_Payment As String = "00")
        ' Both labels are cleared first because later branches append text to them with &=.
        Reporting.MainForm.AppContext.ProgressLabel.Text = ""
        StatusLabel.Text = ""

        ' Filled by VerifyLicense through ByRef; it marks a trial or time-limited license and is
        ' encoded as "BL".
        Dim blnTrialLicense As Boolean
        Dim blnTrial As Boolean = False
        ' Ends up True for unregistered, expired or failed states and False only for an accepted
        ' L, P or O code; its final value becomes AppSettings.AllowEmptyValues.
        Dim blnAllow As Boolean = True

        ' Copies the Registration schedule's "6.0" column into the ini value reg/name; any
        ' failure, including a missing row, is ignored so the license check still runs.
        Try
            Dim ds As DataSet
            ds = SQL_Read_DataSet("select * from schedules where name = 'Registration'", Nothing, True, False, False, False)
            Dim r As DataRow = ds.Tables(0).Select("")(0)
            AppSettings.IniValue("reg", "name") = CStr(r.Item("6.0"))
            r = Nothing
            ds = Nothing
        Catch ex As Exception

        End Try

        Try
            Dim datExpDate As Date
            Dim file_verify As String = ""
            ' The file content gets ";" appended and then "-" below, so file_verify is never empty
            ' and Substring(0, 1) always has a character.
            If System.IO.File.Exists(AppSettings.Company & "\system_files\depricated.dll") Then
                'File, read all data and create string
                file_verify = System.IO.File.ReadAllText(AppSettings.Company & "\system_files\depricated.dll") & ";"
            End If

            file_verify &= "-"
            Dim objDB As IniFile = New IniFile(AppSettings.Company & "")

            'Load Reg Checksum
            Dim stReg As String = Convert.ToString(objDB.ReadString("License", "VN103113", ""))
            objDB = Nothing
            ' New verification
            If Len(file_verify) > 10 Then 'There really is a registration
                If file_verify.Substring(0, 1) <> "~" Then
                    If VerifyLicense(intResult, strNext_Payment, blnTrialLicense) Then
                        Dim st_speed As String = ""
                        ' New Licensing System
                        Dim datLicDate As Date
                        ' Expiry is encoded as today plus intResult-1 days in ddMMyy, e.g.
                        ' intResult 10 gives the date nine days from now.
                        datLicDate = DateAdd(DateInterval.Day, intResult - 1, Now)
                        st_speed &= datLicDate.ToString("ddMMyy")

                        ' One edition marker follows the date: "BL" for a time-limited license,
                        ' then "O" for pro, "L" for lite, otherwise "P".
                        If blnTrialLicense Then
                            st_speed &= "BL"
                        ElseIf IS_Pro Then
                            st_speed &= "O"
                        ElseIf IS_Lite Then
                            st_speed &= "L"
                        Else
                            st_speed &= "P"
                        End If

                        ' Placeholder values become "XXX"; any other value is left-padded with "X"
                        ' and cut to its last three characters, e.g. "5" becomes "X5", kept as
                        ' "X5" in full, and "12" becomes "X12".
                        If strNext_Payment = "" Or strNext_Payment = "BL" Or strNext_Payment = "00" Or strNext_Payment = "X" Or strNext_Payment = "Pro" Then
                            st_speed &= "XXX"
                        Else
                            st_speed &= ("X" & strNext_Payment).Substring(Len("X" & strNext_Payment) - 3)
                        End If
                        st_speed &= "X"

                        'Username                       
                        st_speed &= CheckSum(UCase(strLicenseUser))
                        st_speed &= CheckSum(st_speed)
                        st_speed &= CheckSum(st_speed)
                        ' The "~" prefix marks the compact form that the decoding below expects,
                        ' and the dash grouping comes from CheckTwist.
                        file_verify = "~" & CheckTwist(st_speed)
                    End If
                End If
            End If

            ' The flags are reset here and set again only by the decoding below, so values left by
            ' VerifyLicense do not carry over.
            IS_Pro = False

            IS_Lite = False

            'Save strcode
            AppSettings.SessionKey = file_verify

            ' A short string or one without "~" means no usable code; both lead to the
            ' unregistered outcome with blnTrial True.
            If Len(file_verify) < 30 Then
                IS_Pro = True
                blnAllow = True
                blnTrial = True
                strNext_Payment = "Pro"
                datExpDate = Now
            ElseIf file_verify.Substring(0, 1) <> "~" Then
                IS_Pro = True
                blnAllow = True
                blnTrial = True
                strNext_Payment = "Pro"
                datExpDate = Now
            Else
                'New


                Dim strChecksum As String = ""
                ' Removing the prefix and dashes leaves fixed offsets: chars 0-5 are ddMMyy, char
                ' 6 is the edition letter, chars 7-9 are the payment field, and the checksums are
                ' compared at 15, 21 and 27.
                file_verify = file_verify.Replace("~", "")
                file_verify = file_verify.Replace("-", "")

                ' The two-digit year is read as 2000 plus its value; a bad date throws and reaches
                ' the outer Catch.
                datExpDate = New Date(2000 + CInt(file_verify.Substring(4, 2)), CInt(file_verify.Substring(2, 2)), CInt(file_verify.Substring(0, 2)))
                ' Negative when the expiry is in the past, which selects the "EXPIRED" branch
                ' below.
                intResult = DateDiff(DateInterval.Day, Now, datExpDate)

                ' L, P and O are licensed editions, with lite, plain and pro respectively; any
                ' other letter, such as "B" from "BL", is treated as unlicensed.
                If file_verify.Substring(6, 1) = "L" Then
                    blnAllow = False
                    IS_Pro = False
                    IS_Lite = True
                ElseIf file_verify.Substring(6, 1) = "P" Then
                    blnAllow = False
                    IS_Pro = False
                    IS_Lite = False
                ElseIf file_verify.Substring(6, 1) = "O" Then
                    blnAllow = False
                    IS_Pro = True
                    IS_Lite = False
                Else
                    blnAllow = True
                    IS_Pro = True
                    IS_Lite = False
                End If
                strNext_Payment = file_verify.Substring(7, 3)

                ' "VNX" and "XXX" both mean no user count, which is shown as "Pro".
                If strNext_Payment = "VNX" Then
                    strNext_Payment = "Pro"
                End If

                If strNext_Payment = "XXX" Then
                    strNext_Payment = "Pro"
                End If

                ' "Pro" codes are bound to this machine name plus the registration name;
                ' user-count codes are bound to the registration name alone.
                If strNext_Payment = "Pro" Then
                    strChecksum = CheckSum(UCase(Environment.MachineName & stReg))
                Else
                    'Machine ID
                    strChecksum = CheckSum(UCase(stReg))
                End If

                ' An unlicensed letter skips the checksums; a licensed one is accepted only when
                ' all three checksum comparisons match, otherwise blnTrial stays False.
                If blnAllow = True Then
                    blnTrial = True
                ElseIf strChecksum = file_verify.Substring(15, 6) Then
                    If CheckSum(file_verify.Substring(0, 21)) = file_verify.Substring(21, 6) Then
                        'Code OK - extra verification
                        If CheckSum(file_verify.Substring(0, 27)) = file_verify.Substring(27, 6) Then
                            ' valid
                            blnTrial = True
                        End If
                    End If
                End If
            End If

            ' Rejected codes fall back to pro-flagged unlicensed mode with an empty session key.
            If blnTrial = False Then
                MsgBox(AppSettings.FormatText("XX", "TRIAL EXPIRED OR CANCELLED", "", "", ""), MsgBoxStyle.Critical)

                Reporting.MainForm.AppContext.ProgressLabel.Text = "ACTIVATE JALLATO"
                Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Red
                StatusLabel.Text = AppSettings.FormatText("XX", "TRIAL EXPIRED OR CANCELLED", "", "", "")
                strNext_Payment = "Pro"
                blnAllow = True
                IS_Pro = True
                IS_Lite = False
                AppSettings.SessionKey = ""
            Else
                If blnAllow Then

                    Reporting.MainForm.AppContext.ProgressLabel.Text = "UNREGISTERED"
                    StatusLabel.Text = "JALLATO NOT ACTIVATED"
                    strNext_Payment = "Pro"
                    blnAllow = True
                    IS_Pro = True
                    IS_Lite = False
                    ' Unregistered mode uses the ini reg value as the session key; the "" prefix
                    ' turns Nothing into "".
                    AppSettings.SessionKey = "" & AppSettings.IniValue("reg", "")
                Else
                    ' Expired codes keep their session key but have "EXPIRED" put in front of it.
                    If intResult < 0 Then
                        Reporting.MainForm.AppContext.ProgressLabel.Text = "EXPIRED"
                        StatusLabel.Text = "JALLATO MAY NOT RUN"
                        blnAllow = True
                        strNext_Payment = "Pro"
                        IS_Pro = True
                        IS_Lite = False
                        AppSettings.SessionKey = "EXPIRED" & AppSettings.SessionKey

                    Else
                        If strNext_Payment = "Pro" Then
                            StatusLabel.Text = AppSettings.FormatText("LL", "LICENSED TO", stReg & ", " & datExpDate.ToLongDateString & "   ", "", "")

                            If IS_Pro = True Then
                                StatusLabel.Text &= "SUPPORT UNLIMITED"
                            ElseIf IS_Lite = True Then
                                StatusLabel.Text &= "SUPPORT 1 YEAR"
                            Else
                                StatusLabel.Text &= "SUPPORT 30 DAYS"
                            End If
                            Reporting.MainForm.AppContext.ProgressLabel.Text = AppSettings.FormatText("LL", "LICENSED", stReg, "", "")
                        Else
                            ' The payment field holds a user count here; CInt turns e.g. "005"
                            ' into 5 for "5 User Edition".
                            StatusLabel.Text = AppSettings.FormatText("LL", "LICENSED TO", stReg & ", " & CInt(strNext_Payment) & " User Edition, exp on " & datExpDate.ToLongDateString & "   ", "", "")

                            If IS_Pro = True Then
                                StatusLabel.Text &= "SUPPORT UNLIMITED"
                            ElseIf IS_Lite = True Then
                                StatusLabel.Text &= "SUPPORT 1 YEAR"
                            Else
                                StatusLabel.Text &= "SUPPORT 30 DAYS"
                            End If

                            Reporting.MainForm.AppContext.ProgressLabel.Text = "" & stReg & ", " & CInt(strNext_Payment) & " User Edition"

                        End If
                    End If
                End If
            End If

            ' The day count is shown only for licensed states; below 27 and below 60 give the same
            ' red text, 60 or more gives gray with no count.
            If blnAllow = False Then
                If intResult < 27 Then
                    StatusLabel.Text &= vbCrLf & AppSettings.FormatText("ZZ", " DAYS", CStr(intResult), "", "")
                    Reporting.MainForm.AppContext.ProgressLabel.Text &= vbCrLf & AppSettings.FormatText("ZZ", " DAYS", CStr(intResult), "", "")
                    Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Red
                ElseIf intResult < 60 Then
                    StatusLabel.Text &= vbCrLf & AppSettings.FormatText("ZZ", " DAYS", CStr(intResult), "", "")
                    Reporting.MainForm.AppContext.ProgressLabel.Text &= vbCrLf & AppSettings.FormatText("ZZ", " DAYS", CStr(intResult), "", "")
                    Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Red
                Else
                    Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Gray
                End If

            Else
                Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Red
            End If

        Catch ex As Exception
            MsgBox(AppSettings.FormatText("XX", "TRIAL EXPIRED OR CANCELLED", "", "", "") & "" & Err.Description, MsgBoxStyle.Critical)
            Reporting.MainForm.AppContext.ProgressLabel.Text = "ACTIVATE JALLATO"
            Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Red
            StatusLabel.Text = AppSettings.FormatText("XX", "TRIAL EXPIRED OR CANCELLED", "", "", "")
            strNext_Payment = "Pro"
            blnAllow = True
            IS_Pro = True
            IS_Lite = False
            AppSettings.SessionKey = ""
        End Try

        ' Publishes the outcome; the key button closes the form when this is False.
        AppSettings.AllowEmptyValues = blnAllow


    End Sub

    ''' <summary>
    ''' Checks the encrypted license or the evaluation period and returns whether it is valid;
    ''' intResult gets the days left, strNext_Payment the edition or user count, blnTrial whether it
    ''' is time-limited.
    ''' </summary>
    Public Function VerifyLicense(Optional ByRef intResult As Int64 = 0, Optional ByRef strNext_Payment As String = "00", Optional ByRef blnTrial As Boolean = False) As Boolean


        Try


            'Last parm option
            Dim objDB As IniFile = New IniFile(AppSettings.Company & "")

            'Load Reg Checksum
            Dim stReg As String = Convert.ToString(objDB.ReadString("License", "VN103113", ""))
            objDB = Nothing

            ' Both labels start in the unlicensed text and are overwritten only by the licensed
            ' branches.
            Reporting.MainForm.AppContext.ProgressLabel.Text = "UNREGISTERED"
            StatusLabel.Text = "LOADING"

            ' Cleared first so that only a license accepted below sets them.
            IS_Pro = False
            IS_Lite = False


            Dim newLicense As EncryptedLicense
            Dim provider As New EncryptedLicenseProvider

            newLicense = provider.GetLicense(strLicenseParameters, strLicenseFile)
            Dim strPro As String = ""

            ' No license found means evaluation mode: 15 days minus the days already used, e.g. 4
            ' days used leaves 11.
            If newLicense Is Nothing Then

                'Load trial class
                Dim current As EvaluationMonitor = New EvaluationMonitor(strEvaluationKey)

                blnTrial = True

                intResult = 15 - current.DaysInUse

                ' The evaluation counts as expired at zero days left or when the monitor reports
                ' it invalid.
                If (intResult <= 0) Or current.Invalid Then
                    StatusLabel.Text = AppSettings.FormatText("XX", "EXPIRED", "", "", "")
                    blnLicensed = False
                Else
                    StatusLabel.Text = String.Format(AppSettings.FormatText("LL", "DAYS TRIAL", "", "", ""), intResult)
                    blnLicensed = True
                    IS_Pro = True
                End If

                AppSettings.SessionKey = "" & CStr(intResult)
            Else


                ' With a license loaded, the session key holds its product info and license key.
                AppSettings.SessionKey = newLicense.ProductInfo & "     Licence Key: " & newLicense.LicenseKey

                strPro = (UCase(newLicense.ProductInfo))

                If Len(newLicense.ProductInfo) > 0 Then
                    ' "LT" licenses carry a day/month/year expiry after the prefix; one already
                    ' past or more than 60 days ahead is rejected.
                    If Mid(strPro, 1, 2) = "LT" Then
                        Dim astrTemp() As String = Mid(strPro, 3).Split("/"c)

                        Try
                            blnTrial = True
                            Dim datExpiry As Date
                            datExpiry = New Date(Convert.ToInt32(astrTemp(2)), Convert.ToInt32(astrTemp(1)), Convert.ToInt32(astrTemp(0)))
                            strPro = "Expires " & CDate(datExpiry) & " - "

                            If datExpiry < Today Or DateDiff(DateInterval.Day, Now, datExpiry) > 60 Then
                                blnLicensed = False
                                StatusLabel.Text = AppSettings.FormatText("XX", "EXPIRED", "", "", "")
                            Else
                                blnLicensed = True
                                IS_Pro = True
                                intResult = DateDiff(DateInterval.Day, Today, datExpiry)
                                StatusLabel.Text = String.Format(AppSettings.FormatText("LL", "DAYS TRIAL", "", "", ""), intResult)
                            End If
                        Catch
                            blnLicensed = False
                            StatusLabel.Text = AppSettings.FormatText("LL", "INVALID LICENSE", "", "", "")
                            If Visible = False Then ShowDialog()


                        End Try

                    ElseIf Mid(strPro, 1, 2) = "PL" Or Mid(strPro, 1, 2) = "PF" Or Mid(strPro, 1, 2) = "PO" Then

                        ' PL is lite with payment "BL"; PF and PO keep "Pro", and only PO sets
                        ' IS_Pro below.
                        If Mid(strPro, 1, 2) = "PL" Then
                            strNext_Payment = "BL"
                            IS_Lite = True
                        Else
                            strNext_Payment = "Pro"
                        End If

                        strLicenseUser = Environment.MachineName & stReg

                        'Day Count
                        Dim datExpiry As Date

                        'New Method - Uses checksum
                        datExpiry = New Date(2000 + Convert.ToInt32(strPro.Substring(4, 2)), Convert.ToInt32(strPro.Substring(2, 2)), 1)

                        ' Everything after char 5 must equal the library checksum of this machine
                        ' name plus the registration name, which ties the license to this machine.
                        If Infralution.Licensing.EncryptedLicense.Checksum(Environment.MachineName & stReg) = strPro.Substring(6) Then

                            intResult = DateDiff(DateInterval.Day, Today, datExpiry)

                            If datExpiry < Today Then
                                blnLicensed = False
                                StatusLabel.Text = AppSettings.FormatText("ZZ", "EXPIRED", "", "", "")
                            Else
                                blnLicensed = True
                                If Mid(strPro, 1, 2) = "PO" Then IS_Pro = True
                                StatusLabel.Text = AppSettings.FormatText("LL", "LICENSED TO", stReg & "  , exp on " & datExpiry & " - ", "", "")
                                Reporting.MainForm.AppContext.ProgressLabel.Text = AppSettings.FormatText("LL", "LICENSED", stReg & "  ", "", "")
                                If intResult < 27 Then
                                    StatusLabel.Text &= vbCrLf & AppSettings.FormatText("ZZ", " DAYS", CStr(intResult), "", "")
                                    Reporting.MainForm.AppContext.ProgressLabel.Text &= vbCrLf & AppSettings.FormatText("ZZ", " DAYS", CStr(intResult), "", "")
                                    Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Red
                                Else
                                    Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Gray
                                End If
                            End If
                        Else
                            blnLicensed = False
                            StatusLabel.Text = AppSettings.FormatText("XX", "CONTACT DEALER", "", "", "")
                        End If
                    ElseIf Mid(strPro, 1, 2) = "VL" Or Mid(strPro, 1, 2) = "VN" Then
                        strLicenseUser = stReg
                        ' Offsets are relative to the first "X" (1-based): with X at position 10,
                        ' the user count is chars 3-7, the date is read from chars 8-17 and the
                        ' user name starts at char 18.
                        Dim intEndName As Integer = InStr(strPro, "X")
                        strNext_Payment = Mid(strPro, 3, intEndName - 5)

                        Dim strExpire() As String = Mid(strPro, intEndName - 2, 10).Split("/"c)
                        Dim datExpiry As Date = New Date(Convert.ToInt32(strExpire(2)), Convert.ToInt32(strExpire(1)), Convert.ToInt32(strExpire(0)))

                        Dim strLicense_Username As String = Mid(strPro, intEndName + 8)
                        ' The name inside the license must match the stored registration name,
                        ' ignoring case.
                        If UCase(stReg) = UCase(strLicense_Username) Then
                            intResult = DateDiff(DateInterval.Day, Today, datExpiry)

                            If datExpiry < Today Then
                                blnLicensed = False
                                StatusLabel.Text = AppSettings.FormatText("ZZ", "EXPIRED", "", "", "")
                            Else
                                blnLicensed = True
                                If Mid(strPro, 1, 2) = "VN" Then IS_Pro = True
                                StatusLabel.Text = AppSettings.FormatText("LL", "LICENSED TO", stReg & ", " & CInt(strNext_Payment) & " User Edition, exp on " & datExpiry.ToLongDateString & " - ", "", "")
                                Reporting.MainForm.AppContext.ProgressLabel.Text = "" & stReg & ", " & CInt(strNext_Payment) & " User Edition"

                                If intResult < 27 Then
                                    StatusLabel.Text &= vbCrLf & AppSettings.FormatText("ZZ", " DAYS", CStr(intResult), "", "")
                                    Reporting.MainForm.AppContext.ProgressLabel.Text &= vbCrLf & AppSettings.FormatText("ZZ", " DAYS", CStr(intResult), "", "")
                                    Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Red
                                Else
                                    Reporting.MainForm.AppContext.ProgressLabel.ForeColor = Color.Gray
                                End If
                            End If


                        Else
                            blnLicensed = False
                            StatusLabel.Text = AppSettings.FormatText("XX", "CONTACT DEALER", "", "", "")
                        End If

                    Else
                        blnLicensed = False
                        StatusLabel.Text = AppSettings.FormatText("XX", "CHECK LICENSE DETAILS", "", "", "")
                    End If
                Else
                    blnLicensed = False
                    StatusLabel.Text = AppSettings.FormatText("XX", "INVALID LICENSE DETAILS", "", "", "")
                End If

            End If

            ' Saved for the request and support buttons.
            lngDaysLeft = intResult

            VerifyLicense = blnLicensed

            Exit Function
        Catch ex As Exception
            ' On any failure, checks whether the OS version starts with "6.0" and reads a .NET
            ' Framework registry value; when it is numeric and below 2, it offers to open a
            ' framework download page.
            MsgBox("", MsgBoxStyle.OkOnly)

            'Read from registry
            Dim strOS As String = Reporting.Host.Info.OSVersion.ToString

            If strOS.Substring(0, 3) = "6.0" Then

                Dim KEY As Microsoft.Win32.RegistryKey
                Dim Str As String
                KEY = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\.NETFramework")

                Str = KEY.GetValue("OnlyUseLatestCLR")
                If IsNumeric(Str) Then
                    If Str < 2 Then
                        If MsgBox("Your computer needs to update your .NET Framework to run this license." & vbCrLf & "Click YES to update .NET framework for your computer." & vbCrLf & "This process may take up to 15 minutes.", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            System.Diagnostics.Process.Start("http://www.microsoft.com/downloads/details.aspx?FamilyID=0856EACB-4362-4B0D-8EDD-AAB15C5E04F5&DisplayLang=en")
                        End If
                    End If
                End If
            End If

            blnLicensed = False
            lngDaysLeft = intResult
            VerifyLicense = False
            Exit Function

        End Try

    End Function

    Private Sub LicenseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Loading the form runs the full license check, so labels and flags are current whenever
        ' the form is shown.
        RefreshLicenseStatus()
    End Sub

    ''' <summary>
    ''' Sets the localized captions through AppSettings.FormatText.
    ''' </summary>
    Private Sub InitText()
        Text = AppSettings.FormatText("ZZ", "LICENSE INFORMATION", "", "", "")
        CloseButton.Text = AppSettings.FormatText("XX", "CLOSE", "", "", "")
        SupportButton.Text = AppSettings.FormatText("ZZ", "UPGRADE", "", "", "")

        RequestButton.Text = AppSettings.FormatText("ZZ", "UNLOCK FULL", "", "", "")
        SaveKeyButton.Text = AppSettings.FormatText("ZZ", "ENTER NEW KEY", "", "", "")
        StatusLabel.Text = AppSettings.FormatText("LL", "FINANCE ENABLES YOU TO RELAX", "", "", "")
    End Sub

    ''' <summary>
    ''' Builds a support request from the machine name and an entered name, copies it to the
    ''' clipboard and can open it in the default mail program.
    ''' </summary>
    Private Sub cmdRequest_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RequestButton.Click
        Dim strKey As String
        Dim objDB As IniFile = New IniFile(AppSettings.Company & "")
        Dim strName As String = Convert.ToString(objDB.ReadString("License", "VN103113", ""))
        objDB = Nothing

        ' The stored registration name is the default answer; at least two characters are needed
        ' after trimming.
        strKey = InputBox(AppSettings.FormatText("XX", "YOUR COMPUTER NAME:", "", "", "") & Chr(13) & "ENTER YOUR NAME:", "CONTACT SUPPORT", strName)
        strKey = strKey.Trim


        If Len(strKey) >= 2 Then
            'Get version
            Dim strVersion As String
            Dim AppVersion As System.Version
            AppVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
            strVersion = AppVersion.Major.ToString & "."c & AppVersion.Minor.ToString & "."c & AppVersion.Build.ToString

            ' The same CheckSum used in the license codes, over this machine name plus the entered
            ' name in upper case.
            strRequestCode = CheckSum(UCase(Environment.MachineName & strKey))
            ' The fields are separated by ";", so the reg value has its ";", "-" and line breaks
            ' removed to keep the field count fixed.
            Dim strBody As String = "~" & Environment.MachineName & ";" & strKey & ";" & strRequestCode & ";" & strVersion & ";" & lngDaysLeft & ";" & ("" & AppSettings.IniValue("reg", "")).Replace("-", "").Replace(";", "").Replace(vbCrLf, "")
            ' Clipboard errors are ignored so that the message and mail steps still run.
            Try
                System.Windows.Forms.Clipboard.Clear()
                System.Windows.Forms.Clipboard.SetText(strBody)
            Catch
            End Try
            If System.Windows.Forms.MessageBox.Show("Support Request Copied Onto Clipboard. Open Support Request Page: " & Chr(13) & Chr(13) & strBody & Chr(13) & Chr(13) & "and paste directly into the support page" & Chr(13) & Chr(13) & "?", "Open Page?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                Try
                    strKey = strKey.Replace("#", "%23")
                    ' A "#" would end the mailto query and start a fragment, so it is
                    ' percent-encoded first.
                    strBody = strBody.Replace("#", "%23")
                    System.Diagnostics.Process.Start("mailto:support@helpdesk.example?Subject=" & strBody & "&Body=" & strBody)
                Catch
                    'Mailto: not supported
                    MsgBox("There was an error opening your default mail program." & vbCrLf & "Please try again." & vbCrLf & vbCrLf & "If error continues, submit this along with the support request.", MsgBoxStyle.OkOnly)
                End Try

            End If
        Else
            MsgBox(AppSettings.FormatText("XX", "SHORT ON INFO", "", "", ""), MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Opens the key entry dialog, shows its result text, then rechecks the license; the form
    ''' closes once the state is licensed.
    ''' </summary>
    Private Sub cmdSaveKey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveKeyButton.Click
        Dim af As New LicenseForm2
        Dim dlgResult As DialogResult = af.ShowDialog
        If Len(af.ResultText) > 0 Then
            StatusLabel.Text = af.ResultText
        End If
        af.Dispose()
        ' Must run after the dialog is disposed so that AllowEmptyValues reflects the newly saved
        ' key.
        RefreshLicenseStatus()
        If AppSettings.AllowEmptyValues = False Then Me.Close()
    End Sub

    ''' <summary>
    ''' Starts a target built from AppSettings.BackupFileName, the version digits without
    ''' separators, the unlicensed flag and the days left; unlicensed mode adds the reg value, and
    ''' other states add the page number and registration name.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SupportButton.Click
        Try
            Dim objDB As IniFile = New IniFile(AppSettings.Company & "")
            Dim stReg As String = Convert.ToString(objDB.ReadString("License", "VN103113", ""))
            objDB = Nothing

            Dim AppVersion As System.Version
            AppVersion = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version

            If AppSettings.AllowEmptyValues Then
                System.Diagnostics.Process.Start("" & AppSettings.BackupFileName & "" & AppVersion.Major.ToString & AppVersion.Minor.ToString & AppVersion.Build.ToString & "" & CStr(AppSettings.AllowEmptyValues) & "" & CStr(lngDaysLeft) & "" & AppSettings.IniValue("reg", ""))
            ElseIf IS_Pro Then
                System.Diagnostics.Process.Start("" & AppSettings.BackupFileName & "" & AppVersion.Major.ToString & AppVersion.Minor.ToString & AppVersion.Build.ToString & "" & CStr(AppSettings.AllowEmptyValues) & "" & CStr(lngDaysLeft) & "" & CStr(AppSettings.PageNumber) & "" & stReg)
            Else
                System.Diagnostics.Process.Start("" & AppSettings.BackupFileName & "" & AppVersion.Major.ToString & AppVersion.Minor.ToString & AppVersion.Build.ToString & "" & CStr(AppSettings.AllowEmptyValues) & "" & CStr(lngDaysLeft) & "" & CStr(AppSettings.PageNumber) & "" & stReg)
            End If
        Catch ex As Exception
            MsgBox("" & Err.Description, MsgBoxStyle.OkOnly)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the product info dialog, hiding its OK button unless AppSettings.IsPrinting is set.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DetailsButton.Click
        Dim af As New ProductInfoDialog
        If AppSettings.IsPrinting = False Then
            af.OkButton.Enabled = False
            af.OkButton.Visible = False
        End If
        af.ShowDialog()
        af.Dispose()
    End Sub


End Class
