' Lets the user pick a location, look up a travel time and choose a window mode, and restores its
' own size and state between sessions. LookupElevation cleans two coordinate texts and an "a,b"
' input, scales them to integers and sends them as one query to _baseUrl through getData, showing
' the result in PreviewLabel. Clicking the three radio buttons writes an "Option1" value through
' ApplyWindowMode. The checkbox writes "Option3". OnFormClosing saves the window geometry to
' settings.ini, and OnFormLoad reads it back.
Partial Public Class CoordinateEditorForm
    Inherits System.Windows.Forms.Form

    Private Sub LookupElevation()
        Dim xValue As String = _latitudeText
        ' Removes prefix and hemisphere letters so that only the number and any sign reach
        ' ParseCoordinate; here a minus sign is dropped entirely.
        xValue = xValue.Replace("Long:", "")
        xValue = xValue.Replace("N", "")
        xValue = xValue.Replace("S", "N")
        xValue = xValue.Replace("E", "")
        xValue = xValue.Replace("W", "")
        If xValue.Contains("-") Then
            xValue = xValue.Replace("-", "")
        Else
            xValue = xValue.Replace("+", "")
        End If
        xValue = ParseCoordinate(xValue)
        ' The String is late-bound to a number here, and again when it is multiplied by 1000000
        ' below, so the net scale is ×1000: a parsed "45000" becomes 45, then 45000000.
        xValue = xValue / 1000

        Dim yValue As String = _findAddressText
        yValue = yValue.Replace("Long:", "")
        yValue = yValue.Replace("N", "")
        yValue = yValue.Replace("S", "N")
        yValue = yValue.Replace("E", "")
        yValue = yValue.Replace("W", "")
        If yValue.Contains("-") Then
            ' Unlike the x value, a minus sign is kept here and moved to the front, so "12.5-"
            ' becomes "-12.5" before parsing.
            yValue = "-" + yValue.Replace("-", "")
        Else
            yValue = yValue.Replace("+", "")
        End If
        yValue = ParseCoordinate(yValue)
        yValue = yValue / 1000

        Dim parts() As String
        Dim query As String
        Dim lines() As String
        Dim response As String
        ' The appended comma guarantees that parts(1) exists: "12.5" becomes "12.5," and splits
        ' into "12.5" and "", and the empty second part then fails IsNumeric, so no request is
        ' sent.
        parts = CStr(_coordinateInput + ",").Split(",")

        If IsNumeric(parts(0).Trim) And IsNumeric(parts(1).Trim) Then
            xValue = CStr(CInt(xValue * 1000000))
            yValue = CStr(CInt(yValue * 1000000))

            parts(0) = CStr(CInt(parts(0).Trim * 1000000))
            parts(1) = CStr(CInt(parts(1).Trim * 1000000))
            query = "x=" & xValue & "&y=" & yValue & "&psz=20&prid=2&id=" & parts(0).Trim & "," & parts(1).Trim & "&ras=True"
            response = getData(_baseUrl + query)
            If Len(response) > 0 Then
                ' Only a response that starts with "Meters of" is parsed; any other non-empty text
                ' is shown verbatim as an error.
                If response.Substring(0, 9) = "Meters of" Then
                    lines = response.Split(Chr(13))
                    If lines.GetUpperBound(0) >= 1 Then
                        ' Takes the fourth field of the second CR-separated line, then trims two
                        ' leading characters and one trailing one, so a field such as "ab600c"
                        ' yields 600, which divided by 60 gives 10 for FormatDuration.
                        response = CType(getLAData(lines(1).Trim)(3), String)
                        response = response.Substring(2)
                        response = response.Substring(0, Len(response) - 1)
                        response = response / 60
                        PreviewLabel.Text = "Travel: " & AppSettings.FormatDuration(response)
                    End If
                Else
                    PreviewLabel.Text = "An error occured: " + response
                End If
            Else
                PreviewLabel.Text = "Network Error Occurred"
            End If
        End If
    End Sub

    Private Sub ApplyWindowMode()
        ' RegexMatchRadio wins and exits early; otherwise Exact maps to "Daily" and Prefix to
        ' "Maximized", and if none is checked, Option1 is left unchanged.
        If RegexMatchRadio.Checked = True Then
            Const settingKey As String = "Option1"
            Const settingValue As String = "Normal"
            AppSettings.SettingValue(settingKey) = settingValue
            Exit Sub
        End If
        If ExactMatchRadio.Checked Then
            AppSettings.SettingValue("Option1") = "Daily"
        ElseIf PrefixMatchRadio.Checked Then
            AppSettings.SettingValue("Option1") = "Maximized"
        End If
    End Sub

    Private Sub OnLabelClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegexMatchRadio.CheckedChanged
    End Sub

    Private Sub OnGroupEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExactMatchRadio.CheckedChanged

    End Sub

    Private Sub OnSaveStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActiveCheckBox.CheckedChanged
        ' Stores the checkbox state as the string form of BoolToShort's result rather than as
        ' "True"/"False".
        AppSettings.SettingValue("Option3") = CStr(AppSettings.BoolToShort(ActiveCheckBox.Checked))
    End Sub

    Private Sub OnBackgroundClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrefixMatchRadio.CheckedChanged
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        With New IniFile(AppSettings.AppDataDirectory + "settings.ini")
            ' WindowState is saved by enum name ("Normal", "Maximized", "Minimized"), and
            ' OnFormLoad matches these names.
            .WriteString("Fixed Meeting Dialog", "WindowState", Convert.ToString(Me.WindowState))
            .WriteString("Fixed Meeting Dialog", "WindowWidth", Convert.ToString(Me.Width))
            .WriteString("Fixed Meeting Dialog", "WindowHeight", Convert.ToString(Me.Height))
            .WriteString("Fixed Meeting Dialog", "WindowTop", Convert.ToString(Me.Top))
            .WriteString("Fixed Meeting Dialog", "WindowLeft", Convert.ToString(Me.Left))
        End With
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FooterLabel.Text = "Version " & CStr(AppSettings.PageNumber * 3)

        With New IniFile(AppSettings.AppDataDirectory + "settings.ini")
            ' "Default" is returned only when the key is missing, which leaves the designer size;
            ' a saved "Minimized" falls to Case Else and opens Normal.
            Select Case .ReadString("Fixed Meeting Dialog", "WindowState", "Default")
                Case "Default"
                Case "Normal"
                    Try
                        ' An empty or out-of-range value makes Convert.ToInt16 throw, and the
                        ' empty Catch then keeps whatever size was already applied.
                        Width = Convert.ToInt16(.ReadString("Fixed Meeting Dialog", "WindowWidth", ""))
                        Height = Convert.ToInt16(.ReadString("Fixed Meeting Dialog", "WindowHeight", ""))

                        ' An oversize window is clamped, then centred: with a 1920-pixel screen, a
                        ' saved width of 2000 becomes 1870 and Left becomes (1920-1870)/2 = 25;
                        ' the saved Top and Left are not read.
                        If Width > Screen.PrimaryScreen.Bounds.Width Then
                            Width = Screen.PrimaryScreen.Bounds.Width - 50
                        End If
                        If Height > Screen.PrimaryScreen.Bounds.Height Then
                            Height = Screen.PrimaryScreen.Bounds.Height - 50
                        End If
                        Left = Convert.ToInt16((Screen.PrimaryScreen.Bounds.Width - Width) / 2)
                        Top = Convert.ToInt16((Screen.PrimaryScreen.Bounds.Height - Height) / 2)
                    Catch
                    Finally
                    End Try

                Case "Maximized"
                    WindowState = FormWindowState.Maximized
                Case Else
                    WindowState = FormWindowState.Normal
            End Select
        End With

        SwitchLanguage()
    End Sub

    Private Sub OnExitClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles ActionButton.Click
        ' Clears three Dialogs keys before Close, which still raises FormClosing, so the window
        ' geometry is saved on this path too.
        AppSettings.IniValue("Dialogs", "AllDay") = ""
        AppSettings.IniValue("Dialogs", "LastView") = ""
        AppSettings.IniValue("Dialogs", "") = ""
        Close()
    End Sub

    ''' <summary>
    ''' These Click handlers, not the empty CheckedChanged ones, are what apply the window mode, so
    ''' it changes only when a radio button is clicked.
    ''' </summary>
    Private Sub OnFullScreenChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RegexMatchRadio.Click
        ApplyWindowMode()
    End Sub

    Private Sub OnMaximizedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExactMatchRadio.Click
        ApplyWindowMode()
    End Sub

    Private Sub OnNormalChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrefixMatchRadio.Click
        ApplyWindowMode()
    End Sub
End Class
