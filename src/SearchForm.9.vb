' Fills and resets the search form's filter controls and lays out and colors its two result grids.
' ResetFilters2 puts every filter back to its starting value. Its step of CategoryBox and
' DistrictCombo through index 1 to 0 raises OnCategoryChanged and OnSubCategoryChanged, which
' rebuild the item lists of DetailBox and GroupCombo. BuildResultColumns3 lays out fifteen columns
' in ResultsGrid4, the last one hidden, and ColorResultRows reads that hidden column (index 14) to
' tint the first two cells of each row. ColorSecondaryRows does the same for DetailsGrid from
' columns 6 and 7, so both coloring methods only have an effect once rows have been loaded.
Option Explicit On

Partial Public Class SearchForm
    Inherits System.Windows.Forms.Form

#Region " Global/Class-Level Variables "

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''  class-level variables
    ''



#End Region

#Region " Class Procedures "

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''  colors rows from the stored color value
    ''
    Private Sub ColorResultRows()

        ' On an empty grid both the loop and ClearSelection are skipped. Each row whose cell 14 is
        ' numeric and differs from the decoded comparison text gets cells 0 and 1 painted with
        ' that one color.
        If Me.ResultsGrid4.Rows.Count > 0 Then

            For Each row As DataGridViewRow In Me.ResultsGrid4.Rows

                ' Cells whose value is not numeric are passed over, so Convert.ToInt32 is only
                ' reached for values that look like numbers.
                If IsNumeric(row.Cells(14).Value) Then

                    If CStr(row.Cells(14).Value) <> StringDecoder.DecodeString("", 63220) Then

                        ' FromWin32 reads the integer as 0x00BBGGRR, so a stored 255 gives pure
                        ' red and 16711680 gives pure blue.
                        row.Cells(0).Style.BackColor = Drawing.ColorTranslator.FromWin32(Convert.ToInt32(row.Cells(14).Value))
                    End If

                    If CStr(row.Cells(14).Value) <> StringDecoder.DecodeString("", 63220) Then

                        row.Cells(1).Style.BackColor = Drawing.ColorTranslator.FromWin32(Convert.ToInt32(row.Cells(14).Value))
                    End If

                End If
            Next

            ' Dropping the selection keeps the first row's tint from being covered by the grid's
            ' selection highlight.
            Me.ResultsGrid4.ClearSelection()
        End If

    End Sub


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''  colors rows from the stored color values
    ''
    Private Sub ColorSecondaryRows()

        ' Unlike ColorResultRows, each cell has its own source here: column 6 tints cell 0 and
        ' column 7 tints cell 1. Each is checked on its own, so a row can end up with one cell
        ' colored and the other left at its default.
        If Me.DetailsGrid.Rows.Count > 0 Then

            For Each row As DataGridViewRow In Me.DetailsGrid.Rows

                If IsNumeric(row.Cells(6).Value) Then

                    If CStr(row.Cells(6).Value) <> StringDecoder.DecodeString("", 63220) Then
                        row.Cells(0).Style.BackColor = Drawing.ColorTranslator.FromWin32(Convert.ToInt32(row.Cells(6).Value))
                    End If

                End If

                If IsNumeric(row.Cells(7).Value) Then

                    If CStr(row.Cells(7).Value) <> StringDecoder.DecodeString("", 63220) Then
                        row.Cells(1).Style.BackColor = Drawing.ColorTranslator.FromWin32(Convert.ToInt32(row.Cells(7).Value))
                    End If

                End If
            Next
            Me.DetailsGrid.ClearSelection()
        End If

    End Sub


    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''  clear form
    ''
    Private Sub ResetFilters2()

        ' FormatDateTime with ShortDate drops the time part, and the text converts back to a Date,
        ' so the start picker shows today at midnight.
        Me.StartDatePicker.Value = FormatDateTime(Now, DateFormat.ShortDate)

        ' Convert.ToDateTime throws FormatException when the decoded text is not a date the
        ' current culture can parse, so the reset fails at this step in that case.
        Me.EndDatePicker.Value = Convert.ToDateTime(StringDecoder.DecodeString("", 57382))

        Me.DetailCombo.SelectedIndex = 0
        Me.DetailCombo.SelectedIndex = 0

        ' Moving to 1 before 0 makes SelectedIndexChanged fire even when the box already sat at 0,
        ' so OnCategoryChanged always rebuilds DetailBox's list. DetailBox is then set to 0 once
        ' more afterwards.
        Me.CategoryBox.SelectedIndex = 1
        Me.CategoryBox.SelectedIndex = 0
        Me.DetailBox.SelectedIndex = 0

        Me.PathTextBox2.Text = StringDecoder.DecodeString("", 60391)

        ' The same step through index 1 forces OnSubCategoryChanged to rebuild GroupCombo before
        ' GroupCombo is set back to its first entry.
        Me.DistrictCombo.SelectedIndex = 1
        Me.DistrictCombo.SelectedIndex = 0
        Me.GroupCombo.SelectedIndex = 0

        Me.KeywordTextBox.Text = StringDecoder.DecodeString("", 60391)
        Me.LanguageComboBox.Text = StringDecoder.DecodeString("", 61390)

        Me.FilterComboBox2.Text = StringDecoder.DecodeString("", 60391)

        Me.ItemComboBox.Text = StringDecoder.DecodeString("", 60391)

        Me.EnableCheckBox.Checked = False

        ' The category is read from the settings value, and the next line supplies a fallback when
        ' that stored value comes back empty.
        Me.CategoryCombo.Text = AppSettings.IniValue(StringDecoder.DecodeString("", 58822), StringDecoder.DecodeString("", 60587))

        If Me.CategoryCombo.Text = "" Then Me.CategoryCombo.Text = StringDecoder.DecodeString("", 63175)

        Me.StatusLabel4.Text = ""

        ' Rows survive the reset while _isDirty is True, so ResultsGrid4 is only emptied when that
        ' flag is False.
        If Me._isDirty = False Then
            Me.ResultsGrid4.Rows.Clear()
        End If

        Me.OptionsGroup2.Enabled = True

        ' _advancedPending acts as a one-shot flag: it re-enables the two combos once and is then
        ' cleared, so a later reset leaves their Enabled state alone.
        If Me._advancedPending = True Then
            Me.FilterComboBox2.Enabled = True
            Me.ItemComboBox.Enabled = True
            Me._advancedPending = False
        End If

    End Sub


