' Reads one line of schedule-style text and fills the search form's controls from it. The line's
' leading word or two-letter code picks an index in CategoryBox. Text at fixed character positions
' then sets DetailBox and PathTextBox2. Each recognised piece is cut off the front of the string,
' so the next test sees only what remains. If the remainder starts with an "am" marker, a second
' entry is parsed the same way into DistrictCombo, GroupCombo and KeywordTextBox. Some categories
' hand their text to ParseTitleAndValue or ParseSecondaryTitleAndValue, whose return value becomes
' the new remainder.
Imports System.Web
Imports Microsoft.Win32
Imports MySql.Data.MySqlClient
Imports AxCTCALENDARLib
Imports System.ComponentModel

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The method works on its own copy of d and shortens it step by step. Results go straight into
    ''' the form's controls, and the second pass runs only when the "am" marker follows the first
    ''' entry.
    ''' </summary>
    Private Sub ParseInputLine(ByVal d As String, ByRef dd As String, ByRef ddd As String)
        ' Any exception inside, such as Mid receiving a negative length, ends up in the Catch at
        ' the end. Controls set before the failure keep their new values.
        Try
            d = Trim(d)
            ' Line feeds become spaces so that text spread over several lines is matched as one
            ' line. The Trim after the first pass removes any spaces left at the ends.
            d = d.Replace(Chr(10), " ")
            ' Branches are tested from top to bottom and the first match wins. Each one accepts
            ' either a long word or a two-letter code. The character positions used inside a
            ' branch are fixed, so they are the same whichever form matched.
            If Mid(d, 1, 7) = "normal " Or Mid(d, 1, 2) = "N " Then
                CategoryBox.SelectedIndex = 1
                ' Characters 9 to 11 decide between Off and On. The Off form starts the path field
                ' four characters later, at 19 instead of 15. Example: for "normal
                ' xOff-------ABC/tail", InStr(19, d, "/") is 22, the path is the three characters
                ' "ABC", and d becomes "tail".
                If Mid(d, 9, 3) = "Off" Then
                    DetailBox.Text = "Off"
                    ' If no "/" is found from the start position, InStr returns 0, the length
                    ' turns negative and Mid throws. That ends the whole parse in the Catch.
                    PathTextBox2.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                    ' Everything up to and including the slash is dropped, so the next test starts
                    ' right after it.
                    d = Mid(d, InStr(19, d, "/") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                    d = Mid(d, InStr(15, d, "/") + 1)
                End If
            ElseIf Mid(d, 1, 5) = "Shift" Or Mid(d, 1, 2) = "S " Then
                CategoryBox.SelectedIndex = 0
                ' "Shift " is two characters shorter than "normal ", so every position here is two
                ' lower: Off is read at 7 to 9 and the path starts at 17 or 13.
                If Mid(d, 7, 3) = "Off" Then
                    DetailBox.Text = "Off"
                    PathTextBox2.Text = Mid(d, 17, InStr(17, d, "/") - 17)
                    d = Mid(d, InStr(17, d, "/") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = Mid(d, 13, InStr(13, d, "/") - 13)
                    d = Mid(d, InStr(13, d, "/") + 1)
                End If
            ElseIf Mid(d, 1, 7) = "Standby" Or Mid(d, 1, 2) = "SB" Then
                ' The Standby, Consult, Support, Process, Vacation, Medical and Sabbath branches
                ' use the same positions as the "normal " branch and differ only in the category
                ' index they select.
                CategoryBox.SelectedIndex = 9
                If Mid(d, 9, 3) = "Off" Then
                    DetailBox.Text = "Off"
                    PathTextBox2.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                    d = Mid(d, InStr(19, d, "/") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                    d = Mid(d, InStr(15, d, "/") + 1)
                End If
            ElseIf Mid(d, 1, 7) = "Consult" Or Mid(d, 1, 2) = "C " Then
                CategoryBox.SelectedIndex = 10
                If Mid(d, 9, 3) = "Off" Then
                    DetailBox.Text = "Off"
                    PathTextBox2.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                    d = Mid(d, InStr(19, d, "/") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                    d = Mid(d, InStr(15, d, "/") + 1)
                End If
            ElseIf Mid(d, 1, 7) = "Support" Or Mid(d, 1, 2) = "P " Then
                CategoryBox.SelectedIndex = 11
                If Mid(d, 9, 3) = "Off" Then
                    DetailBox.Text = "Off"
                    PathTextBox2.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                    d = Mid(d, InStr(19, d, "/") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                    d = Mid(d, InStr(15, d, "/") + 1)
                End If
            ElseIf Mid(d, 1, 7) = "Process" Or Mid(d, 1, 2) = "PR" Then
                CategoryBox.SelectedIndex = 12
                If Mid(d, 9, 3) = "Off" Then
                    DetailBox.Text = "Off"
                    PathTextBox2.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                    d = Mid(d, InStr(19, d, "/") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                    d = Mid(d, InStr(15, d, "/") + 1)
                End If
            ElseIf Mid(d, 1, 7) = "Absence" Or Mid(d, 1, 2) = "A " Then
                CategoryBox.SelectedIndex = 13
                ' This branch has no path field. An "@" at position 9 selects Consult, anything
                ' else selects On, and the path box is emptied.
                If (Mid(d, 9, 1)) = "@" Then
                    DetailBox.Text = "Consult"
                    PathTextBox2.Text = ""
                    ' d is cut after the first space at or after position 9. If there is no space,
                    ' InStr gives 0 and Mid(d, 1) keeps the whole string.
                    d = Mid(d, InStr(9, d, " ") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = ""
                    d = Mid(d, InStr(9, d, " ") + 1)
                End If
            ElseIf Mid(d, 1, 7) = "Holiday" Or Mid(d, 1, 2) = "H " Then
                CategoryBox.SelectedIndex = 14
                If (Mid(d, 9, 1)) = "@" Then
                    DetailBox.Text = "Consult"
                    PathTextBox2.Text = ""
                    d = Mid(d, InStr(9, d, " ") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = ""
                    d = Mid(d, InStr(9, d, " ") + 1)
                End If
            ElseIf Mid(d, 1, 7) = "Vacation" Or Mid(d, 1, 2) = "V " Then
                CategoryBox.SelectedIndex = 15
                If Mid(d, 9, 3) = "Off" Then
                    DetailBox.Text = "Off"
                    PathTextBox2.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                    d = Mid(d, InStr(19, d, "/") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                    d = Mid(d, InStr(15, d, "/") + 1)
                End If
            ElseIf Mid(d, 1, 7) = "Medical" Or Mid(d, 1, 2) = "D " Then
                CategoryBox.SelectedIndex = 16
                If Mid(d, 9, 3) = "Off" Then
                    DetailBox.Text = "Off"
                    PathTextBox2.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                    d = Mid(d, InStr(19, d, "/") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                    d = Mid(d, InStr(15, d, "/") + 1)
                End If
            ElseIf Mid(d, 1, 7) = "Sabbath" Or Mid(d, 1, 2) = "SA" Then
                CategoryBox.SelectedIndex = 17
                If Mid(d, 9, 3) = "Off" Then
                    DetailBox.Text = "Off"
                    PathTextBox2.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                    d = Mid(d, InStr(19, d, "/") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                    d = Mid(d, InStr(15, d, "/") + 1)
                End If
            ElseIf Mid(d, 1, 8) = "Training" Or Mid(d, 1, 2) = "T " Then
                CategoryBox.SelectedIndex = 4
                ' The helper's return value replaces d, so it has to hand back the unparsed
                ' remainder for the "am" check that follows.
                d = ParseTitleAndValue(d, "Training")
            ElseIf Mid(d, 1, 9) = "Interview" Or Mid(d, 1, 2) = "IW" Then
                CategoryBox.SelectedIndex = 2
                d = ParseTitleAndValue(d, "Interview")
            ElseIf Mid(d, 1, 2) = "IT" Or Mid(d, 1, 2) = "IT" Then
                CategoryBox.SelectedIndex = 5
                d = ParseTitleAndValue(d, "IT")
            ElseIf Mid(d, 1, 6) = "dept. " Or Mid(d, 1, 2) = "dP" Then
                CategoryBox.SelectedIndex = 6
                d = ParseTitleAndValue(d, "dept. ")
            ElseIf Mid(d, 1, 8) = "Meeting@" Or Mid(d, 1, 2) = "" Then
                ' An empty line also lands here, because Mid of an empty string returns an empty
                ' string. This branch passes an empty prefix to the helper.
                CategoryBox.SelectedIndex = 7
                d = ParseTitleAndValue(d, "")
            ElseIf Mid(d, 1, 6) = "Clean-" Or Mid(d, 1, 2) = "CE" Then
                CategoryBox.SelectedIndex = 3
                ' "Clean-" is six characters long, so the marker is read at position 8 and the
                ' search for the space starts there.
                If Mid(d, 8, 1) = "@" Then
                    DetailBox.Text = "Consult"
                    PathTextBox2.Text = ""
                    d = Mid(d, InStr(8, d, " ") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = ""
                    d = Mid(d, InStr(8, d, " ") + 1)
                End If
            ElseIf Mid(d, 1, 10) = "outside-of" Or Mid(d, 1, 2) = "" Then
                CategoryBox.SelectedIndex = 18
                ' The marker for this branch sits at position 12, one character past the
                ' ten-character word.
                If Mid(d, 12, 1) = "@" Then
                    DetailBox.Text = "Consult"
                    PathTextBox2.Text = ""
                    d = Mid(d, InStr(12, d, " ") + 1)
                Else
                    DetailBox.Text = "On"
                    PathTextBox2.Text = ""
                    d = Mid(d, InStr(12, d, " ") + 1)
                End If
            ElseIf Mid(d, 1, 9) = "Personal/" Or Mid(d, 1, 2) = "AP" Then
                CategoryBox.SelectedIndex = 8
                ' Character 12 selects one of six DetailBox entries by its symbol. If it is none
                ' of them, DetailBox keeps whatever it held before.
                If Mid(d, 12, 1) = "@" Then DetailBox.SelectedIndex = 0
                If Mid(d, 12, 1) = "+" Then DetailBox.SelectedIndex = 1
                If Mid(d, 12, 1) = "*" Then DetailBox.SelectedIndex = 2
                If Mid(d, 12, 1) = "?" Then DetailBox.SelectedIndex = 3
                If Mid(d, 12, 1) = "!" Then DetailBox.SelectedIndex = 4
                If Mid(d, 12, 1) = "-" Then DetailBox.SelectedIndex = 5
                ' If there is no slash from position 12 on, InStr returns 0 and d stays whole.
                d = Mid(d, InStr(12, d, "/") + 1)
            ElseIf Mid(d, 1, 15) = "TRIP/Vacation/" Then
                ' These three branches have only long forms and no two-letter code.
                CategoryBox.SelectedIndex = 19
                d = ParseTitleAndValue(d, "TRIP/Vacation/")
            ElseIf Mid(d, 1, 14) = "TRIP/Meetings/" Then
                CategoryBox.SelectedIndex = 20
                d = ParseTitleAndValue(d, "TRIP/Meetings/")
            ElseIf Mid(d, 1, 5) = ":Trip/" Then
                CategoryBox.SelectedIndex = 21
                d = ParseTitleAndValue(d, ":Trip/")
            End If
            ' Trim removes the spaces left between the first entry and what follows it, so the
            ' "am" marker must begin the remainder exactly.
            d = Trim(d)
            ' A remainder that starts with "am " also starts with "am", so the outer test amounts
            ' to "am". The inner test tells the two forms apart and records which one was seen.
            If Mid(d, 1, 3) = "am " Or Mid(d, 1, 2) = "am" Then
                If Mid(d, 1, 3) = "am " Then
                    ' Mid(d, 5) drops four characters and Mid(d, 4) drops three, so both forms
                    ' skip one character past the marker itself. Example: "am +N ..." becomes "N
                    ' ...".
                    d = Mid(d, 5)
                    LanguageComboBox.Text = "am "
                Else
                    d = Mid(d, 4)
                    LanguageComboBox.Text = "am"
                End If
                ' The appended "/" ends the last field, so a keyword at the very end of the line
                ' is still found by the slash search instead of making Mid throw.
                d = Trim(d) & "/"
                ' This chain repeats the first pass with the same prefixes, positions and indexes.
                ' It writes DistrictCombo, GroupCombo and KeywordTextBox in place of CategoryBox,
                ' DetailBox and PathTextBox2.
                If Mid(d, 1, 7) = "normal " Or Mid(d, 1, 2) = "N " Then
                    DistrictCombo.SelectedIndex = 1
                    If Mid(d, 9, 3) = "Off" Then
                        GroupCombo.Text = "Off"
                        KeywordTextBox.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                        d = Mid(d, InStr(19, d, "/") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                        d = Mid(d, InStr(15, d, "/") + 1)
                    End If
                ElseIf Mid(d, 1, 5) = "Shift" Or Mid(d, 1, 2) = "S " Then
                    ' The positions shift down by two here, as in the first pass.
                    DistrictCombo.SelectedIndex = 0
                    If Mid(d, 7, 3) = "Off" Then
                        GroupCombo.Text = "Off"
                        KeywordTextBox.Text = Mid(d, 17, InStr(17, d, "/") - 17)
                        d = Mid(d, InStr(17, d, "/") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = Mid(d, 13, InStr(13, d, "/") - 13)
                        d = Mid(d, InStr(13, d, "/") + 1)
                    End If
                ElseIf Mid(d, 1, 7) = "Standby" Or Mid(d, 1, 2) = "SB" Then
                    DistrictCombo.SelectedIndex = 9
                    If Mid(d, 9, 3) = "Off" Then
                        GroupCombo.Text = "Off"
                        KeywordTextBox.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                        d = Mid(d, InStr(19, d, "/") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                        d = Mid(d, InStr(15, d, "/") + 1)
                    End If
                ElseIf Mid(d, 1, 7) = "Consult" Or Mid(d, 1, 2) = "C " Then
                    DistrictCombo.SelectedIndex = 10
                    If Mid(d, 9, 3) = "Off" Then
                        GroupCombo.Text = "Off"
                        KeywordTextBox.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                        d = Mid(d, InStr(19, d, "/") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                        d = Mid(d, InStr(15, d, "/") + 1)
                    End If
                ElseIf Mid(d, 1, 7) = "Support" Or Mid(d, 1, 2) = "P " Then
                    DistrictCombo.SelectedIndex = 11
                    If Mid(d, 9, 3) = "Off" Then
                        GroupCombo.Text = "Off"
                        KeywordTextBox.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                        d = Mid(d, InStr(19, d, "/") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                        d = Mid(d, InStr(15, d, "/") + 1)
                    End If
                ElseIf Mid(d, 1, 7) = "Process" Or Mid(d, 1, 2) = "PR" Then
                    DistrictCombo.SelectedIndex = 12
                    If Mid(d, 9, 3) = "Off" Then
                        GroupCombo.Text = "Off"
                        KeywordTextBox.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                        d = Mid(d, InStr(19, d, "/") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                        d = Mid(d, InStr(15, d, "/") + 1)
                    End If
                ElseIf Mid(d, 1, 7) = "Absence" Or Mid(d, 1, 2) = "A " Then
                    ' As in the first pass, the branches with no path empty KeywordTextBox and
                    ' keep the whole remainder when no space follows position 9.
                    DistrictCombo.SelectedIndex = 13
                    If (Mid(d, 9, 1)) = "@" Then
                        GroupCombo.Text = "Consult"
                        KeywordTextBox.Text = ""
                        d = Mid(d, InStr(9, d, " ") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = ""
                        d = Mid(d, InStr(9, d, " ") + 1)
                    End If
                ElseIf Mid(d, 1, 7) = "Holiday" Or Mid(d, 1, 2) = "H " Then
                    DistrictCombo.SelectedIndex = 14
                    If (Mid(d, 9, 1)) = "@" Then
                        GroupCombo.Text = "Consult"
                        KeywordTextBox.Text = ""
                        d = Mid(d, InStr(9, d, " ") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = ""
                        d = Mid(d, InStr(9, d, " ") + 1)
                    End If
                ElseIf Mid(d, 1, 7) = "Vacation" Or Mid(d, 1, 2) = "V " Then
                    DistrictCombo.SelectedIndex = 15
                    If Mid(d, 9, 3) = "Off" Then
                        GroupCombo.Text = "Off"
                        KeywordTextBox.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                        d = Mid(d, InStr(19, d, "/") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                        d = Mid(d, InStr(15, d, "/") + 1)
                    End If
                ElseIf Mid(d, 1, 7) = "Medical" Or Mid(d, 1, 2) = "D " Then
                    DistrictCombo.SelectedIndex = 16
                    If Mid(d, 9, 3) = "Off" Then
                        GroupCombo.Text = "Off"
                        KeywordTextBox.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                        d = Mid(d, InStr(19, d, "/") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                        d = Mid(d, InStr(15, d, "/") + 1)
                    End If
                ElseIf Mid(d, 1, 7) = "Sabbath" Or Mid(d, 1, 2) = "SA" Then
                    DistrictCombo.SelectedIndex = 17
                    If Mid(d, 9, 3) = "Off" Then
                        GroupCombo.Text = "Off"
                        KeywordTextBox.Text = Mid(d, 19, InStr(19, d, "/") - 19)
                        d = Mid(d, InStr(19, d, "/") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = Mid(d, 15, InStr(15, d, "/") - 15)
                        d = Mid(d, InStr(15, d, "/") + 1)
                    End If
                ElseIf Mid(d, 1, 8) = "Training" Or Mid(d, 1, 2) = "T " Then
                    DistrictCombo.SelectedIndex = 4
                    ' The secondary helper is called so that the second-pass controls receive the
                    ' values. Its result again replaces d.
                    d = ParseSecondaryTitleAndValue(d, "Training")
                ElseIf Mid(d, 1, 9) = "Interview" Or Mid(d, 1, 2) = "IW" Then
                    DistrictCombo.SelectedIndex = 2
                    d = ParseSecondaryTitleAndValue(d, "Interview")
                ElseIf Mid(d, 1, 2) = "IT" Or Mid(d, 1, 2) = "IT" Then
                    DistrictCombo.SelectedIndex = 5
                    d = ParseSecondaryTitleAndValue(d, "IT")
                ElseIf Mid(d, 1, 6) = "dept. " Or Mid(d, 1, 2) = "dP" Then
                    DistrictCombo.SelectedIndex = 6
                    d = ParseSecondaryTitleAndValue(d, "dept. ")
                ElseIf Mid(d, 1, 8) = "Meeting@" Or Mid(d, 1, 2) = "" Then
                    DistrictCombo.SelectedIndex = 7
                    ' Unlike the first pass, the meeting branch here passes "Meeting@" as the
                    ' prefix instead of an empty string.
                    d = ParseSecondaryTitleAndValue(d, "Meeting@")
                ElseIf Mid(d, 1, 6) = "Clean-" Or Mid(d, 1, 2) = "CE" Then
                    DistrictCombo.SelectedIndex = 3
                    If Mid(d, 8, 1) = "@" Then
                        GroupCombo.Text = "Consult"
                        KeywordTextBox.Text = ""
                        d = Mid(d, InStr(8, d, " ") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = ""
                        d = Mid(d, InStr(8, d, " ") + 1)
                    End If
                ElseIf Mid(d, 1, 10) = "outside-of" Or Mid(d, 1, 2) = "" Then
                    DistrictCombo.SelectedIndex = 18
                    If Mid(d, 12, 1) = "@" Then
                        GroupCombo.Text = "Consult"
                        KeywordTextBox.Text = ""
                        d = Mid(d, InStr(12, d, " ") + 1)
                    Else
                        GroupCombo.Text = "On"
                        KeywordTextBox.Text = ""
                        d = Mid(d, InStr(12, d, " ") + 1)
                    End If
                ElseIf Mid(d, 1, 9) = "Personal/" Or Mid(d, 1, 2) = "AP" Then
                    ' The same six-symbol lookup at position 12 is applied to GroupCombo. An
                    ' unknown symbol leaves its selection unchanged.
                    DistrictCombo.SelectedIndex = 8
                    If Mid(d, 12, 1) = "@" Then GroupCombo.SelectedIndex = 0
                    If Mid(d, 12, 1) = "+" Then GroupCombo.SelectedIndex = 1
                    If Mid(d, 12, 1) = "*" Then GroupCombo.SelectedIndex = 2
                    If Mid(d, 12, 1) = "?" Then GroupCombo.SelectedIndex = 3
                    If Mid(d, 12, 1) = "!" Then GroupCombo.SelectedIndex = 4
                    If Mid(d, 12, 1) = "-" Then GroupCombo.SelectedIndex = 5
                    d = Mid(d, InStr(12, d, "/") + 1)
                ElseIf Mid(d, 1, 15) = "TRIP/Vacation/" Then
                    DistrictCombo.SelectedIndex = 19
                    d = ParseSecondaryTitleAndValue(d, "TRIP/Vacation/")
                ElseIf Mid(d, 1, 14) = "TRIP/Meetings/" Then
                    DistrictCombo.SelectedIndex = 20
                    d = ParseSecondaryTitleAndValue(d, "TRIP/Meetings/")
                ElseIf Mid(d, 1, 5) = ":Trip/" Then
                    DistrictCombo.SelectedIndex = 21
                    d = ParseSecondaryTitleAndValue(d, ":Trip/")
                End If
            Else
                ' Without the marker, the second-pass controls keep their values and only the
                ' language box is set to "am ".
                LanguageComboBox.Text = "am "
            End If
        Catch errpr As Exception
            ' Inside the Catch, Err.Description holds the caught exception's message, so the box
            ' shows what went wrong before the method returns normally.
            MsgBox("Error on" & Err.Description)
        End Try
    End Sub
End Class
