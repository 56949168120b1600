' Handles the settings form's navigation and option controls. Picture-box buttons swap pressed and
' released images from image lists and slide a chosen panel over the main panel. Up/down buttons
' step the start and end minutes of a schedule, and check-style pictures toggle form-level Boolean
' flags. Panel switching works in two steps: SlidePanelAction stores the target in CurrentPanel
' and parks it off the right edge, then SlideTimer2 brings it into view, while SlideTimer moves it
' back out and restores MainPanel. The minute steppers and AutoPowerPicBtn_Click share
' AutoPowerParam, which decides whether edits go to the AutoPower string array or to the labels
' followed by TimeUpdate.
Imports System.Runtime.InteropServices
Partial Public Class Main_Settings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Bit flags combined with Or, with values matching the Win32 AnimateWindow flags; for example
    ''' AW_SLIDE Or AW_HOR_NEGATIVE gives &amp;H40002.
    ''' </summary>
    <FlagsAttribute()> Public Enum AnimateWindowFlags As Integer
        AW_HOR_POSITIVE = &H1
        AW_HOR_NEGATIVE = &H2
        AW_VER_POSITIVE = &H4
        AW_VER_NEGATIVE = &H8
        AW_CENTER = &H10
        AW_HIDE = &H10000
        AW_ACTIVATE = &H20000
        AW_SLIDE = &H40000
        AW_BLEND = &H80000
    End Enum