#End Region

#Region " Overloadable Subs "

    ''' <summary>
    ''' Builds fifteen columns, indices 0 to 14, in a fixed order. ColorResultRows depends on the
    ''' color value sitting at index 14, so adding, removing or reordering columns must keep that
    ''' index in step. Clearing first makes repeated calls rebuild the layout rather than append to
    ''' it.
    ''' </summary>
    Private Sub BuildResultColumns3()

        Me.ResultsGrid4.Columns.Clear()

        Dim column As New DataGridViewTextBoxColumn
        ' Each visible header except one comes from AppSettings.FormatText, given two decoded
        ' arguments and three empty strings.
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 60255), StringDecoder.DecodeString("", 58281), "", "", "")
        column.Width = 30
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 59713), StringDecoder.DecodeString("", 59729), "", "", "")
        column.Width = 120
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 58268), StringDecoder.DecodeString("", 59082), "", "", "")
        column.Width = 20
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61921), StringDecoder.DecodeString("", 62575), "", "", "")
        column.Width = 120
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61371), StringDecoder.DecodeString("", 63674), "", "", "")
        column.Width = 120
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61236), StringDecoder.DecodeString("", 61618), "", "", "")
        column.Width = 180
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 57353), StringDecoder.DecodeString("", 63651), "", "", "")
        column.Width = 180
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 60251), StringDecoder.DecodeString("", 62042), "", "", "")
        column.Width = 120
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61090), StringDecoder.DecodeString("", 59942), "", "", "")
        column.Width = 30
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 58402), StringDecoder.DecodeString("", 57481), "", "", "")
        column.Width = 30
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 61437), StringDecoder.DecodeString("", 57794), "", "", "")
        column.Width = 30
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 62193), StringDecoder.DecodeString("", 59782), "", "", "")
        column.Width = 250
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = AppSettings.FormatText(StringDecoder.DecodeString("", 59598), StringDecoder.DecodeString("", 63173), "", "", "")
        column.Width = 250
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        ' This header is set straight from the decoded text, without passing through FormatText.
        column.HeaderText = StringDecoder.DecodeString("", 63360)
        column.Width = 100
        Me.ResultsGrid4.Columns.Add(column)

        column = New DataGridViewTextBoxColumn
        column.HeaderText = ""
        column.Width = 100
        ' The hidden column holds the Win32 color number that ColorResultRows reads, so it stays
        ' in the row data without being shown.
        column.Visible = False

        Me.ResultsGrid4.Columns.Add(column)

    End Sub

