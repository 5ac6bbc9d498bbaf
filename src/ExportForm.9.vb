' Puts localized captions on the export form's tabs, labels, buttons and combo lists, and fills
' the printer picker from the printers installed on the machine. When a printer is chosen, the
' handler points the shared PrintJob at it, rebuilds the paper-size list in ColorCombo from that
' printer, and writes the printer name back to AppSettings. LoadInstalledPrinters reads the stored
' printer name before it sets any selection, because each selection change fires the handler,
' which overwrites that stored value.
Imports System.Drawing.Printing

Partial Public Class ExportForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every caption comes from AppSettings.FormatText with two decoded arguments and three empty
    ''' strings. Controls that pass the same argument pair get identical text, such as GeneralTab,
    ''' PrintTab and DetailPageOne. The method can run again to refresh the captions.
    ''' </summary>
    Private Sub ApplyLocalizedText()
        Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62315), StringDecoder.DecodeString("", 58720), "", "", "")
        GeneralTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59452), StringDecoder.DecodeString("", 57572), "", "", "")
        PrintTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59452), StringDecoder.DecodeString("", 57572), "", "", "")
        DetailPageOne.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59452), StringDecoder.DecodeString("", 57572), "", "", "")
        EventTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62209), StringDecoder.DecodeString("", 57719), "", "", "")
        AdvancedTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61339), StringDecoder.DecodeString("", 57719), "", "", "")
        DetailPageTwo.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61339), StringDecoder.DecodeString("", 61143), "", "", "")
        ' Labels that end with "& StringDecoder.DecodeString("", 59866)" all add the same trailing
        ' text after the formatted caption.
        DuplexLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62510), StringDecoder.DecodeString("", 62093), "", "", "") & StringDecoder.DecodeString("", 59866)
        AutoSaveCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62522), StringDecoder.DecodeString("", 60863), "", "", "")
        DailyRadio.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58667), StringDecoder.DecodeString("", 58992), "", "", "")
        DoubleSidedRadio.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59794), StringDecoder.DecodeString("", 58694), "", "", "")
        FitToPageRadio.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63292), StringDecoder.DecodeString("", 59033), "", "", "")
        DefaultCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63719), StringDecoder.DecodeString("", 62077), "", "", "")
        InfoLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57567), StringDecoder.DecodeString("", 58391), "", "", "") & StringDecoder.DecodeString("", 59866)
        CollateCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59144), StringDecoder.DecodeString("", 61629), "", "", "")
        DuplexCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59144), StringDecoder.DecodeString("", 61629), "", "", "")
        PrintToFileCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63604), StringDecoder.DecodeString("", 58547), "", "", "")
        NupCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62679), StringDecoder.DecodeString("", 63380), "", "", "")
        ModeLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59992), StringDecoder.DecodeString("", 60513), "", "", "") & StringDecoder.DecodeString("", 59866)
        ArchiveCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59051), StringDecoder.DecodeString("", 63296), "", "", "")
        StatusLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61347), StringDecoder.DecodeString("", 57574), "", "", "") & StringDecoder.DecodeString("", 59866)
        DaysLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61347), StringDecoder.DecodeString("", 57574), "", "", "") & StringDecoder.DecodeString("", 59866)
        CopiesLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62577), StringDecoder.DecodeString("", 59407), "", "", "")
        CaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61637), StringDecoder.DecodeString("", 58759), "", "", "")
        OrientationLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59332), StringDecoder.DecodeString("", 61459), "", "", "")
        FooterLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60601), StringDecoder.DecodeString("", 63655), "", "", "")
        NoteLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58439), StringDecoder.DecodeString("", 59664), "", "", "") & StringDecoder.DecodeString("", 59866)
        ModeRadioOne.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60908), StringDecoder.DecodeString("", 57743), "", "", "")
        LandscapeRadio.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62320), StringDecoder.DecodeString("", 62302), "", "", "")
        MarginLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62097), StringDecoder.DecodeString("", 58822), "", "", "") & StringDecoder.DecodeString("", 59866)
        ErrorLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61427), StringDecoder.DecodeString("", 58295), "", "", "") & StringDecoder.DecodeString("", 59866)
        GrayscaleCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62276), StringDecoder.DecodeString("", 58255), "", "", "")
        HighQualityCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62686), StringDecoder.DecodeString("", 61894), "", "", "")
        ActiveCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58109), StringDecoder.DecodeString("", 57881), "", "", "")
        ColorLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60806), StringDecoder.DecodeString("", 58391), "", "", "") & StringDecoder.DecodeString("", 59866)
        AddButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63315), StringDecoder.DecodeString("", 62175), "", "", "")
        ResetButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63315), StringDecoder.DecodeString("", 62175), "", "", "")
        RemoveButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61682), StringDecoder.DecodeString("", 60158), "", "", "")
        CloseButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57479), StringDecoder.DecodeString("", 58725), "", "", "")
        BrowseButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58891), StringDecoder.DecodeString("", 61605), "", "", "")
        OkButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62938), StringDecoder.DecodeString("", 60902), "", "", "")
        HelpButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62938), StringDecoder.DecodeString("", 60902), "", "", "")
        ' Clearing first stops repeated calls from stacking duplicate entries. It also drops the
        ' current selection, so any selected index must be restored by the caller.
        ModeComboBox.Items.Clear()
        ' The items are added in a fixed order, so code that reads ModeComboBox.SelectedIndex
        ' depends on this order.
        ModeComboBox.Items.AddRange(New Object() {AppSettings.FormatText(StringDecoder.DecodeString("", 63105), StringDecoder.DecodeString("", 61616), "", "", ""), AppSettings.FormatText(StringDecoder.DecodeString("", 60987), StringDecoder.DecodeString("", 60319), "", "", ""), AppSettings.FormatText(StringDecoder.DecodeString("", 61301), StringDecoder.DecodeString("", 58903), "", "", ""), AppSettings.FormatText(StringDecoder.DecodeString("", 58672), StringDecoder.DecodeString("", 59893), "", "", "")})
        DayCombo.Items.Clear()
        ' DayCombo and PaperSizeComboBox are given the same four formatted entries, in the same
        ' order.
        DayCombo.Items.AddRange(New Object() {AppSettings.FormatText(StringDecoder.DecodeString("", 57965), StringDecoder.DecodeString("", 62419), "", "", ""), AppSettings.FormatText(StringDecoder.DecodeString("", 63504), StringDecoder.DecodeString("", 59079), "", "", ""), AppSettings.FormatText(StringDecoder.DecodeString("", 63098), StringDecoder.DecodeString("", 58406), "", "", ""), AppSettings.FormatText(StringDecoder.DecodeString("", 58727), StringDecoder.DecodeString("", 63258), "", "", "")})
        HeaderLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60323), StringDecoder.DecodeString("", 62328), "", "", "") & StringDecoder.DecodeString("", 59866)
        PaperSizeComboBox.Items.Clear()
        PaperSizeComboBox.Items.AddRange(New Object() {AppSettings.FormatText(StringDecoder.DecodeString("", 57965), StringDecoder.DecodeString("", 62419), "", "", ""), AppSettings.FormatText(StringDecoder.DecodeString("", 63504), StringDecoder.DecodeString("", 59079), "", "", ""), AppSettings.FormatText(StringDecoder.DecodeString("", 63098), StringDecoder.DecodeString("", 58406), "", "", ""), AppSettings.FormatText(StringDecoder.DecodeString("", 58727), StringDecoder.DecodeString("", 63258), "", "", "")})
        MediaLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60323), StringDecoder.DecodeString("", 62328), "", "", "") & StringDecoder.DecodeString("", 59866)
    End Sub

    ''' <summary>
    ''' This also fires when LoadInstalledPrinters sets SelectedIndex in code, not only when the
    ''' user picks a printer.
    ''' </summary>
    Private Sub OnPrinterSelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles PrinterComboBox.SelectedIndexChanged
        UpdatePrinterSettings()
        ' The store runs after UpdatePrinterSettings, so the name is saved even if reading that
        ' printer's paper sizes failed and showed an error.
        AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 62868)) = PrinterComboBox.Text
    End Sub

    ''' <summary>
    ''' Rebuilds the paper list in ColorCombo for the printer named in PrinterComboBox and keeps the
    ''' user's earlier paper choice when the new printer offers it.
    ''' </summary>
    Private Sub UpdatePrinterSettings()
        ' The current text is captured before Items.Clear, which would otherwise erase the
        ' selection the code tries to restore.
        Dim paperName As String = ColorCombo.Text
        Try
            PrintJob.PrinterSettings.PrinterName = PrinterComboBox.Text
            ColorCombo.Items.Clear()
            ' The blank first entry acts as the fallback selection when the earlier paper name is
            ' not offered by this printer.
            ColorCombo.Items.Add("")
            For Each paper As PaperSize In PrintJob.PrinterSettings.PaperSizes
                ' A printer can report more than one size with the same PaperName, so duplicates
                ' are skipped and each name shows once.
                If Not ColorCombo.Items.Contains(paper.PaperName) Then ColorCombo.Items.Add(paper.PaperName)
            Next
            ' IndexOf returns -1 for a missing name, and Math.Max turns that into 0, the blank
            ' entry. For example, with items "", "A4", "Letter", a previous "Letter" reselects
            ' index 2, while a previous "Legal" falls back to index 0.
            ColorCombo.SelectedIndex = Math.Max(0, ColorCombo.Items.IndexOf(paperName))
        Catch ex As Exception : MsgBox(StringDecoder.DecodeString("", 58295) & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every installed printer, then selects the one saved in AppSettings, or the first
    ''' printer if the saved one is not found.
    ''' </summary>
    Private Sub LoadInstalledPrinters()
        Dim printerName As String
        Dim defaultPrinter As String
        Dim index As Integer
        ' The wait cursor is reset at the end of the method, after both Try blocks, so a caught
        ' error does not leave it showing.
        Me.Cursor = Cursors.WaitCursor
        Try
            PrinterComboBox.Items.Clear()
            ' The outer Try covers this enumeration. A failure here shows a different message
            ' prefix than errors from choosing the selection.
            For Each printerName In PrinterSettings.InstalledPrinters
                PrinterComboBox.Items.Add(printerName)
            Next
            Try
                ' With no printers, nothing is selected and an information message is shown
                ' instead. UpdatePrinterSettings is then never called.
                If PrinterComboBox.Items.Count > 0 Then
                    ' The saved name must be read before SelectedIndex is set, because the change
                    ' handler immediately stores the newly selected printer's name under the same
                    ' key.
                    defaultPrinter = AppSettings.IniValue(StringDecoder.DecodeString("", 59046), StringDecoder.DecodeString("", 62868))
                    ' Index 0 is selected first as the default. If the saved printer appears later
                    ' in the list, the handler fires a second time for it.
                    PrinterComboBox.SelectedIndex = 0
                    For index = 0 To PrinterComboBox.Items.Count - 1
                        ' Items are compared by their ToString text, and Exit For keeps the first
                        ' matching entry if a name appears more than once.
                        If PrinterComboBox.Items(index).ToString = defaultPrinter Then
                            PrinterComboBox.SelectedIndex = index
                            Exit For
                        End If
                    Next
                Else : MsgBox(AppSettings.FormatText(StringDecoder.DecodeString("", 62994), StringDecoder.DecodeString("", 59629), "", "", ""), MsgBoxStyle.Information)
                End If
            Catch ex As Exception : MsgBox(StringDecoder.DecodeString("", 58295) & Err.Description)
            End Try
        Catch ex As Exception : MsgBox(StringDecoder.DecodeString("", 63481) & Err.Description)
        End Try
        ' Restores the normal cursor whether the list loaded or an error was reported.
        Me.Cursor = Cursors.Default
    End Sub

End Class