#Region "Up Down Control"
    ''' <summary>
    ''' Steps the start minute up by one on release, wrapping 59 to 0, and shows the released "up"
    ''' image (index 0) that pairs with the pressed image at index 1.
    ''' </summary>
    Private Sub MinStartUp_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinStartUp.MouseUp
        Dim MinuteValue As Integer
        ' Val reads leading digits and gives 0 for an empty label, so "07" becomes 7.
        MinuteValue = Val(MStartLbl.Text)
        MinStartUp.Image = ImgUpDown.Images(0)
        ' In auto-power mode the value lives in AutoPower(1) as a string and TimeUpdate is not
        ' called; otherwise only the label changes and TimeUpdate recomputes from it.
        If AutoPowerParam = True Then
            ' The sum is stored back as text, e.g. "9" becomes "10", so the array stays a string
            ' array.
            AutoPower(1) = Val(AutoPower(1)) + 1
            ' "59" plus one gives 60, which resets to "0" and is then shown padded as "00".
            If Val(AutoPower(1)) > 59 Then
                AutoPower(1) = "0"
            End If
            MStartLbl.Text = AutoPower(1)
            ' Pads single-digit results so the label always shows two digits, e.g. "5" becomes
            ' "05".
            If MStartLbl.Text.Length < 2 Then
                MStartLbl.Text = "0" & MStartLbl.Text
            End If
        Else
            MinuteValue = MinuteValue + 1
            If MinuteValue > 59 Then
                MinuteValue = 0
            End If
            ' Zero-pads 0 to 9 by hand; larger values are converted implicitly to text.
            Select Case MinuteValue
                Case 0 To 9
                    MStartLbl.Text = "0" & MinuteValue
                Case Else
                    MStartLbl.Text = MinuteValue
            End Select
            ' Runs after the label is final, because TimeUpdate works from the label text rather
            ' than from MinuteValue.
            TimeUpdate()
        End If

    End Sub
    Private Sub MinDownStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinDownStart.Click
    End Sub
    ''' <summary>
    ''' Shows the pressed "down" image (index 3); the matching MouseUp restores index 2.
    ''' </summary>
    Private Sub MinDownStart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDownStart.MouseDown
        MinDownStart.Image = ImgUpDown.Images(3)
    End Sub
    ''' <summary>
    ''' Mirror of the up handler for the start minute: decrements and wraps 0 back to 59, e.g. "00"
    ''' becomes "59".
    ''' </summary>
    Private Sub MinDownStart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDownStart.MouseUp
        Dim MinuteValue As Integer
        MinuteValue = Val(MStartLbl.Text)
        MinDownStart.Image = ImgUpDown.Images(2)
        If AutoPowerParam = True Then
            ' "0" minus one gives -1, which the next check replaces with "59".
            AutoPower(1) = Val(AutoPower(1)) - 1
            If Val(AutoPower(1)) < 0 Then
                AutoPower(1) = "59"
            End If
            MStartLbl.Text = AutoPower(1)
            If MStartLbl.Text.Length < 2 Then
                MStartLbl.Text = "0" & MStartLbl.Text
            End If
        Else
            MinuteValue = MinuteValue - 1
            If MinuteValue < 0 Then
                MinuteValue = 59
            End If
            Select Case MinuteValue
                Case 0 To 9
                    MStartLbl.Text = "0" & MinuteValue
                Case Else
                    MStartLbl.Text = MinuteValue
            End Select
            TimeUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Shows the pressed "up" image for the end-minute stepper.
    ''' </summary>
    Private Sub MinUpEnd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinUpEnd.MouseDown
        MinUpEnd.Image = ImgUpDown.Images(1)
    End Sub
    ''' <summary>
    ''' Steps the end minute up, working on AutoPower(3) and MEndLbl; AutoPower(1) is the start
    ''' minute.
    ''' </summary>
    Private Sub MinUpEnd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinUpEnd.MouseUp
        Dim MinuteValue As Integer
        MinuteValue = Val(MEndLbl.Text)
        MinUpEnd.Image = ImgUpDown.Images(0)
        If AutoPowerParam = True Then
            AutoPower(3) = Val(AutoPower(3)) + 1
            If Val(AutoPower(3)) > 59 Then
                AutoPower(3) = "0"
            End If
            MEndLbl.Text = AutoPower(3)
            If MEndLbl.Text.Length < 2 Then
                MEndLbl.Text = "0" & MEndLbl.Text
            End If
        Else
            MinuteValue = MinuteValue + 1
            If MinuteValue > 59 Then
                MinuteValue = 0
            End If
            Select Case MinuteValue
                Case 0 To 9
                    MEndLbl.Text = "0" & MinuteValue
                Case Else
                    MEndLbl.Text = MinuteValue
            End Select
            TimeUpdate()
        End If
    End Sub
    ''' <summary>
    ''' Shows the pressed "down" image for the end-minute stepper.
    ''' </summary>
    Private Sub MinDownEnd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDownEnd.MouseDown
        MinDownEnd.Image = ImgUpDown.Images(3)
    End Sub
    ''' <summary>
    ''' Decrements the end minute with wrap-around from 0 to 59, using the same two-mode logic as
    ''' the start-minute handlers.
    ''' </summary>
    Private Sub MinDownEnd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDownEnd.MouseUp
        Dim MinuteValue As Integer
        MinuteValue = Val(MEndLbl.Text)
        MinDownEnd.Image = ImgUpDown.Images(2)
        If AutoPowerParam = True Then
            AutoPower(3) = Val(AutoPower(3)) - 1
            If Val(AutoPower(3)) < 0 Then
                AutoPower(3) = "59"
            End If
            MEndLbl.Text = AutoPower(3)
            If MEndLbl.Text.Length < 2 Then
                MEndLbl.Text = "0" & MEndLbl.Text
            End If
        Else
            MinuteValue = MinuteValue - 1
            If MinuteValue < 0 Then
                MinuteValue = 59
            End If
            Select Case MinuteValue
                Case 0 To 9
                    MEndLbl.Text = "0" & MinuteValue
                Case Else
                    MEndLbl.Text = MinuteValue
            End Select
            TimeUpdate()
        End If
    End Sub
#End Region
#Region "Menu Save Config"
    Private Sub SaveMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveMenuItem.Click

    End Sub

#End Region

    ''' <summary>
    ''' Passes the fixed web address to the shell through ProcessStartInfo, so the default browser
    ''' opens it; PictureBox2 opens the same address.
    ''' </summary>
    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        Dim Page As New ProcessStartInfo
        Page.FileName = "https://www.paypal.com/cgi-bin/webscr?cmd=_donations&business=jdev%40mail%2eexample&lc=US&no_note=0&currency_code=EUR&bn=PP%2dDonationsBF%3abtn_donateCC_LG%2egif%3aNonHostedGuest"
        Process.Start(Page)
    End Sub

    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Dim Page As New ProcessStartInfo
        Page.FileName = "https://www.paypal.com/cgi-bin/webscr?cmd=_donations&business=jdev%40mail%2eexample&lc=US&no_note=0&currency_code=EUR&bn=PP%2dDonationsBF%3abtn_donateCC_LG%2egif%3aNonHostedGuest"
        Process.Start(Page)
    End Sub

    ''' <summary>
    ''' Hides the information panel directly instead of sliding it out through SlideTimer.
    ''' </summary>
    Private Sub CloseBtn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        InfoAndDonatePanel.Visible = False
    End Sub

    ''' <summary>
    ''' Draws the first TitleLblText entry over the button image; each navigation picture box draws
    ''' its own index, 0 to 4.
    ''' </summary>
    Private Sub PictureBox3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox3.Paint
        DrawStringOnPic(e, PictureBox3, TitleLblText(0))
    End Sub
    ''' <summary>
    ''' Index 1 of SettingsBtnImg is the pressed look and index 0 the normal look, restored on
    ''' MouseUp.
    ''' </summary>
    Private Sub PictureBox3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseDown
        PictureBox3.Image = SettingsBtnImg.Images(1)
    End Sub
    ''' <summary>
    ''' Navigation happens on release, after the normal image is restored, so the button does not
    ''' stay pressed while the panel slides.
    ''' </summary>
    Private Sub PictureBox3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseUp
        PictureBox3.Image = SettingsBtnImg.Images(0)
        SlidePanelAction(GeneralPanel)
    End Sub
    Private Sub PictureBox4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox4.Paint
        DrawStringOnPic(e, PictureBox4, TitleLblText(1))
    End Sub
    Private Sub PictureBox4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseDown
        PictureBox4.Image = SettingsBtnImg.Images(1)
    End Sub
    Private Sub PictureBox4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseUp
        PictureBox4.Image = SettingsBtnImg.Images(0)
        SlidePanelAction(OptionsPanel)
    End Sub
    Private Sub PictureBox5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox5.Paint
        DrawStringOnPic(e, PictureBox5, TitleLblText(2))
    End Sub
    Private Sub PictureBox5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox5.MouseDown
        PictureBox5.Image = SettingsBtnImg.Images(1)
    End Sub
    Private Sub PictureBox5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox5.MouseUp
        PictureBox5.Image = SettingsBtnImg.Images(0)
        SlidePanelAction(ListPanel)
    End Sub
    Private Sub PictureBox6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox6.Paint
        DrawStringOnPic(e, PictureBox6, TitleLblText(3))
    End Sub
    Private Sub PictureBox6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox6.MouseDown
        PictureBox6.Image = SettingsBtnImg.Images(1)
    End Sub
    Private Sub PictureBox6_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox6.MouseUp
        PictureBox6.Image = SettingsBtnImg.Images(0)
        ' Repaints the released button before SlidePanelAction blocks the UI thread with its
        ' Sleep.
        Me.Refresh()
        SlidePanelAction(ScheduledPanel)
    End Sub
    Private Sub PictureBox7_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox7.Paint
        DrawStringOnPic(e, PictureBox7, TitleLblText(4))
    End Sub
    Private Sub PictureBox7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox7.MouseDown
        PictureBox7.Image = SettingsBtnImg.Images(1)

    End Sub
    Private Sub PictureBox7_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox7.MouseUp
        PictureBox7.Image = SettingsBtnImg.Images(0)
        SlidePanelAction(InfoAndDonatePanel)
    End Sub
    ''' <summary>
    ''' Prepares a panel to slide over MainPanel, and SlideTimer2 then moves it. The shared back
    ''' button, title label and title picture are moved into the target panel, so only one set of
    ''' these controls exists at a time.
    ''' </summary>
    Private Sub SlidePanelAction(ByVal CurrPanel As Panel)
        CurrentPanel = CurrPanel
        BackPic.Parent = CurrPanel
        BackPic.BringToFront()
        LabelTitle.Parent = CurrPanel
        TitlePic.Parent = CurrPanel
        TitlePic.BringToFront()
        ' The panel's Tag holds its title index as text; Val turns it into a number, and an empty
        ' Tag gives index 0.
        LabelTitle.Text = TitleLblText(Val(CurrPanel.Tag))
        LabelTitle.BringToFront()
        ' Blocks the UI thread for 100 ms before the slide starts.
        Threading.Thread.Sleep(100)
        ' Parks the panel just past the right edge of the form, so its first timer tick brings it
        ' into view.
        CurrentPanel.Left = Me.Width
        CurrentPanel.SendToBack()
        ' Opening the schedule panel always resets it to AM mode with auto-power off. The day and
        ' AM/PM pictures are shown, AMPic gets the selected image, and the four labels reload from
        ' AmTime.
        If CurrentPanel.Name = ScheduledPanel.Name Then
            AutoPowerPicBtn.Image = HeadButton.Images(0)
            AllDaysPic.Visible = True
            WeekEndPic.Visible = True
            WeekPic.Visible = True
            AMPic.Visible = True
            PMPic.Visible = True
            AutoPowerParam = False
            PMPic.Image = HeadButton.Images(0)
            AMPic.Image = HeadButton.Images(1)
            AutoPowerPicBtn.Image = HeadButton.Images(0)
            AMPMSwitch = False
            AllDaysPic.Visible = True
            WeekEndPic.Visible = True
            WeekPic.Visible = True
            HStartLbl.Text = AmTime(0)
            MStartLbl.Text = AmTime(1)
            HEndLbl.Text = AmTime(2)
            MEndLbl.Text = AmTime(3)
        End If
        ' SlideTimer2_Tick finishes the move and turns itself off.
        SlideTimer2.Enabled = True
    End Sub
    ''' <summary>
    ''' Only waits 100 ms and starts SlideTimer, which slides CurrentPanel back out; the panel
    ''' argument is not read.
    ''' </summary>
    Private Sub RevertSlidePanelAction(ByVal CurrPanel As Panel)
        Threading.Thread.Sleep(100)
        SlideTimer.Enabled = True
    End Sub
    Private Sub AutoPowerPicBtn_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles AutoPowerPicBtn.Paint
        ' Draws MessageText(8) over the auto-power button image.
        DrawStringOnPic(e, AutoPowerPicBtn, MessageText(8))
    End Sub
    ''' <summary>
    ''' Pattern blocking can be turned on only when PatternListBox has entries. With an empty list
    ''' the flag is forced to False and the checkbox image is left unchanged.
    ''' </summary>
    Private Sub BlockPrefixPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlockPrefixPic.Click
        If PatternListBox.Items.Count = 0 Then
            MsgBox("Area Code List empty. Function not enabled", MsgBoxStyle.Information, "List Empty")
            ' Shows the wait cursor for 1.5 seconds after the message box, with a Refresh so the
            ' form repaints before the UI thread sleeps.
            System.Windows.Forms.Cursor.Current() = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            Threading.Thread.Sleep(1500)
            System.Windows.Forms.Cursor.Current() = System.Windows.Forms.Cursors.Default
            BlockPattern = False
        Else
            ' Flips the flag, and the picture is replaced with whatever ImageCheckChange returns
            ' for the new state.
            BlockPattern = Not BlockPattern
            BlockPrefixPic.Image = ImageCheckChange(BlockPrefixPic, BlockPattern)
        End If
    End Sub
    ''' <summary>
    ''' Same toggle pattern as the other check pictures: invert the form-level flag, then redraw
    ''' from it.
    ''' </summary>
    Private Sub AutoPowerBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoPowerBtnPic.Click
        AutoPowerEnabled = Not AutoPowerEnabled
        AutoPowerBtnPic.Image = ImageCheckChange(AutoPowerBtnPic, AutoPowerEnabled)
    End Sub
    Private Sub CarKitBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarKitBtnPic.Click
        CarKitEnabled = Not CarKitEnabled
        CarKitBtnPic.Image = ImageCheckChange(CarKitBtnPic, CarKitEnabled)
    End Sub
    Private Sub ColorizedIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorizedIcon.Click
        Icon3d = Not Icon3d
        ColorizedIcon.Image = ImageCheckChange(ColorizedIcon, Icon3d)
    End Sub
    ''' <summary>
    ''' Switches the schedule panel between AM/PM scheduling and auto-power times. Turning
    ''' auto-power on hides the day and AM/PM pictures and shows AutoPower's four parts. Turning it
    ''' off packs those parts into AutoPowerTime and goes back to the AM times.
    ''' </summary>
    Private Sub AutoPowerPicBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutoPowerPicBtn.Click
        ' Any runtime error moves on to the next statement, so an index or null error in one step
        ' does not stop the rest of the handler.
        On Error Resume Next
        PMPic.Image = HeadButton.Images(0)
        AMPic.Image = HeadButton.Images(0)
        AMPMSwitch = False
        ' Both branches first deselect AM and PM and clear AMPMSwitch.
        If AutoPowerParam = False Then
            AutoPowerPicBtn.Image = HeadButton.Images(1)
            AllDaysPic.Visible = False
            WeekEndPic.Visible = False
            WeekPic.Visible = False
            AMPic.Visible = False
            PMPic.Visible = False
            AutoPowerParam = True
        Else
            AutoPowerPicBtn.Image = HeadButton.Images(0)
            AllDaysPic.Visible = True
            WeekEndPic.Visible = True
            WeekPic.Visible = True
            AMPic.Visible = True
            PMPic.Visible = True
            AutoPowerParam = False
            ' Stores the times as "hour|minute|hour|minute", e.g. "07|05|22|30", before the labels
            ' switch to AM values.
            AutoPowerTime = AutoPower(0) & "|" & AutoPower(1) & "|" & AutoPower(2) & "|" & AutoPower(3)
            PMPic.Image = HeadButton.Images(0)
            AMPic.Image = HeadButton.Images(1)
            AutoPowerPicBtn.Image = HeadButton.Images(0)
            AMPMSwitch = False
            AllDaysPic.Visible = True
            WeekEndPic.Visible = True
            WeekPic.Visible = True
            ' An end hour of 0 in AmTime is shown as 13.
            If AmTime(2) = 0 Then
                AmTime(2) = 13
            End If
            HStartLbl.Text = AmTime(0)
            MStartLbl.Text = AmTime(1)
            HEndLbl.Text = AmTime(2)
            MEndLbl.Text = AmTime(3)
            ' Leaves early, so the padding below runs only when auto-power has just been turned
            ' on.
            Return
        End If

        ' Each part is zero-padded in the array as well as on the label, so a later AutoPowerTime
        ' string carries two-digit parts; "7" becomes "07".
        If AutoPower(0).Length < 2 Then
            AutoPower(0) = "0" & AutoPower(0)
        End If
        HStartLbl.Text = AutoPower(0)

        If AutoPower(1).Length < 2 Then
            AutoPower(1) = "0" & AutoPower(1)
        End If
        MStartLbl.Text = AutoPower(1)

        If AutoPower(2).Length < 2 Then
            AutoPower(2) = "0" & AutoPower(2)
        End If
        HEndLbl.Text = AutoPower(2)


        If AutoPower(3).Length < 2 Then
            AutoPower(3) = "0" & AutoPower(3)
        End If
        MEndLbl.Text = AutoPower(3)
    End Sub
    ''' <summary>
    ''' Opens another fixed web address in the default browser.
    ''' </summary>
    Private Sub LinkSiteLbl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkSiteLbl.Click
        Dim Page As New ProcessStartInfo
        Page.FileName = "http://www.vendor.example/pagine"
        Process.Start(Page)
    End Sub
    Private Sub BlockAnonymousBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlockAnonymousBtnPic.Click
        ' Toggles blocking of anonymous callers and redraws its check picture.
        BlockAnonymous = Not BlockAnonymous
        BlockAnonymousBtnPic.Image = ImageCheckChange(BlockAnonymousBtnPic, BlockAnonymous)
    End Sub
    Private Sub BlockUnknownBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlockUnknownBtnPic.Click
        ' Toggles blocking of unknown callers and redraws its check picture.
        BlockUnknown = Not BlockUnknown
        BlockUnknownBtnPic.Image = ImageCheckChange(BlockUnknownBtnPic, BlockUnknown)
    End Sub
    ''' <summary>
    ''' Each language item sets _muiControl to its code (0 default, 1 English, 2 Italian, 3 Spanish,
    ''' 4 German, 5 French), checks only itself and relocalizes the form with that code.
    ''' </summary>
    Private Sub ItalianoMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ItalianoMnu.Click
        _muiControl = 2
        DefaultMnu.Checked = False
        ItalianoMnu.Checked = True
        EnglishMnu.Checked = False
        EspanolMnu.Checked = False
        FrancaiseMnu.Checked = False
        DeutschMnu.Checked = False
        Me.Localized(_muiControl)
    End Sub
    Private Sub DefaultMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultMnu.Click
        _muiControl = 0
        DefaultMnu.Checked = True
        ItalianoMnu.Checked = False
        EnglishMnu.Checked = False
        EspanolMnu.Checked = False
        FrancaiseMnu.Checked = False
        DeutschMnu.Checked = False
        Me.Localized(_muiControl)
    End Sub
    Private Sub DeutschMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeutschMnu.Click
        _muiControl = 4
        DefaultMnu.Checked = False
        ItalianoMnu.Checked = False
        EnglishMnu.Checked = False
        EspanolMnu.Checked = False
        FrancaiseMnu.Checked = False
        DeutschMnu.Checked = True
        Me.Localized(_muiControl)
    End Sub
    Private Sub FrancaiseMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrancaiseMnu.Click
        _muiControl = 5
        DefaultMnu.Checked = False
        ItalianoMnu.Checked = False
        EnglishMnu.Checked = False
        EspanolMnu.Checked = False
        FrancaiseMnu.Checked = True
        DeutschMnu.Checked = False
        Me.Localized(_muiControl)
    End Sub
    Private Sub EspanolMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EspanolMnu.Click
        _muiControl = 3
        DefaultMnu.Checked = False
        ItalianoMnu.Checked = False
        EnglishMnu.Checked = False
        EspanolMnu.Checked = True
        FrancaiseMnu.Checked = False
        DeutschMnu.Checked = False
        Me.Localized(_muiControl)
    End Sub
    Private Sub EnglishMnu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishMnu.Click
        _muiControl = 1
        DefaultMnu.Checked = False
        ItalianoMnu.Checked = False
        EnglishMnu.Checked = True
        EspanolMnu.Checked = False
        FrancaiseMnu.Checked = False
        DeutschMnu.Checked = False
        Me.Localized(_muiControl)
    End Sub
    Private Sub ApplyMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyMenuItem.Click
        ' Apply saves through SaveConfig; SaveMenuItem_Click does nothing.
        SaveConfig()
    End Sub
    ''' <summary>
    ''' Slides CurrentPanel off to the right and puts MainPanel back at 0. One tick adds the full
    ''' form width, so a panel at Left 0 reaches the edge at once, is hidden, and the timer stops
    ''' after that tick.
    ''' </summary>
    Private Sub SlideTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlideTimer.Tick
        MainPanel.Visible = True
        MainPanel.SendToBack()
        MainPanel.Left = 0
        CurrentPanel.Left = CurrentPanel.Left + Me.Width
        Me.Refresh()
        ' Uses >= so the timer also stops if the panel was already past the edge.
        If CurrentPanel.Left >= Me.Width Then
            CurrentPanel.Visible = False
            MainPanel.Left = 0
            SlideTimer.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Brings CurrentPanel to 0 and moves MainPanel left by a full form width. Starting from 0,
    ''' MainPanel reaches -Width on the first tick, so it is hidden and the timer stops.
    ''' </summary>
    Private Sub SlideTimer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlideTimer2.Tick
        CurrentPanel.Visible = True
        CurrentPanel.SendToBack()
        CurrentPanel.Left = 0
        MainPanel.Left = MainPanel.Left - Me.Width
        Me.Refresh()

        If MainPanel.Left <= -Me.Width Then
            CurrentPanel.Left = 0
            MainPanel.Visible = False
            SlideTimer2.Enabled = False
        End If
    End Sub