#End Region

#Region " Window/Form Events "

    ''' <summary>
    ''' Maps the CategoryBox index to a DetailBox list. Every branch clears the list, adds decoded
    ''' entries and selects the first. For example, index 5 matches no listed index and falls to the
    ''' final branch with six entries. Indices 3 and 13 land in different branches but fill the same
    ''' two entries.
    ''' </summary>
    Private Sub OnCategoryChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CategoryBox.SelectedIndexChanged

        ' Or evaluates every comparison rather than stopping at the first match, which gives the
        ' same result here because each operand only reads SelectedIndex.
        If Me.CategoryBox.SelectedIndex = 0 Or Me.CategoryBox.SelectedIndex = 1 Or _
             Me.CategoryBox.SelectedIndex = 9 Or Me.CategoryBox.SelectedIndex = 10 Or Me.CategoryBox.SelectedIndex = 11 Or Me.CategoryBox.SelectedIndex = 12 Or _
             Me.CategoryBox.SelectedIndex = 15 Or Me.CategoryBox.SelectedIndex = 16 Or Me.CategoryBox.SelectedIndex = 17 Then

            With Me.DetailBox.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 60575))
                .Add(StringDecoder.DecodeString("", 57938))
                ' The list is never empty at this point, so index 0 is always valid and the
                ' DetailBox always ends with a selection.
                Me.DetailBox.SelectedIndex = 0
            End With

        ElseIf Me.CategoryBox.SelectedIndex = 3 Then

            With Me.DetailBox.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 59680)) : .Add(StringDecoder.DecodeString("", 57349))
                Me.DetailBox.SelectedIndex = 0
            End With

        ElseIf Me.CategoryBox.SelectedIndex = 13 Or Me.CategoryBox.SelectedIndex = 14 Or Me.CategoryBox.SelectedIndex = 18 Then

            With Me.DetailBox.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 59680)) : .Add(StringDecoder.DecodeString("", 57349))
                Me.DetailBox.SelectedIndex = 0
            End With

        ElseIf Me.CategoryBox.SelectedIndex = 8 Then

            ' Index 8 is the only case that gets a six-entry list different from the final
            ' branch's list.
            With Me.DetailBox.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 61121)) : .Add(StringDecoder.DecodeString("", 58990))
                .Add(StringDecoder.DecodeString("", 60687)) : .Add(StringDecoder.DecodeString("", 60766))
                .Add(StringDecoder.DecodeString("", 63238)) : .Add(StringDecoder.DecodeString("", 59869))
                Me.DetailBox.SelectedIndex = 0
            End With

        ElseIf Me.CategoryBox.SelectedIndex = 7 Or Me.CategoryBox.SelectedIndex = 19 Or Me.CategoryBox.SelectedIndex = 20 Then

            With Me.DetailBox.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 60276)) : .Add(StringDecoder.DecodeString("", 62564))
                Me.DetailBox.SelectedIndex = 0
            End With

        Else

            With Me.DetailBox.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 60276))
                .Add(StringDecoder.DecodeString("", 61234))
                .Add(StringDecoder.DecodeString("", 59968))
                .Add(StringDecoder.DecodeString("", 62564))
                .Add(StringDecoder.DecodeString("", 60676))
                .Add(StringDecoder.DecodeString("", 58460))
                Me.DetailBox.SelectedIndex = 0
            End With

        End If

    End Sub


    ''' <summary>
    ''' Mirrors OnCategoryChanged index for index, with DistrictCombo driving GroupCombo. A change
    ''' to one mapping has to be copied to the other to keep the two control pairs alike.
    ''' </summary>
    Private Sub OnSubCategoryChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DistrictCombo.SelectedIndexChanged

        If Me.DistrictCombo.SelectedIndex = 0 Or Me.DistrictCombo.SelectedIndex = 1 Or _
             Me.DistrictCombo.SelectedIndex = 9 Or Me.DistrictCombo.SelectedIndex = 10 Or Me.DistrictCombo.SelectedIndex = 11 Or Me.DistrictCombo.SelectedIndex = 12 Or _
             Me.DistrictCombo.SelectedIndex = 15 Or Me.DistrictCombo.SelectedIndex = 16 Or Me.DistrictCombo.SelectedIndex = 17 Then

            With Me.GroupCombo.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 60575))
                .Add(StringDecoder.DecodeString("", 57938))
                Me.GroupCombo.SelectedIndex = 0
            End With

        ElseIf Me.DistrictCombo.SelectedIndex = 3 Then

            With Me.GroupCombo.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 59680)) : .Add(StringDecoder.DecodeString("", 57349))
                Me.GroupCombo.SelectedIndex = 0
            End With

        ElseIf Me.DistrictCombo.SelectedIndex = 13 Or Me.DistrictCombo.SelectedIndex = 14 Or Me.DistrictCombo.SelectedIndex = 18 Then

            With Me.GroupCombo.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 59680)) : .Add(StringDecoder.DecodeString("", 57349))
                Me.GroupCombo.SelectedIndex = 0
            End With

        ElseIf Me.DistrictCombo.SelectedIndex = 8 Then

            With Me.GroupCombo.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 61121)) : .Add(StringDecoder.DecodeString("", 58990))
                .Add(StringDecoder.DecodeString("", 60687)) : .Add(StringDecoder.DecodeString("", 60766))
                .Add(StringDecoder.DecodeString("", 63238)) : .Add(StringDecoder.DecodeString("", 59869))
                Me.GroupCombo.SelectedIndex = 0
            End With

        ElseIf Me.DistrictCombo.SelectedIndex = 7 Or Me.DistrictCombo.SelectedIndex = 19 Or Me.DistrictCombo.SelectedIndex = 20 Then

            With Me.GroupCombo.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 60276)) : .Add(StringDecoder.DecodeString("", 62564))
                Me.GroupCombo.SelectedIndex = 0
            End With

        Else

            ' The final branch covers indices 2, 4, 5 and 6 and any index from 21 up, and it also
            ' runs for -1 when nothing is selected.
            With Me.GroupCombo.Items
                .Clear()
                .Add(StringDecoder.DecodeString("", 60276))
                .Add(StringDecoder.DecodeString("", 61234))
                .Add(StringDecoder.DecodeString("", 59968))
                .Add(StringDecoder.DecodeString("", 62564))
                .Add(StringDecoder.DecodeString("", 60676))
                .Add(StringDecoder.DecodeString("", 58460))
                Me.GroupCombo.SelectedIndex = 0
            End With

        End If

    End Sub

#End Region

End Class
