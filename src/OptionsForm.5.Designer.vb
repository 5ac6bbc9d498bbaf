Partial Class OptionsForm
    Inherits Form

    Private Sub InitializeComponent()
        '
        '
        '
        Me.ThirdTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62764), StringDecoder.DecodeString("", 59046), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 61142)).Text = Me.ThirdTab.Text
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 61142)).Nodes(StringDecoder.DecodeString("", 61142)).Text = Me.ThirdTab.Text
        Me.LogTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59262), StringDecoder.DecodeString("", 61188), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 61142)).Nodes(StringDecoder.DecodeString("", 60507)).Text = Me.LogTab.Text
        Me.TabPageOne.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60106), StringDecoder.DecodeString("", 57653), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 61142)).Nodes(StringDecoder.DecodeString("", 57740)).Text = Me.TabPageOne.Text
        Me.TabPageTwo.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61329), StringDecoder.DecodeString("", 58379), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 61142)).Nodes(StringDecoder.DecodeString("", 62986)).Text = Me.TabPageTwo.Text
        Me.TabPageThree.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62374), StringDecoder.DecodeString("", 59795), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 61142)).Nodes(StringDecoder.DecodeString("", 59465)).Text = Me.TabPageThree.Text
        Me.TabPageSeven.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63593), StringDecoder.DecodeString("", 62509), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 61142)).Nodes(StringDecoder.DecodeString("", 62724)).Text = Me.TabPageSeven.Text
        '
        '
        '
        Me.FirstTabPage.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57626), StringDecoder.DecodeString("", 61282), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 59138)).Text = Me.FirstTabPage.Text
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 59138)).Nodes(StringDecoder.DecodeString("", 59138)).Text = Me.FirstTabPage.Text
        Me.SecondTabPage.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61545), StringDecoder.DecodeString("", 61418), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 59138)).Nodes(StringDecoder.DecodeString("", 61232)).Text = Me.SecondTabPage.Text
        '
        '
        '
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 63676)).Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57504), StringDecoder.DecodeString("", 62042), "", "", "")
        Me.GeneralTab2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60839), StringDecoder.DecodeString("", 63274), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 63676)).Nodes(StringDecoder.DecodeString("", 63676)).Text = Me.GeneralTab2.Text
        Me.TabPageFive.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62932), StringDecoder.DecodeString("", 63588), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 63676)).Nodes(StringDecoder.DecodeString("", 59072)).Text = Me.TabPageFive.Text
        '
        '
        '
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 63174)).Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57625), StringDecoder.DecodeString("", 63118), "", "", "")
        Me.SecondTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58153), StringDecoder.DecodeString("", 60492), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 63174)).Nodes(StringDecoder.DecodeString("", 63174)).Text = Me.SecondTab.Text
        Me.TabPageSix.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59453), StringDecoder.DecodeString("", 60348), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 63174)).Nodes(StringDecoder.DecodeString("", 58448)).Text = Me.TabPageSix.Text
        '
        '
        '
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 60159)).Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62687), StringDecoder.DecodeString("", 60104), "", "", "")
        Me.FourthTab.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62749), StringDecoder.DecodeString("", 59318), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 60159)).Nodes(StringDecoder.DecodeString("", 60159)).Text = Me.FourthTab.Text
        Me.TabPageEight.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62764), StringDecoder.DecodeString("", 59046), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 60159)).Nodes(StringDecoder.DecodeString("", 62767)).Text = Me.TabPageEight.Text
        Me.TabPageFour.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58748), StringDecoder.DecodeString("", 59882), "", "", "")
        Me.NavigationTree.Nodes(StringDecoder.DecodeString("", 60159)).Nodes(StringDecoder.DecodeString("", 59010)).Text = Me.TabPageFour.Text
        '
        '
        '
        Me.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59690), StringDecoder.DecodeString("", 58391), "", "", "")
        Me.FifthGroupBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58846), StringDecoder.DecodeString("", 58020), "", "", "")
        Me.EighthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63593), StringDecoder.DecodeString("", 59851), "", "", "")
        Me.SixthGroupCheckTwo.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62155), StringDecoder.DecodeString("", 61924), "", "", "")
        Me.ThirdLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58073), StringDecoder.DecodeString("", 61016), "", "", "")
        Me.ThirdGroupBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59741), StringDecoder.DecodeString("", 62725), "", "", "")
        Me.OptionsGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62409), StringDecoder.DecodeString("", 60735), "", "", "")
        Me.FourthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62069), StringDecoder.DecodeString("", 61684), "", "", "")
        Me.SecondGroupBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63355), StringDecoder.DecodeString("", 62014), "", "", "")
        Me.FifthLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63589), StringDecoder.DecodeString("", 63045), "", "", "")
        Me.FourteenthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60471), StringDecoder.DecodeString("", 61610), "", "", "")
        Me.SecondOptionCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61304), StringDecoder.DecodeString("", 58312), "", "", "")
        Me.FirstGroupBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59333), StringDecoder.DecodeString("", 62921), "", "", "")
        Me.EighteenthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61191), StringDecoder.DecodeString("", 58733), "", "", "")
        Me.FirstLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57788), StringDecoder.DecodeString("", 59227), "", "", "")
        Me.SixthGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58666), StringDecoder.DecodeString("", 60237), "", "", "")
        Me.SeventeenthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61564), StringDecoder.DecodeString("", 62900), "", "", "")
        Me.FifthGroupCheckTwo.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58772), StringDecoder.DecodeString("", 60885), "", "", "")
        Me.FifthGroupCheckThree.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60086), StringDecoder.DecodeString("", 62265), "", "", "")
        Me.SecondGroup2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61214), StringDecoder.DecodeString("", 60094), "", "", "")
        Me.FifteenthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59034), StringDecoder.DecodeString("", 60883), "", "", "")
        Me.EleventhCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59850), StringDecoder.DecodeString("", 57595), "", "", "")
        Me.NinthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57585), StringDecoder.DecodeString("", 62606), "", "", "")
        Me.SeventhCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62147), StringDecoder.DecodeString("", 62042), "", "", "")
        Me.SecondGroupCheckThree.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62210), StringDecoder.DecodeString("", 63539), "", "", "")
        Me.SecondGroupCheckTwo.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58071), StringDecoder.DecodeString("", 61618), "", "", "")
        Me.SecondGroupCheckOne.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60736), StringDecoder.DecodeString("", 59729), "", "", "")
        Me.TwentyFourthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60620), StringDecoder.DecodeString("", 63283), "", "", "")
        Me.FourteenthCheckBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60419), StringDecoder.DecodeString("", 60712), "", "", "")
        Me.ThirteenthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62719), StringDecoder.DecodeString("", 62864), "", "", "")
        Me.EnableCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59645), StringDecoder.DecodeString("", 58376), "", "", "")
        Me.SeventhGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60846), StringDecoder.DecodeString("", 58469), "", "", "")
        Me.IntervalLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61262), StringDecoder.DecodeString("", 59412), "", "", "")
        Me.EnableSyncCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62775), StringDecoder.DecodeString("", 60429), "", "", "")
        Me.FileLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59377), StringDecoder.DecodeString("", 58931), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.FifthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63707), StringDecoder.DecodeString("", 60202), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.AccountLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59300), StringDecoder.DecodeString("", 61932), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.SecondCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57658), StringDecoder.DecodeString("", 63659), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.ColorSampleLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57711), StringDecoder.DecodeString("", 58971), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.FilterIntervalKeyPress.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62035), StringDecoder.DecodeString("", 58046), "", "", "")
        Me.SixteenthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60705), StringDecoder.DecodeString("", 62709), "", "", "")
        Me.EmailAskCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60047), StringDecoder.DecodeString("", 60056), "", "", "")
        Me.FirstOptionCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58131), StringDecoder.DecodeString("", 59818), "", "", "")
        Me.SecondOptionCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57454), StringDecoder.DecodeString("", 63471), "", "", "")
        Me.ThirdOptionCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58467), StringDecoder.DecodeString("", 60292), "", "", "")
        Me.ThirdGroup2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61321), StringDecoder.DecodeString("", 58827), "", "", "")
        Me.SixthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62404), StringDecoder.DecodeString("", 62180), "", "", "")
        Me.EighthGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62219), StringDecoder.DecodeString("", 60269), "", "", "")
        Me.FourthLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63555), StringDecoder.DecodeString("", 61087), "", "", "")
        Me.TenthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61914), StringDecoder.DecodeString("", 58665), "", "", "")
        Me.FirstCheckBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59668), StringDecoder.DecodeString("", 62119), "", "", "")
        Me.SixteenthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61273), StringDecoder.DecodeString("", 61682), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.ZoomLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63742), StringDecoder.DecodeString("", 58793), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.FourthGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60280), StringDecoder.DecodeString("", 58213), "", "", "")
        Me.LabelOne.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58170), StringDecoder.DecodeString("", 57802), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.CheckBoxOne.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58208), StringDecoder.DecodeString("", 60978), "", "", "")
        Me.LabelTwo.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63671), StringDecoder.DecodeString("", 63659), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.LabelThree.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62118), StringDecoder.DecodeString("", 57676), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.LabelFour.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59634), StringDecoder.DecodeString("", 58203), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.SecondLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59976), StringDecoder.DecodeString("", 61293), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.FifthGroupCheckOne.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58807), StringDecoder.DecodeString("", 59007), "", "", "")
        Me.FifteenthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63627), StringDecoder.DecodeString("", 59258), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.ThirteenthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60844), StringDecoder.DecodeString("", 61910), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.FourteenthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59535), StringDecoder.DecodeString("", 61613), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.TenthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63616), StringDecoder.DecodeString("", 63741), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.EleventhCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60519), StringDecoder.DecodeString("", 58257), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.TwelfthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57519), StringDecoder.DecodeString("", 63445), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.EighthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61109), StringDecoder.DecodeString("", 58032), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.NinthCaptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59833), StringDecoder.DecodeString("", 58342), "", "", "")
        Me.FourthGroupBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60308), StringDecoder.DecodeString("", 59996), "", "", "")
        Me.SecureConnectionCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61596), StringDecoder.DecodeString("", 60115), "", "", "")
        Me.CompactViewCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62067), StringDecoder.DecodeString("", 57906), "", "", "")
        Me.FifthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62184), StringDecoder.DecodeString("", 63209), "", "", "")
        Me.DeleteCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59993), StringDecoder.DecodeString("", 61450), "", "", "")
        Me.FirstCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62068), StringDecoder.DecodeString("", 59976), "", "", "")
        Me.EnableAdvancedCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58205), StringDecoder.DecodeString("", 59421), "", "", "")
        Me.FifthGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63593), StringDecoder.DecodeString("", 62509), "", "", "")
        Me.SixthGroupCheckOne.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63452), StringDecoder.DecodeString("", 61595), "", "", "")
        Me.SixthLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61401), StringDecoder.DecodeString("", 59369), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.PrimaryButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59257), StringDecoder.DecodeString("", 63643), "", "", "")
        Me.SecondButton3.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60202), StringDecoder.DecodeString("", 58667), "", "", "")
        Me.ApplyButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57850), StringDecoder.DecodeString("", 63098), "", "", "")
        Me.FourthButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58996), StringDecoder.DecodeString("", 60393), "", "", "")
        Me.ThirdButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60202), StringDecoder.DecodeString("", 58667), "", "", "")
        Me.ResetButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60202), StringDecoder.DecodeString("", 58667), "", "", "")
        Me.FifthButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60202), StringDecoder.DecodeString("", 58667), "", "", "")
        Me.CancelButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60202), StringDecoder.DecodeString("", 58667), "", "", "")
        '
        '
        '
        Me.SelectionComboBox2.Items.Clear()
        Me.SelectionComboBox2.Items.AddRange(New Object() {AppSettings.FormatText(StringDecoder.DecodeString("", 63188), StringDecoder.DecodeString("", 58478), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63284), StringDecoder.DecodeString("", 62920), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 58513), StringDecoder.DecodeString("", 62101), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61171), StringDecoder.DecodeString("", 62550), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 60776), StringDecoder.DecodeString("", 59268), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61671), StringDecoder.DecodeString("", 59115), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 62239), StringDecoder.DecodeString("", 60408), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 62994), StringDecoder.DecodeString("", 62210), "", "", "")})
        Me.SelectionComboBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63284), StringDecoder.DecodeString("", 62920), "", "", "")
        '
        '
        '
        Me.FirstComboBox.Items.Clear()
        Me.FirstComboBox.Items.AddRange(New Object() {AppSettings.FormatText(StringDecoder.DecodeString("", 62233), StringDecoder.DecodeString("", 62622), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 59857), StringDecoder.DecodeString("", 60727), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 62520), StringDecoder.DecodeString("", 61598), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 60304), StringDecoder.DecodeString("", 59657), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 60054), StringDecoder.DecodeString("", 62021), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 58895), StringDecoder.DecodeString("", 58508), "", "", "")})
        Me.FirstComboBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62233), StringDecoder.DecodeString("", 62622), "", "", "")
        '
        '
        '
        Me.OutlookVersionComboBox.Items.Clear()
        Me.OutlookVersionComboBox.Items.AddRange(New Object() {AppSettings.FormatText(StringDecoder.DecodeString("", 62040), StringDecoder.DecodeString("", 62419), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 62891), StringDecoder.DecodeString("", 61098), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 57916), StringDecoder.DecodeString("", 58682), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63053), StringDecoder.DecodeString("", 62703), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63714), StringDecoder.DecodeString("", 60360), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 59846), StringDecoder.DecodeString("", 59361), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61958), StringDecoder.DecodeString("", 59565), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 57393), StringDecoder.DecodeString("", 58772), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 58493), StringDecoder.DecodeString("", 62318), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63180), StringDecoder.DecodeString("", 60768), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 58751), StringDecoder.DecodeString("", 59192), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 60090), StringDecoder.DecodeString("", 57676), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 59350), StringDecoder.DecodeString("", 60091), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 57676), StringDecoder.DecodeString("", 60103), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 61336), StringDecoder.DecodeString("", 61057), "", "", "")})
        Me.OutlookVersionComboBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62891), StringDecoder.DecodeString("", 62630), "", "", "")
        '
        '
        '
        Me.ThirdComboBox.Items.Clear()
        Me.ThirdComboBox.Items.AddRange(New Object() {AppSettings.FormatText(StringDecoder.DecodeString("", 63105), StringDecoder.DecodeString("", 59553), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 63407), StringDecoder.DecodeString("", 63431), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 58739), StringDecoder.DecodeString("", 60517), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 59907), StringDecoder.DecodeString("", 57905), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 57647), StringDecoder.DecodeString("", 58796), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 60891), StringDecoder.DecodeString("", 58890), "", "", ""), _
            AppSettings.FormatText(StringDecoder.DecodeString("", 59024), StringDecoder.DecodeString("", 60171), "", "", ""), _
            StringDecoder.DecodeString("", 60782), _
            StringDecoder.DecodeString("", 62895), _
            StringDecoder.DecodeString("", 62955), _
            StringDecoder.DecodeString("", 58554)})
        Me.ThirdComboBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63105), StringDecoder.DecodeString("", 59553), "", "", "")
        '
        '
        '
        Me.SeventeenthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61621), StringDecoder.DecodeString("", 59415), "", "", "")
        Me.TwelfthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60811), StringDecoder.DecodeString("", 58188), "", "", "")
        Me.NineteenthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61844), StringDecoder.DecodeString("", 59708), "", "", "")
        Me.EighteenthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63658), StringDecoder.DecodeString("", 58089), "", "", "")
        Me.SixthGroupBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60420), StringDecoder.DecodeString("", 59579), "", "", "")
        Me.FirstButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57850), StringDecoder.DecodeString("", 63098), "", "", "")
        Me.TwentiethCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59095), StringDecoder.DecodeString("", 59181), "", "", "")
        Me.SeventhLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58897), StringDecoder.DecodeString("", 63659), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.EighthLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58205), StringDecoder.DecodeString("", 62548), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.NinthLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61707), StringDecoder.DecodeString("", 61384), "", "", "")
        Me.TwentyFirstCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60884), StringDecoder.DecodeString("", 63486), "", "", "")
        Me.TwentySecondCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58350), StringDecoder.DecodeString("", 59058), "", "", "")
        Me.TwentyThirdCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57584), StringDecoder.DecodeString("", 61109), "", "", "")
        Me.TwentyFifthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60293), StringDecoder.DecodeString("", 59206), "", "", "")
        Me.TwentySeventhCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58710), StringDecoder.DecodeString("", 60261), "", "", "")
        Me.EleventhLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60000), StringDecoder.DecodeString("", 58254), "", "", "")
        Me.TwentyNinthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60998), StringDecoder.DecodeString("", 61106), "", "", "")
        Me.HideEmptyResourcesCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57636), StringDecoder.DecodeString("", 61565), "", "", "")
        Me.TwentyEighthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59696), StringDecoder.DecodeString("", 60354), "", "", "")
        Me.CheckBoxNine.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62147), StringDecoder.DecodeString("", 62270), "", "", "")
        Me.SeventhGroupBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58170), StringDecoder.DecodeString("", 61656), "", "", "")
        Me.RetryLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60619), StringDecoder.DecodeString("", 62608), "", "", "") & StringDecoder.DecodeString("", 57932) & Me.ReadLimit() * 3 & StringDecoder.DecodeString("", 62015)
        Me.ThirtiethCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61727), StringDecoder.DecodeString("", 61305), "", "", "")
        Me.ThirtyFirstCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63619), StringDecoder.DecodeString("", 59123), "", "", "")
        Me.ThirtyThirdCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63603), StringDecoder.DecodeString("", 61164), "", "", "")
        Me.ThirtySecondCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57512), StringDecoder.DecodeString("", 62286), "", "", "")
        Me.EighthGroupBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63661), StringDecoder.DecodeString("", 60637), "", "", "")
        Me.ThirteenthLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60198), StringDecoder.DecodeString("", 60557), "", "", "")
        Me.ThirtyFourthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60878), StringDecoder.DecodeString("", 62865), "", "", "")
        Me.ThirtyFifthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62224), StringDecoder.DecodeString("", 59905), "", "", "")
        Me.WebSyncQueueCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57869), StringDecoder.DecodeString("", 63283), "", "", "")
        Me.AutoLoadCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62956), StringDecoder.DecodeString("", 59706), "", "", "")
        Me.AutoSaveCheck2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63189), StringDecoder.DecodeString("", 60449), "", "", "")
        Me.AddCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62876), StringDecoder.DecodeString("", 58325), "", "", "")
        Me.EditCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61655), StringDecoder.DecodeString("", 58942), "", "", "")
        Me.ViewCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61877), StringDecoder.DecodeString("", 58330), "", "", "")
        Me.PrintCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57877), StringDecoder.DecodeString("", 59875), "", "", "")
        Me.ImportCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61711), StringDecoder.DecodeString("", 62789), "", "", "")
        Me.SaveCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61942), StringDecoder.DecodeString("", 57804), "", "", "")
        Me.LockCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60763), StringDecoder.DecodeString("", 60995), "", "", "")
        Me.DescriptionLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63039), StringDecoder.DecodeString("", 62134), "", "", "")
        Me.StatusLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58556), StringDecoder.DecodeString("", 61187), "", "", "")
        Me.HintLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57942), StringDecoder.DecodeString("", 60678), "", "", "")
        Me.SnapCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57524), StringDecoder.DecodeString("", 60306), "", "", "")
        Me.AdvancedGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62766), StringDecoder.DecodeString("", 58217), "", "", "")
        Me.WidthLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62916), StringDecoder.DecodeString("", 61644), "", "", "")
        Me.HeightLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60489), StringDecoder.DecodeString("", 58633), "", "", "")
        Me.SizeLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60542), StringDecoder.DecodeString("", 59244), "", "", "")
        Me.WrapCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58029), StringDecoder.DecodeString("", 60447), "", "", "")
        Me.TimeoutLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57728), StringDecoder.DecodeString("", 61716), "", "", "")
        Me.ShowGridCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58346), StringDecoder.DecodeString("", 62270), "", "", "")
        Me.LanguageLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61945), StringDecoder.DecodeString("", 59673), "", "", "")
        Me.GeneralGroup.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61255), StringDecoder.DecodeString("", 59113), "", "", "")
        Me.BrowseButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57850), StringDecoder.DecodeString("", 63098), "", "", "")
        Me.OkButton.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60202), StringDecoder.DecodeString("", 58667), "", "", "")
        Me.DeleteAfterSyncCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58987), StringDecoder.DecodeString("", 57728), "", "", "")
        Me.AutoSaveCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62435), StringDecoder.DecodeString("", 58671), "", "", "")
        Me.DetailsLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59218), StringDecoder.DecodeString("", 59353), "", "", "")
        Me.ProxyAuthCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 59036), StringDecoder.DecodeString("", 63252), "", "", "")
        Me.ProxyCheck.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58037), StringDecoder.DecodeString("", 58447), "", "", "")
        Me.ZoomUnitLabel.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62629), StringDecoder.DecodeString("", 63195), "", "", "")
        Me.CheckBoxFive.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58414), StringDecoder.DecodeString("", 62505), "", "", "")
        Me.CheckBoxTwentyThree.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58030), StringDecoder.DecodeString("", 61215), "", "", "")
        Me.CheckBoxTwentyTwo.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58462), StringDecoder.DecodeString("", 61526), "", "", "")
        Me.LabelEleven.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61812), StringDecoder.DecodeString("", 58185), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.TwentySixthCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60787), StringDecoder.DecodeString("", 62169), "", "", "")
        Me.CheckBoxTwo.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61551), StringDecoder.DecodeString("", 58502), "", "", "")
        Me.CheckBoxSix.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61783), StringDecoder.DecodeString("", 58832), "", "", "")
        Me.CheckBoxSeven.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57736), StringDecoder.DecodeString("", 62076), "", "", "")
        Me.LabelTwelve.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57636), StringDecoder.DecodeString("", 60396), "", "", "")
        Me.LabelSix.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62650), StringDecoder.DecodeString("", 62915), "", "", "")
        Me.CheckBoxEight.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58009), StringDecoder.DecodeString("", 57610), "", "", "")
        Me.LabelTen.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60911), StringDecoder.DecodeString("", 62644), "", "", "")
        Me.CheckBoxFour.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62719), StringDecoder.DecodeString("", 60671), "", "", "")
        Me.LabelFive.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 60514), StringDecoder.DecodeString("", 63021), "", "", "") & StringDecoder.DecodeString("", 59866)
        Me.SecondCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63423), StringDecoder.DecodeString("", 61586), "", "", "")
        Me.FourthCheckBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58488), StringDecoder.DecodeString("", 59595), "", "", "")
        Me.CheckBoxSixteen.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 58088), StringDecoder.DecodeString("", 62782), "", "", "")
        Me.ThirdCheckBox.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 57491), StringDecoder.DecodeString("", 63027), "", "", "")
        Me.ThirteenthCheckBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 63398), StringDecoder.DecodeString("", 60192), "", "", "")
        Me.SixteenthCheckBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 62480), StringDecoder.DecodeString("", 61319), "", "", "")
        Me.FifteenthCheckBox2.Text = AppSettings.FormatText(StringDecoder.DecodeString("", 61222), StringDecoder.DecodeString("", 60456), "", "", "")
        '
        '
        '
        Dim ss() As String
        ss = System.Windows.Forms.Application.ProductVersion.Split(".")
        Me.SixteenthLabel.Text = StringDecoder.DecodeString("", 59666) & ss(0) & StringDecoder.DecodeString("", 59042) & ss(1) & StringDecoder.DecodeString("", 59042) & ss(2) & StringDecoder.DecodeString("", 59505)
    End Sub

End Class