End Class

''' <summary>
''' Keeps registry value names and values in two arrays, matched by index, under
''' HKEY_CURRENT_USER\software\Blacklist. AssignVar must run first, because the names are the keys
''' for both reading and writing.
''' </summary>
Friend Module MainMod
    ''' <summary>
    ''' Declared with upper bound 20, so it holds 21 slots, indexes 0 to 20, and both loops visit
    ''' all of them.
    ''' </summary>
    Public m_RegValues(20) As String
    Public m_RegName(20) As String
    Public m_HelpText As String
    ''' <summary>
    ''' Reads each named value into the same index of m_RegValues, converted with CStr.
    ''' </summary>
    Public Sub ReadSetup()
        ' If the key or a value can't be opened, that statement is skipped and the loop moves on,
        ' leaving that slot with its earlier contents.
        On Error Resume Next
        Dim i As Int32
        For i = 0 To m_RegValues.Count - 1
            ' Opens the key read-only for each value; OpenSubKey returns Nothing when a key does
            ' not exist.
            m_RegValues(i) = CStr(Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software").OpenSubKey("Blacklist").GetValue(m_RegName(i)))
        Next i
    End Sub
    ''' <summary>
    ''' Writes every m_RegValues entry under its matching name; the m_Value argument is not used.
    ''' </summary>
    Public Sub SaveSetup(ByVal m_Value As String)
        On Error Resume Next
        Dim i As Int32
        For i = 0 To m_RegValues.Count - 1
            ' Passing True to OpenSubKey opens Blacklist for writing, which SetValue needs;
            ' software itself is opened read-only.
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("software").OpenSubKey("Blacklist", True).SetValue(m_RegName(i), m_RegValues(i))
        Next i
    End Sub
    ''' <summary>
    ''' Fills the value names used as registry keys and builds the help text; index 3 is not
    ''' assigned here.
    ''' </summary>
    Public Sub AssignVar()
        m_RegName(0) = "Blacklist Mode"
        m_RegName(1) = "Blacklisted Anonymous"
        m_RegName(2) = "Allow VIP"
        m_RegName(4) = "Include SMS"
        m_RegName(5) = "Start MinuteValue"
        m_RegName(6) = "Start On Startup"
        m_RegName(7) = "Show Icon Tray"
        m_RegName(8) = "Show Warning"
        m_RegName(9) = "Pattern"
        m_RegName(10) = "List Blocked"
        m_RegName(11) = "List Vip"
        m_RegName(12) = "Scheduled String"
        m_RegName(13) = "Scheduled Start"
        m_RegName(14) = "Scheduled End"
        ' Builds the help text as one string, with vbCrLf for line breaks.
        m_HelpText = "This info for use blacklist software." & vbCrLf & "Main Form Options: " & vbCrLf & "Blacklist Mode" & vbCrLf & vbCrLf & "Allow blocking incoming call mode. " & vbCrLf & "Modes is: blacklisted, scheduled, patterns. If you want you can receive call ever from VIP list. VIP list is one whitelist for important person." + vbCrLf + "If you set scheduled block incoming call and timed limited (working time for example) you can set blacklist blocked out of this time simply checked option. And you can receive call from VIP list in timed scheduled and reject call from blacklist and anonymous." + vbCrLf + "This a free software, if you want you can donate for my work." + vbCrLf + "For more info please contact me at jdev@mail.example"
    End Sub
End Module
