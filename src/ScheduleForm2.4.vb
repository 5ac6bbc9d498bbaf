' Sets the display text of the form, its tabs, group boxes, labels, buttons, check boxes, menu
' items and one tooltip, and refills the item lists of several combo boxes, all within one private
' method. Apart from the time-zone rows, every non-empty string comes from
' StringDecoder.DecodeString called with an empty first argument and a numeric key. Most texts are
' produced by passing two such strings, followed by three empty strings, to
' AppSettings.FormatText, and most labels have one common decoded suffix appended. Each combo box
' is cleared before it is refilled, so running the method again replaces the lists rather than
' doubling them. The time-zone selector is the only part driven by data: it is filled from a
' shared DataTable when that table exists and from a single placeholder otherwise.
Partial Public Class ScheduleForm2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Assigns texts control by control in a fixed order, so every control it names must already
    ''' exist. A control field that is still Nothing raises a NullReferenceException at its line,
    ''' and every control after it keeps its previous text. Because the method is Private, only code
    ''' inside ScheduleForm2, in any of its partial parts, can call it.
    ''' </summary>
    Private Sub InitializeControls()
        ' Me.Text is the window caption. It sets the pattern used by most lines below: two strings
        ' decoded from numeric keys go to AppSettings.FormatText along with three empty strings,
        ' and the return value is assigned. To change a control's text here, change the keys
        ' passed on its line.
        Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58798), StringDecoder.DecodeString("", 62771), "", "", "")
        ' TabPage.Text is the label drawn on each tab header. The tab pages are set first, before
        ' the group boxes and labels that sit on them.
        MainTabPage.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57623), StringDecoder.DecodeString("", 59046), "", "", "")
        DetailsTab3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58585), StringDecoder.DecodeString("", 63181), "", "", "")
        PageTwoTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62566), StringDecoder.DecodeString("", 62115), "", "", "")
        TimeTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59653), StringDecoder.DecodeString("", 58440), "", "", "")
        DetailsTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61088), StringDecoder.DecodeString("", 63239), "", "", "")
        PageThreeTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57507), StringDecoder.DecodeString("", 62841), "", "", "")
        ' GroupBox.Text is the caption drawn in the box's border. AttachmentGroup further down
        ' gets the key pair 61088/63239, the same pair DetailsTab uses, so that group box and that
        ' tab show the same caption.
        FilterGroup3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58809), StringDecoder.DecodeString("", 61708), "", "", "")
        DateGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58336), StringDecoder.DecodeString("", 60389), "", "", "")
        ApplyFilters.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60171), StringDecoder.DecodeString("", 59046), "", "", "")
        HeaderGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59499), StringDecoder.DecodeString("", 63283), "", "", "")
        ContactGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59720), StringDecoder.DecodeString("", 62115), "", "", "")
        InputGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62234), StringDecoder.DecodeString("", 59195), "", "", "")
        AddressGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63310), StringDecoder.DecodeString("", 58939), "", "", "")
        ActionsGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59270), StringDecoder.DecodeString("", 63181), "", "", "")
        AttachmentGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61088), StringDecoder.DecodeString("", 63239), "", "", "")
        FilterGroupBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59336), StringDecoder.DecodeString("", 58440), "", "", "")
        ' Labels get the FormatText result with the decoded string for key 59866 appended. The
        ' same suffix key is shared by these six labels and by the value, preview, operator,
        ' field, caption, filter, date, count and search labels below, so any change to that one
        ' decoded value alters all of them together.
        TitleLabel2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61864), StringDecoder.DecodeString("", 63446), "", "", "") & StringDecoder.DecodeString("", 59866)
        StatusLabel3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60254), StringDecoder.DecodeString("", 61635), "", "", "") & StringDecoder.DecodeString("", 59866)
        HintLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58278), StringDecoder.DecodeString("", 61173), "", "", "") & StringDecoder.DecodeString("", 59866)
        ErrorLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59966), StringDecoder.DecodeString("", 61618), "", "", "") & StringDecoder.DecodeString("", 59866)
        TitleLabel3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62104), StringDecoder.DecodeString("", 63674), "", "", "") & StringDecoder.DecodeString("", 59866)
        DescriptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58723), StringDecoder.DecodeString("", 62575), "", "", "") & StringDecoder.DecodeString("", 59866)
        ' Check boxes and OptionsGroup take the plain FormatText result, without the 59866 suffix
        ' that the surrounding labels carry.
        AllDayCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62520), StringDecoder.DecodeString("", 57794), "", "", "")
        OptionsGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61231), StringDecoder.DecodeString("", 59906), "", "", "")
        ' This second block of labels follows the same rule as the first: the FormatText result,
        ' then the 59866 suffix, with no space or separator added between the two.
        ValueLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63113), StringDecoder.DecodeString("", 59729), "", "", "") & StringDecoder.DecodeString("", 59866)
        PreviewLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59903), StringDecoder.DecodeString("", 61427), "", "", "") & StringDecoder.DecodeString("", 59866)
        OperatorLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60756), StringDecoder.DecodeString("", 62426), "", "", "") & StringDecoder.DecodeString("", 59866)
        FieldLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58047), StringDecoder.DecodeString("", 63109), "", "", "") & StringDecoder.DecodeString("", 59866)
        CaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61493), StringDecoder.DecodeString("", 60090), "", "", "") & StringDecoder.DecodeString("", 59866)
        FilterLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63468), StringDecoder.DecodeString("", 63393), "", "", "") & StringDecoder.DecodeString("", 59866)
        AppState.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58669), StringDecoder.DecodeString("", 58005), "", "", "")
        ActiveCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57952), StringDecoder.DecodeString("", 59867), "", "", "")
        ' These three labels are held in fields whose names start with an underscore, but they are
        ' set exactly like the other labels, including the 59866 suffix.
        _dateLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58307), StringDecoder.DecodeString("", 62507), "", "", "") & StringDecoder.DecodeString("", 59866)
        _countLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63267), StringDecoder.DecodeString("", 58748), "", "", "") & StringDecoder.DecodeString("", 59866)
        _searchLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62553), StringDecoder.DecodeString("", 63065), "", "", "") & StringDecoder.DecodeString("", 59866)
        ' Button captions use a single FormatText result, as do the save menu item and the tooltip
        ' below.
        ApplyButton3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58557), StringDecoder.DecodeString("", 62503), "", "", "")
        ApplyButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63352), StringDecoder.DecodeString("", 60409), "", "", "")
        SaveButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62938), StringDecoder.DecodeString("", 60902), "", "", "")
        SaveMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62008), StringDecoder.DecodeString("", 57481), "", "", "")
        ' SetToolTip links this text to TypeComboBox through the HelpToolTip component, replacing
        ' any text that component already held for that control. It is the only tooltip set in
        ' this method.
        HelpToolTip.SetToolTip(TypeComboBox, AppSettings.FormatText(StringDecoder.DecodeString("", 63648), StringDecoder.DecodeString("", 58457), "", "", ""))

        ' Clearing before AddRange means a second run of this method replaces the alarm entries
        ' instead of adding another copy. Clear also drops the current selection, so SelectedIndex
        ' is -1 until something assigns it.
        AlarmFromComboBox.Items.Clear()
        ' AddRange adds the array elements in order, so these four entries get indexes 0 to 3.
        ' Inserting or reordering an entry shifts the index of every entry after it.
        AlarmFromComboBox.Items.AddRange(New Object() { _
            AppSettings.FormatText(StringDecoder.DecodeString("", 62454), StringDecoder.DecodeString("", 59986), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 59514), StringDecoder.DecodeString("", 61499), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63535), StringDecoder.DecodeString("", 58059), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 60661), StringDecoder.DecodeString("", 57522), "", "", "")})

        ' Same clear-then-fill rule as above. Without it, each call would add another 25 period
        ' entries.
        AlarmPeriodComboBox.Items.Clear()
        ' Each of the 25 entries is a decoded prefix joined directly to a FormatText result, with
        ' nothing in between. The FormatText pair stays fixed within a run and changes between
        ' runs. Counting in order, the first 5 entries share 60845/57551 and the next 10 share
        ' 62485/59386. After them come 1 single entry, 4 sharing 61097/60007, 1 single, 2 sharing
        ' 63297/57595, and 2 final singles. Prefix keys repeat across runs. For example, 58719
        ' opens the first run and appears again in the second and fourth, so an entry is
        ' distinguished only by its prefix and its run together.
        AlarmPeriodComboBox.Items.AddRange(New Object() { _
            StringDecoder.DecodeString("", 58719) & AppSettings.FormatText(StringDecoder.DecodeString("", 60845), StringDecoder.DecodeString("", 57551), "", "", ""), _
            StringDecoder.DecodeString("", 58991) & AppSettings.FormatText(StringDecoder.DecodeString("", 60845), StringDecoder.DecodeString("", 57551), "", "", ""), _
            StringDecoder.DecodeString("", 59446) & AppSettings.FormatText(StringDecoder.DecodeString("", 60845), StringDecoder.DecodeString("", 57551), "", "", ""), _
            StringDecoder.DecodeString("", 58600) & AppSettings.FormatText(StringDecoder.DecodeString("", 60845), StringDecoder.DecodeString("", 57551), "", "", ""), _
            StringDecoder.DecodeString("", 63018) & AppSettings.FormatText(StringDecoder.DecodeString("", 60845), StringDecoder.DecodeString("", 57551), "", "", ""), _
            StringDecoder.DecodeString("", 63181) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 60318) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 62302) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 61475) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 58701) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 58549) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 61339) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 58719) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 61395) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 62839) & AppSettings.FormatText(StringDecoder.DecodeString("", 62485), StringDecoder.DecodeString("", 59386), "", "", ""), _
            StringDecoder.DecodeString("", 63181) & AppSettings.FormatText(StringDecoder.DecodeString("", 57419), StringDecoder.DecodeString("", 58846), "", "", ""), _
            StringDecoder.DecodeString("", 58701) & AppSettings.FormatText(StringDecoder.DecodeString("", 61097), StringDecoder.DecodeString("", 60007), "", "", ""), _
            StringDecoder.DecodeString("", 58549) & AppSettings.FormatText(StringDecoder.DecodeString("", 61097), StringDecoder.DecodeString("", 60007), "", "", ""), _
            StringDecoder.DecodeString("", 61339) & AppSettings.FormatText(StringDecoder.DecodeString("", 61097), StringDecoder.DecodeString("", 60007), "", "", ""), _
            StringDecoder.DecodeString("", 58719) & AppSettings.FormatText(StringDecoder.DecodeString("", 61097), StringDecoder.DecodeString("", 60007), "", "", ""), _
            StringDecoder.DecodeString("", 63181) & AppSettings.FormatText(StringDecoder.DecodeString("", 61969), StringDecoder.DecodeString("", 59762), "", "", ""), _
            StringDecoder.DecodeString("", 58701) & AppSettings.FormatText(StringDecoder.DecodeString("", 63297), StringDecoder.DecodeString("", 57595), "", "", ""), _
            StringDecoder.DecodeString("", 58549) & AppSettings.FormatText(StringDecoder.DecodeString("", 63297), StringDecoder.DecodeString("", 57595), "", "", ""), _
            StringDecoder.DecodeString("", 63181) & AppSettings.FormatText(StringDecoder.DecodeString("", 58727), StringDecoder.DecodeString("", 60975), "", "", ""), _
            StringDecoder.DecodeString("", 58701) & AppSettings.FormatText(StringDecoder.DecodeString("", 61233), StringDecoder.DecodeString("", 59814), "", "", "")})

        AlarmTypeComboBox.Items.Clear()
        ' The four alarm type entries are plain FormatText results. As with the lists above, their
        ' order fixes their indexes 0 to 3.
        AlarmTypeComboBox.Items.AddRange(New Object() { _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63522), StringDecoder.DecodeString("", 62496), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61139), StringDecoder.DecodeString("", 62710), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 59478), StringDecoder.DecodeString("", 62614), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 62417), StringDecoder.DecodeString("", 58167), "", "", "")})

        SortCombo.Items.Clear()
        ' Unlike every other list here, the ten sort entries are raw DecodeString results and do
        ' not pass through AppSettings.FormatText. Whatever FormatText adds to the other texts is
        ' therefore absent from these entries.
        SortCombo.Items.AddRange(New Object() { _
            StringDecoder.DecodeString("", 60944), _
            StringDecoder.DecodeString("", 61084), _
            StringDecoder.DecodeString("", 60246), _
            StringDecoder.DecodeString("", 58278), _
            StringDecoder.DecodeString("", 62026), _
            StringDecoder.DecodeString("", 63586), _
            StringDecoder.DecodeString("", 63574), _
            StringDecoder.DecodeString("", 62558), _
            StringDecoder.DecodeString("", 60052), _
            StringDecoder.DecodeString("", 62836)})

        CategoryComboBox.Items.Clear()
        ' Three category entries, cleared and refilled in the same way. Their array order gives
        ' them indexes 0 to 2.
        CategoryComboBox.Items.AddRange(New Object() { _
            AppSettings.FormatText(StringDecoder.DecodeString("", 58491), StringDecoder.DecodeString("", 60056), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63152), StringDecoder.DecodeString("", 63017), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61428), StringDecoder.DecodeString("", 62165), "", "", "")})

        GroupCombo.Items.Clear()
        ' Six group entries, all built with the standard FormatText pattern, at indexes 0 to 5.
        GroupCombo.Items.AddRange(New Object() { _
            AppSettings.FormatText(StringDecoder.DecodeString("", 60456), StringDecoder.DecodeString("", 62070), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61572), StringDecoder.DecodeString("", 61974), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 57466), StringDecoder.DecodeString("", 58777), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63245), StringDecoder.DecodeString("", 60098), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61792), StringDecoder.DecodeString("", 62935), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61160), StringDecoder.DecodeString("", 58984), "", "", "")})

        LanguageCombo.Items.Clear()
        ' Four language entries at indexes 0 to 3. This is the last of the fixed lists; the
        ' time-zone selector further down is filled from data instead.
        LanguageCombo.Items.AddRange(New Object() { _
            AppSettings.FormatText(StringDecoder.DecodeString("", 59384), StringDecoder.DecodeString("", 57685), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 62094), StringDecoder.DecodeString("", 62601), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 59393), StringDecoder.DecodeString("", 57760), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 60825), StringDecoder.DecodeString("", 59277), "", "", "")})

        ' These three menu texts have three parts: a shared FormatText result for 61994/61733, the
        ' decoded separator 60875, and then a FormatText result specific to each item. All three
        ' therefore begin with the same leading text and differ only after the separator.
        EditMenuItem4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61994), StringDecoder.DecodeString("", 61733), "", "", "") & StringDecoder.DecodeString("", 60875) & AppSettings.FormatText(StringDecoder.DecodeString("", 58013), StringDecoder.DecodeString("", 59597), "", "", "")
        CopyMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61994), StringDecoder.DecodeString("", 61733), "", "", "") & StringDecoder.DecodeString("", 60875) & AppSettings.FormatText(StringDecoder.DecodeString("", 63358), StringDecoder.DecodeString("", 59439), "", "", "")
        DeleteMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61994), StringDecoder.DecodeString("", 61733), "", "", "") & StringDecoder.DecodeString("", 60875) & AppSettings.FormatText(StringDecoder.DecodeString("", 62033), StringDecoder.DecodeString("", 63307), "", "", "")
        FilterGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62455), StringDecoder.DecodeString("", 62110), "", "", "")
        ActionGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62619), StringDecoder.DecodeString("", 61646), "", "", "")
        ShowHiddenCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61531), StringDecoder.DecodeString("", 58097), "", "", "")
        ' The context menu items below use the single-FormatText pattern; none of them gets the
        ' label suffix or a separator.
        ContextEditItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59437), StringDecoder.DecodeString("", 57744), "", "", "")
        ContextViewItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59195), StringDecoder.DecodeString("", 59073), "", "", "")
        PasteMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63615), StringDecoder.DecodeString("", 59842), "", "", "")
        RefreshMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59386), StringDecoder.DecodeString("", 61094), "", "", "")
        ContextDeleteItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59292), StringDecoder.DecodeString("", 60015), "", "", "")
        ' The key pair 59607/59682 recurs throughout the menu assignments that follow.
        ' ContextMenuItem, DeleteItem, AboutMenuItem, ExitMenuItem2, HelpMenuItem2, CloseMenuItem,
        ' EighthMenuItem, AddItem, ExportMenuItem4, ExportMenuItem5 and FifteenthMenuItem all get
        ' it, so they start with identical text. To give one of them a distinct caption, change
        ' the keys on that item's own line.
        ContextCloseItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        EditButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62922), StringDecoder.DecodeString("", 61194), "", "", "")
        ApplyButton2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60167), StringDecoder.DecodeString("", 58725), "", "", "")
        ' Setting TextBox.Text fills the box with starting content rather than a caption, so the
        ' user sees this text as editable input that can be changed or erased.
        DescriptionTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
        ContextCloseItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        ExitMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57553), StringDecoder.DecodeString("", 63406), "", "", "")
        ExportMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59139), StringDecoder.DecodeString("", 58852), "", "", "")
        ClearMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63654), StringDecoder.DecodeString("", 59451), "", "", "")
        HelpMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58282), StringDecoder.DecodeString("", 62258), "", "", "")
        RefreshMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58611), StringDecoder.DecodeString("", 59642), "", "", "")
        EditMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63696), StringDecoder.DecodeString("", 61046), "", "", "")
        ContextMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        ExportItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59344), StringDecoder.DecodeString("", 59118), "", "", "")
        MoveItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63047), StringDecoder.DecodeString("", 63541), "", "", "")
        ExpandItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62589), StringDecoder.DecodeString("", 59928), "", "", "")
        CollapseItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61411), StringDecoder.DecodeString("", 62939), "", "", "")
        ImportItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61248), StringDecoder.DecodeString("", 61225), "", "", "")
        RulesItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60512), StringDecoder.DecodeString("", 62846), "", "", "")
        DeleteItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        DescriptionTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
        ' SearchTextBox gets the same key pair 62800/58822 as DescriptionTextBox, so both text
        ' boxes start with identical content.
        SearchTextBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62800), StringDecoder.DecodeString("", 58822), "", "", "")
        ClearMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60475), StringDecoder.DecodeString("", 62985), "", "", "")
        EditMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60564), StringDecoder.DecodeString("", 57611), "", "", "")
        AddMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57560), StringDecoder.DecodeString("", 62227), "", "", "")
        SettingsMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57507), StringDecoder.DecodeString("", 58159), "", "", "")
        AboutMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        OpenMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59043), StringDecoder.DecodeString("", 63620), "", "", "")
        SaveMenuItem3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61188), StringDecoder.DecodeString("", 60508), "", "", "")
        ExitMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        ' EnabledCheckBox takes a single FormatText result, like the other check boxes.
        EnabledCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62852), StringDecoder.DecodeString("", 57670), "", "", "")
        ' Not every label gets the 59866 suffix: TitleLabel and StatusLabel4 are set to the bare
        ' FormatText result.
        TitleLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59779), StringDecoder.DecodeString("", 61174), "", "", "")
        StatusLabel4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57877), StringDecoder.DecodeString("", 60129), "", "", "")
        ' GeneralTab and FilterGroup2 get the same pair 63639/58668, so the tab header and that
        ' group box show the same caption.
        GeneralTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63639), StringDecoder.DecodeString("", 58668), "", "", "")
        FilterGroup2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63639), StringDecoder.DecodeString("", 58668), "", "", "")
        RefreshMenuItem3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58363), StringDecoder.DecodeString("", 57491), "", "", "")
        DetailsGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59721), StringDecoder.DecodeString("", 60597), "", "", "")
        OpenMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57593), StringDecoder.DecodeString("", 57952), "", "", "")
        SaveMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61202), StringDecoder.DecodeString("", 61305), "", "", "")
        HelpMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        HelpMenuItem3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59844), StringDecoder.DecodeString("", 58489), "", "", "")
        ' These six menu items share a leading FormatText result for 63520/62914 and then append a
        ' second, item-specific FormatText result directly. Unlike the three composite items
        ' above, they have no 60875 separator between the parts.
        CloseMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63520), StringDecoder.DecodeString("", 62914), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 62090), StringDecoder.DecodeString("", 62768), "", "", "")
        MarkActiveMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63520), StringDecoder.DecodeString("", 62914), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 60226), StringDecoder.DecodeString("", 61857), "", "", "")
        ExportMenuItem3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63520), StringDecoder.DecodeString("", 62914), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 59890), StringDecoder.DecodeString("", 63717), "", "", "")
        ClearMarkMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63520), StringDecoder.DecodeString("", 62914), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 62969), StringDecoder.DecodeString("", 62419), "", "", "")
        MarkFinalMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63520), StringDecoder.DecodeString("", 62914), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 61244), StringDecoder.DecodeString("", 58508), "", "", "")
        ReloadMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63520), StringDecoder.DecodeString("", 62914), "", "", "") & AppSettings.FormatText(StringDecoder.DecodeString("", 62254), StringDecoder.DecodeString("", 62142), "", "", "")
        ' The remaining menu and item texts return to the single-FormatText pattern.
        FilterMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61767), StringDecoder.DecodeString("", 57777), "", "", "")
        ReportMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61785), StringDecoder.DecodeString("", 59185), "", "", "")
        AboutMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59937), StringDecoder.DecodeString("", 57382), "", "", "")
        ExportMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58101), StringDecoder.DecodeString("", 59709), "", "", "")
        DeleteMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58659), StringDecoder.DecodeString("", 61451), "", "", "")
        CloseMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        ImportItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62091), StringDecoder.DecodeString("", 59662), "", "", "")
        EighthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        DeleteItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59486), StringDecoder.DecodeString("", 60032), "", "", "")
        DeleteItem3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57603), StringDecoder.DecodeString("", 63608), "", "", "")
        EditItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60034), StringDecoder.DecodeString("", 60843), "", "", "")
        AddItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        MoveDownItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57464), StringDecoder.DecodeString("", 61931), "", "", "")
        EditMenuItem3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62425), StringDecoder.DecodeString("", 60483), "", "", "")
        CopyMenuItem2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60144), StringDecoder.DecodeString("", 61826), "", "", "")
        UndoMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62470), StringDecoder.DecodeString("", 58503), "", "", "")
        ExportMenuItem4.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")

        ' The selector is cleared before either branch runs, so it never keeps entries from an
        ' earlier call. In the loaded branch no SelectedIndex is assigned, so it stays at -1 after
        ' Clear and nothing is preselected.
        SelectionComboBox.Items.Clear()
        ' Global_DataTable_TimeZones is shared state held in JallaTo.modSQL. When it is Nothing,
        ' the Else branch runs in place of the loop, whose Select call would otherwise raise a
        ' NullReferenceException.
        If JallaTo.modSQL.Global_DataTable_TimeZones IsNot Nothing Then
            ' DataTable.Select(filter, sort) returns the rows that match the first decoded string
            ' as a filter expression, ordered by the second as a sort expression. A malformed
            ' expression makes Select throw. A filter that matches no rows leaves the combo box
            ' empty, because the placeholder is added only when the table itself is Nothing.
            For Each row As DataRow In JallaTo.modSQL.Global_DataTable_TimeZones.Select(StringDecoder.DecodeString("", 59799), StringDecoder.DecodeString("", 59443))
                ' Each row adds the value of one column, named by the decoded key 58440, converted
                ' with CStr and not passed through FormatText. If that column is missing, the row
                ' lookup throws. A DBNull value in it makes CStr throw InvalidCastException, which
                ' stops the loop and leaves only the rows added so far.
                SelectionComboBox.Items.Add(CStr(row(StringDecoder.DecodeString("", 58440))))
            Next
        Else
            ' With no table loaded, a single decoded placeholder becomes the only entry in the
            ' selector.
            SelectionComboBox.Items.Add(StringDecoder.DecodeString("", 61222))
            ' Selecting index 0 makes the placeholder show instead of a blank box. Setting
            ' SelectedIndex raises SelectedIndexChanged, so any handler attached to that event
            ' runs during this method.
            SelectionComboBox.SelectedIndex = 0
        End If

        ' The final menu items use the single-FormatText pattern again, each with its own key pair
        ' except ExportMenuItem5 and FifteenthMenuItem.
        EleventhMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62722), StringDecoder.DecodeString("", 57542), "", "", "")
        TwelfthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63691), StringDecoder.DecodeString("", 61295), "", "", "")
        ThirteenthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61517), StringDecoder.DecodeString("", 60911), "", "", "")
        ' ExportMenuItem5 gets the shared 59607/59682 pair, so its text matches the other items
        ' that use that pair.
        ExportMenuItem5.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
        SixteenthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58606), StringDecoder.DecodeString("", 57877), "", "", "")
        EighteenthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57358), StringDecoder.DecodeString("", 57829), "", "", "")
        SeventeenthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63661), StringDecoder.DecodeString("", 61223), "", "", "")
        ' FifteenthMenuItem is the last assignment and also uses the shared 59607/59682 pair.
        ' Nothing after it resets a selection or refreshes the form.
        FifteenthMenuItem.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59607), StringDecoder.DecodeString("", 59682), "", "", "")
    End Sub

End Class
