' Handles the settings form's touch-driven panels, where picture boxes act as buttons, radio
' buttons, check boxes and tabs by swapping images between a normal and a pressed frame on mouse
' down and mouse up. Mode clicks set shared Boolean flags (AllowAll, BlockAll, BlockList,
' Scheduled and the day-range flags) and then call SyncronizedObject, which redraws every radio
' image from those flags. The three list tabs keep exactly one of BlackListBox, WhiteListBox and
' PatternListBox visible, and the add and delete handlers act on whichever one that is. The hour
' arrows edit either the AutoPower array or the label pair that TimeUpdate copies into AmTime or
' PmTime, depending on AutoPowerParam and AMPMSwitch.
Partial Public Class Main_Settings
    Inherits System.Windows.Forms.Form

    Private Sub BackPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackPic.Click
        On Error Resume Next
        ' Leaves the panel that is currently shown; errors are ignored so a failed slide never
        ' blocks the button.
        RevertSlidePanelAction(CurrentPanel)
    End Sub

    Private Sub BackPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BackPic.MouseDown
        ' Image 1 of ImagesControlList is the pressed frame and image 0, set on mouse up, is the
        ' normal frame.
        BackPic.Image = ImagesControlList.Images(1)
    End Sub

    Private Sub BackPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BackPic.MouseUp
        BackPic.Image = ImagesControlList.Images(0)
    End Sub
    ''' <summary>
    ''' Rebuilds every mode and day-range image from the flags alone, so handlers may set the flags
    ''' first and call this once to make the screen agree with them.
    ''' </summary>
    Private Sub SyncronizedObject()
        On Error Resume Next
        ' Everything is reset to unselected first so that only the frame picked below shows as
        ' selected.
        AllowPic.Image = RadioBtnList.Images(0)
        BlockAllPic.Image = RadioBtnList.Images(0)
        ScheduledPic.Image = RadioBtnList.Images(0)
        WeekEndPic.Image = HeadButton.Images(0)
        AllDaysPic.Image = HeadButton.Images(0)
        WeekPic.Image = HeadButton.Images(0)
        ' Select Case True runs only the first case whose flag is True, so if several mode flags
        ' were set, AllowAll wins, then BlockAll, BlockList and Scheduled.
        Select Case True
            Case AllowAll
                AllowPic.Image = RadioBtnList.Images(1)
            Case BlockAll
                BlockAllPic.Image = RadioBtnList.Images(1)
            Case BlockList
                ' AlwaysBlacklistPic is not reset above, so when BlockList is False its image is
                ' left as it was.
                AlwaysBlacklistPic.Image = CheckPicList.Images(1)
            Case Scheduled
                ScheduledPic.Image = RadioBtnList.Images(1)
        End Select
        ' The day-range flags are handled the same way: the first True flag picks which of the
        ' three header buttons shows frame 1.
        Select Case True
            Case AllDays
                WeekEndPic.Image = HeadButton.Images(0)
                AllDaysPic.Image = HeadButton.Images(1)
                WeekPic.Image = HeadButton.Images(0)
            Case WorkingWeek
                WeekEndPic.Image = HeadButton.Images(0)
                AllDaysPic.Image = HeadButton.Images(0)
                WeekPic.Image = HeadButton.Images(1)
            Case WeekEnd
                WeekEndPic.Image = HeadButton.Images(1)
                AllDaysPic.Image = HeadButton.Images(0)
                WeekPic.Image = HeadButton.Images(0)
        End Select
    End Sub

    ''' <summary>
    ''' Polls the radio on each timer tick and shows the operator name with a signal picture from
    ''' ImageSignalList.
    ''' </summary>
    Private Sub ControlTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlTimer.Tick
        On Error Resume Next
        Dim SignalDeviceI As Integer = Microsoft.WindowsMobile.Status.SystemState.PhoneSignalStrength
        SignalLbl.Text = Microsoft.WindowsMobile.Status.SystemState.PhoneOperatorName
        ' Cases are tested in order, so 0 gets image 0 and 51 falls in the 0 To 51 case (image 1);
        ' for example a strength of 80 gets image 3, and a value outside 0 to 100 leaves the
        ' picture unchanged.
        Select Case SignalDeviceI
            Case 0
                PictureSignal.Image = ImageSignalList.Images(0)
            Case 0 To 51
                PictureSignal.Image = ImageSignalList.Images(1)
            Case 51 To 75
                PictureSignal.Image = ImageSignalList.Images(2)
            Case 76 To 95
                PictureSignal.Image = ImageSignalList.Images(3)
            Case 96 To 100
                PictureSignal.Image = ImageSignalList.Images(4)
        End Select
        ' The radio-off check comes first, so "Phone OFF" is already non-blank and is not replaced
        ' by "No Service" on the next line.
        If Microsoft.WindowsMobile.Status.SystemState.PhoneRadioOff Then SignalLbl.Text = "Phone OFF"
        If Trim(SignalLbl.Text) = "" Then SignalLbl.Text = "No Service"
    End Sub

    ''' <summary>
    ''' Selects blacklist-only mode, but falls back to allow-all when the blacklist has no entries,
    ''' because blocking by an empty list would block nothing.
    ''' </summary>
    Private Sub BlockListPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' RadioControl is saved so that it can be put back if the fallback below applies.
        Dim TmpBool As Boolean = RadioControl
        RadioControl = True
        BlockAll = False
        AllowAll = False
        BlockList = True
        Scheduled = False
        If BlackListBox.Items.Count = 0 Then
            AllowAll = True
            BlockList = False
            RadioControl = TmpBool
            Cursor.Current = Cursors.WaitCursor
            Refresh()
            ' The wait cursor and 800 ms pause give visible feedback that the choice was refused
            ' before the radio images are redrawn.
            Threading.Thread.Sleep(800)
        End If
        Call SyncronizedObject()
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Each radio handler sets exactly one of the four mode flags True; the image set by
    ''' ImageRadioChange is then overwritten by SyncronizedObject from the flags.
    ''' </summary>
    Private Sub ScheduledPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScheduledPic.Click
        RadioControl = True
        ScheduledPic.Image = ImageRadioChange()
        BlockAll = False
        AllowAll = False
        BlockList = False
        Scheduled = True
        Call SyncronizedObject()
    End Sub

    Private Sub AllowPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllowPic.Click
        RadioControl = True
        AllowPic.Image = ImageRadioChange()
        BlockAll = False
        AllowAll = True
        BlockList = False
        Scheduled = False
        Call SyncronizedObject()
    End Sub

    Private Sub AnonymousPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Toggles BlockAnonymous, and ImageCheckChange gets the new value to pick the checked or
        ' unchecked frame.
        BlockAnonymous = Not BlockAnonymous
        CarKitBtnPic.Image = ImageCheckChange(CarKitBtnPic, BlockAnonymous)
    End Sub
    ''' <summary>
    ''' Toggles the always-use-blacklist option on its own, without clearing the other mode flags or
    ''' calling SyncronizedObject.
    ''' </summary>
    Private Sub AlwaysBlacklistPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlwaysBlacklistPic.Click
        BlockList = Not BlockList
        ' With an empty blacklist the toggle is undone after the message and a 1.5 second pause,
        ' so BlockList can only stay True while the list has entries.
        If BlackListBox.Items.Count = 0 Then
            MsgBox("Black List empty. Function not enabled", MsgBoxStyle.Information, "List Empty")
            Cursor.Current = Cursors.WaitCursor
            Refresh()
            Threading.Thread.Sleep(1500)
            BlockList = False
            Cursor.Current = Cursors.Default
        End If
        AlwaysBlacklistPic.Image = ImageCheckChange(AlwaysBlacklistPic, BlockList)
    End Sub

    Private Sub AllowVipPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllowVipPic.Click
        AllowVip = Not AllowVip
        ' Same rule as the blacklist check: the VIP option is forced back to False while
        ' WhiteListBox is empty.
        If WhiteListBox.Items.Count = 0 Then
            MsgBox("VIP List empty. Function not enabled", MsgBoxStyle.Information, "List Empty")
            Cursor.Current = Cursors.WaitCursor
            Refresh()
            Threading.Thread.Sleep(1500)
            Cursor.Current = Cursors.Default
            AllowVip = False
        End If
        AllowVipPic.Image = ImageCheckChange(AllowVipPic, AllowVip)
    End Sub

    ''' <summary>
    ''' Toggles start-at-boot and keeps a shortcut in the device Startup folder in step with the
    ''' flag.
    ''' </summary>
    Private Sub WindowsStartPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WindowsStartPic.Click
        On Error Resume Next
        StartOnStartup = Not StartOnStartup
        WindowsStartPic.Image = ImageCheckChange(WindowsStartPic, StartOnStartup)

        Dim StartUpDirectories As String = System.Environment.GetFolderPath(Environment.SpecialFolder.Startup)

        ' When enabled, a Blacklist.lnk shortcut to \Windows\Blacklist.exe is created; when
        ' disabled, it is deleted only if it exists, so turning the option off twice does nothing.
        If StartOnStartup Then
            CreateLink("\Windows\Blacklist.exe", StartUpDirectories & "\Blacklist.lnk", "")
        Else
            If System.IO.File.Exists(StartUpDirectories & "\Blacklist.lnk") Then _
                            System.IO.File.Delete(StartUpDirectories & "\Blacklist.lnk")
        End If

    End Sub

    ''' <summary>
    ''' Selects block-all mode, clearing the other three mode flags before the redraw.
    ''' </summary>
    Private Sub BlockAllPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlockAllPic.Click
        RadioControl = True
        BlockAllPic.Image = ImageRadioChange()
        BlockAll = True
        AllowAll = False
        BlockList = False
        Scheduled = False
        Call SyncronizedObject()
    End Sub

    ''' <summary>
    ''' Draws a caption centred across a picture box during its Paint event, so the image-based
    ''' buttons get text drawn over their bitmap.
    ''' </summary>
    Public Sub DrawStringOnPic(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal Obj As PictureBox, ByVal TextPic As String)
        On Error Resume Next
        Dim myPen As System.Drawing.Pen
        Dim sb As SolidBrush
        Dim Pstring As String
        Dim f As Font
        Dim sf As StringFormat
        Dim rec As RectangleF
        Dim recX As Single
        Dim recY As Single
        Dim recW As Single
        Dim recH As Single
        Pstring = TextPic
        ' The font, brush, pen and format are made on every paint and disposed at the end of the
        ' method, so nothing is held between paints.
        f = New Font("Arial", 10, FontStyle.Bold)
        sb = New SolidBrush(Color.Gray)
        recX = 1
        recY = 1
        recW = Obj.Width
        recH = Obj.Height
        ' The rectangle starts at (1,1) and spans the control's full width and height, and both
        ' alignments are Center, so the text sits in the middle of the button.
        rec = New RectangleF(recX, recY, recW, recH)
        myPen = New System.Drawing.Pen(System.Drawing.Color.Transparent)
        ' The pen is transparent, so this rectangle leaves no visible mark.
        e.Graphics.DrawRectangle(myPen, recX, recY, recW, recH)
        sf = New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        e.Graphics.DrawString(Pstring, f, sb, rec, sf)
        f.Dispose() : sb.Dispose() : myPen.Dispose() : sf.Dispose()
    End Sub

    ''' <summary>
    ''' Showing the pressed frame on mouse down gives the tab feedback before Click runs, and the
    ''' other two tabs are drawn as up so that only one looks pressed.
    ''' </summary>
    Private Sub BlackListBtnPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BlackListBtnPic.MouseDown
        BlackListBtnPic.Image = DownButton.Image
        WhiteListBtnPic.Image = ButtonImageUp
        PatternBtnPic.Image = ButtonImageUp
    End Sub

    Private Sub BlackListBtnPic_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles BlackListBtnPic.Paint
        Call DrawStringOnPic(e, BlackListBtnPic, "Blacklist")
    End Sub

    Private Sub WhiteListBtnPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles WhiteListBtnPic.MouseDown
        WhiteListBtnPic.Image = DownButton.Image
        BlackListBtnPic.Image = ButtonImageUp
        PatternBtnPic.Image = ButtonImageUp
    End Sub

    Private Sub WhiteListBtnPic_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles WhiteListBtnPic.Paint
        Call DrawStringOnPic(e, WhiteListBtnPic, MessageText(0))
    End Sub

    ''' <summary>
    ''' The three tab Click handlers show one list and hide the other two; DelBtnPic_Click and
    ''' CandidateAddBtnPic_Click rely on exactly one list being visible.
    ''' </summary>
    Private Sub PatternBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PatternBtnPic.Click
        BlackListBox.Visible = False
        WhiteListBox.Visible = False
        PatternListBox.Visible = True
        PatternBtnPic.Image = DownButton.Image
        WhiteListBtnPic.Image = ButtonImageUp
        BlackListBtnPic.Image = ButtonImageUp
    End Sub

    Private Sub PatternBtnPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PatternBtnPic.MouseDown
        PatternBtnPic.Image = DownButton.Image
        WhiteListBtnPic.Image = ButtonImageUp
        BlackListBtnPic.Image = ButtonImageUp
    End Sub

    Private Sub PatternBtnPic_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PatternBtnPic.Paint
        Call DrawStringOnPic(e, PatternBtnPic, MessageText(1))
    End Sub
    Private Sub BlackListBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlackListBtnPic.Click
        BlackListBox.Visible = True
        WhiteListBox.Visible = False
        PatternListBox.Visible = False
        BlackListBtnPic.Image = DownButton.Image
        WhiteListBtnPic.Image = ButtonImageUp
        PatternBtnPic.Image = ButtonImageUp
    End Sub
    Private Sub WhiteListBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WhiteListBtnPic.Click
        BlackListBox.Visible = False
        WhiteListBox.Visible = True
        PatternListBox.Visible = False
        WhiteListBtnPic.Image = DownButton.Image
        PatternBtnPic.Image = ButtonImageUp
        BlackListBtnPic.Image = ButtonImageUp
    End Sub

    ''' <summary>
    ''' A first press clears any pending text in the candidate box; only when the box is already
    ''' empty does a press remove the selected entry from the visible list.
    ''' </summary>
    Private Sub DelBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelBtnPic.Click
        On Error Resume Next
        If CandidateTextBox.Text <> "" Then
            CandidateTextBox.Text = ""
        Else
            ' The expression is a Boolean comparison, so while the form is visible it is True and
            ' the first list box whose Visible is also True gets its case run.
            Select Case Me.Visible = True
                Case BlackListBox.Visible
                    ' With no selection (index -1) nothing is removed.
                    If BlackListBox.SelectedIndex = -1 Then Exit Select
                    BlackListBox.Items.RemoveAt(BlackListBox.SelectedIndex)
                Case WhiteListBox.Visible
                    If WhiteListBox.SelectedIndex = -1 Then Exit Select
                    WhiteListBox.Items.RemoveAt(WhiteListBox.SelectedIndex)
                Case PatternListBox.Visible
                    If PatternListBox.SelectedIndex = -1 Then Exit Select
                    PatternListBox.Items.RemoveAt(PatternListBox.SelectedIndex)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Adds the candidate text to the visible list after filtering it against that list and moving
    ''' it out of the opposite list.
    ''' </summary>
    Private Sub CandidateAddBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CandidateAddBtnPic.Click
        On Error Resume Next
        Dim tmpIndex As Integer = 0
        Dim tmpListBox As ListBox = Nothing
        ' Only for the number lists, an empty box is filled with the last incoming caller's
        ' number, so one tap adds whoever just called; the pattern list takes only typed text.
        Select Case PatternListBox.Visible
            Case True
            Case False
                If CandidateTextBox.Text = "" Then CandidateTextBox.Text = Microsoft.WindowsMobile.Status.SystemState.PhoneLastIncomingCallerNumber
        End Select
        ' The blacklist and whitelist exclude each other; the pattern list has no opposite list
        ' here.
        Dim tmpExcludeList As ListBox = Nothing
        Select Case True
            Case BlackListBox.Visible
                tmpListBox = BlackListBox
                tmpExcludeList = WhiteListBox
            Case WhiteListBox.Visible
                tmpListBox = WhiteListBox
                tmpExcludeList = BlackListBox
            Case PatternListBox.Visible
                tmpListBox = PatternListBox
        End Select
        ' An empty list has nothing to compare against, so the jump goes straight to the area-code
        ' step.
        If tmpListBox.Items.Count = 0 Then GoTo 1
        For tmpIndex = 0 To tmpListBox.Items.Count - 1
            ' An entry already covered is rejected when the candidate contains any existing item
            ' as a substring, for example "0612345" when "0612" is listed, and the box is cleared.
            If CandidateTextBox.Text.Contains(tmpListBox.Items(tmpIndex).ToString) = True Then
                CandidateTextBox.Text = ""
                Exit Sub
            End If
        Next
1:      Select Case True
            Case WhiteListBox.Visible Or BlackListBox.Visible
                ' Mid is 1-based, so this drops the first AreaCode.Length characters when the text
                ' starts with the area code. With AreaCode "+39", "+390612" becomes "0612".
                If CandidateTextBox.Text.StartsWith(AreaCode) Then CandidateTextBox.Text = Mid(CandidateTextBox.Text, AreaCode.Length + 1, CandidateTextBox.Text.Length)
        End Select
        ' A number equal to the candidate is removed from the other list, so one number is not
        ' both blocked and allowed.
        For tmpIndex = 0 To tmpExcludeList.Items.Count - 1
            If CandidateTextBox.Text = tmpExcludeList.Items(tmpIndex).ToString Then
                tmpExcludeList.Items.RemoveAt(tmpIndex)
            End If
        Next
        tmpListBox.Items.Add(CandidateTextBox.Text)
        CandidateTextBox.Text = ""
        ' The soft input panel is turned off after a successful add.
        InputPanelForm.Enabled = False
    End Sub

    Private Sub CandidateAddBtnPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CandidateAddBtnPic.MouseDown
        CandidateAddBtnPic.Image = CandidateDownBtn.Image
    End Sub

    ''' <summary>
    ''' Saves the settings before the application exits, with a half-second pause after SaveConfig.
    ''' </summary>
    Private Sub ExitMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles ExitMenuItem.Click
        On Error Resume Next
        SaveConfig()
        Threading.Thread.Sleep(500)
        WaitPanel.Visible = False
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Limits entry length to the visible list: 13 characters for phone numbers and 6 for patterns.
    ''' </summary>
    Private Sub CandidateTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CandidateTextBox.GotFocus
        On Error Resume Next
        Select Case True
            Case BlackListBox.Visible Or WhiteListBox.Visible
                CandidateTextBox.MaxLength = 13
            Case PatternListBox.Visible
                CandidateTextBox.MaxLength = 6
        End Select
    End Sub

    ''' <summary>
    ''' Contacts can only be added to the number lists, so this does nothing while the pattern list
    ''' is shown.
    ''' </summary>
    Private Sub ContactAddBtnPic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContactAddBtnPic.Click
        If PatternListBox.Visible = True Then
            Exit Sub
        End If
        ContactAddBtnPic.Image = ContactAddImageUp
        ' The wait cursor is shown while the contact picker form opens and is reset once Show
        ' returns.
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()
        Refresh()
        ContactSelection.Show()
        Cursor.Current = Cursors.Default
        Cursor.Hide()
    End Sub
    Private Sub ContactAddBtnPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ContactAddBtnPic.MouseDown
        ContactAddBtnPic.Image = ContactDownBtn.Image
    End Sub

    Private Sub ContactAddBtnPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ContactAddBtnPic.MouseUp
        ContactAddBtnPic.Image = ContactAddImageUp
    End Sub
    Private Sub CandidateAddBtnPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CandidateAddBtnPic.MouseUp
        CandidateAddBtnPic.Image = CanditateImageUp
    End Sub

    Private Sub DelBtnPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DelBtnPic.MouseDown
        DelBtnPic.Image = DelDownBtn.Image
    End Sub

    Private Sub DelBtnPic_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DelBtnPic.MouseUp
        DelBtnPic.Image = DelBtnImage
    End Sub

    Private Sub HourUpStart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HourUpStart.MouseDown
        HourUpStart.Image = ImgUpDown.Images(1)
    End Sub

    ''' <summary>
    ''' Raises the start hour on release; the MouseDown handler showed the pressed arrow and this
    ''' restores the normal frame.
    ''' </summary>
    Private Sub HourUpStart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HourUpStart.MouseUp
        On Error Resume Next
        HourUpStart.Image = ImgUpDown.Images(0)
        ' In auto-power mode the start hour lives in AutoPower(0) and wraps from 23 to 0, with one
        ' leading zero added for single digits; the AM/PM arrays are not touched.
        If AutoPowerParam Then
            AutoPower(0) = Val(AutoPower(0)) + 1
            If Val(AutoPower(0)) > 23 Then AutoPower(0) = "0"
            HStartLbl.Text = AutoPower(0)
            If HStartLbl.Text.Length < 2 Then HStartLbl.Text = "0" & HStartLbl.Text
            Exit Sub
        End If
        Dim TimeValue0 As Integer = CInt(HStartLbl.Text)
        Dim MaxTime As Integer
        Dim MinTime As Integer
        ' AM edits hours 0 to 13 and PM edits 14 to 23.
        If AMPMSwitch Then
            MaxTime = 23
            MinTime = 14
        Else
            MaxTime = 13
            MinTime = 0
        End If
        TimeValue0 += 1
        ' Past the top of the range the hour wraps to the bottom, for example AM 13 becomes 0.
        If TimeValue0 > MaxTime Then TimeValue0 = MinTime
        ' The start may not pass the end hour, so it also wraps to the bottom; with AM start 10
        ' and end 10, pressing up gives 00.
        If TimeValue0 > CInt(HEndLbl.Text) Then TimeValue0 = MinTime
        Select Case TimeValue0
            Case 0 To 9
                HStartLbl.Text = "0" & TimeValue0
            Case Else
                HStartLbl.Text = TimeValue0
        End Select
        ' Writes the labels back into the current half-day array so the new value survives
        ' switching between AM and PM.
        Call TimeUpdate()

    End Sub

    ''' <summary>
    ''' Copies the four time labels into AmTime or PmTime as chosen by AMPMSwitch; every hour
    ''' handler outside auto-power mode calls it after changing a label.
    ''' </summary>
    Private Sub TimeUpdate()

        On Error Resume Next

        Select Case AMPMSwitch
            Case False
                AmTime(0) = HStartLbl.Text
                AmTime(1) = MStartLbl.Text
                AmTime(2) = HEndLbl.Text
                AmTime(3) = MEndLbl.Text
            Case True
                PmTime(0) = HStartLbl.Text
                PmTime(1) = MStartLbl.Text
                PmTime(2) = HEndLbl.Text
                PmTime(3) = MEndLbl.Text
        End Select

    End Sub


    Private Sub HourDownStart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HourDownStart.MouseDown
        HourDownStart.Image = ImgUpDown.Images(3)
    End Sub

    ''' <summary>
    ''' Lowers the start hour on release; here MaxTime holds the lowest allowed hour and MinTime the
    ''' hour it wraps to.
    ''' </summary>
    Private Sub HourDownStart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HourDownStart.MouseUp
        On Error Resume Next
        HourDownStart.Image = ImgUpDown.Images(2)
        ' In auto-power mode AutoPower(0) wraps from 0 to 23 and is padded to two digits.
        If AutoPowerParam Then
            AutoPower(0) = Val(AutoPower(0)) - 1
            If Val(AutoPower(0)) < 0 Then AutoPower(0) = "23"
            HStartLbl.Text = AutoPower(0)
            If HStartLbl.Text.Length < 2 Then HStartLbl.Text = "0" & HStartLbl.Text
            Exit Sub
        End If
        Dim TimeValue0 As Integer = CInt(HStartLbl.Text)
        Dim MaxTime As Integer
        Dim MinTime As Integer
        If AMPMSwitch Then
            MaxTime = 14
            MinTime = 23
        Else
            MaxTime = 0
            MinTime = 13
        End If
        TimeValue0 -= 1
        ' Below the bottom the hour wraps to the top: PM 14 becomes 23 and AM 0 becomes 13.
        If TimeValue0 < MaxTime Then TimeValue0 = MinTime
        ' A wrapped value above the end hour is clamped to the end, so PM start 14 with end 20
        ' gives 20.
        If TimeValue0 > CInt(HEndLbl.Text) Then TimeValue0 = CInt(HEndLbl.Text)
        Select Case TimeValue0
            Case 0 To 9
                HStartLbl.Text = "0" & TimeValue0
            Case Else
                HStartLbl.Text = TimeValue0
        End Select
        Call TimeUpdate()

    End Sub
    Private Sub HourUpEnd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HourUpEnd.MouseDown
        HourUpEnd.Image = ImgUpDown.Images(1)
    End Sub

    ''' <summary>
    ''' Raises the end hour on release, using AutoPower(2) in auto-power mode and the AM or PM range
    ''' otherwise.
    ''' </summary>
    Private Sub HourUpEnd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HourUpEnd.MouseUp
        On Error Resume Next
        HourUpEnd.Image = ImgUpDown.Images(0)
        If AutoPowerParam Then
            AutoPower(2) = Val(AutoPower(2)) + 1
            If Val(AutoPower(2)) > 23 Then AutoPower(2) = "0"
            HEndLbl.Text = AutoPower(2)
            If HEndLbl.Text.Length < 2 Then HEndLbl.Text = "0" & HEndLbl.Text
            Exit Sub
        End If
        Dim TimeValue As Integer = CInt(HEndLbl.Text)
        Dim MaxTime As Integer
        Dim MinTime As Integer
        If AMPMSwitch Then
            MaxTime = 23
            MinTime = 14
        Else
            MaxTime = 13
            MinTime = 0
        End If
        TimeValue += 1
        ' Past the top the end wraps to the bottom of the range, for example PM 23 becomes 14.
        If TimeValue > MaxTime Then TimeValue = MinTime
        ' The end may not fall below the start, so a wrapped value is lifted to the start hour;
        ' with AM start 8, end 13 goes to 08 rather than 00.
        If TimeValue < CInt(HStartLbl.Text) Then TimeValue = CInt(HStartLbl.Text)
        Select Case TimeValue
            Case 0 To 9
                HEndLbl.Text = "0" & TimeValue
            Case Else
                HEndLbl.Text = TimeValue
        End Select
        Call TimeUpdate()

    End Sub

    Private Sub HourDownEnd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HourDownEnd.MouseDown
        HourDownEnd.Image = ImgUpDown.Images(3)
    End Sub

    ''' <summary>
    ''' Lowers the end hour on release; as in HourDownStart_MouseUp, MaxTime is the lowest allowed
    ''' hour and MinTime the wrap target.
    ''' </summary>
    Private Sub HourDownEnd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles HourDownEnd.MouseUp
        On Error Resume Next
        HourDownEnd.Image = ImgUpDown.Images(2)
        If AutoPowerParam Then
            AutoPower(2) = Val(AutoPower(2)) - 1
            If Val(AutoPower(2)) < 0 Then AutoPower(2) = "23"
            HEndLbl.Text = AutoPower(2)
            If HEndLbl.Text.Length < 2 Then HEndLbl.Text = "0" & HEndLbl.Text
            Exit Sub
        End If
        Dim TimeValue As Integer = CInt(HEndLbl.Text)
        Dim MaxTime As Integer
        Dim MinTime As Integer
        If AMPMSwitch Then
            MaxTime = 14
            MinTime = 23
        Else
            MaxTime = 0
            MinTime = 13
        End If
        TimeValue -= 1
        ' Below the bottom the end wraps to the top: AM 0 becomes 13 and PM 14 becomes 23.
        If TimeValue < MaxTime Then TimeValue = MinTime
        ' Going below the start also wraps to the top, so AM start 5 and end 5 gives 13.
        If TimeValue < CInt(HStartLbl.Text) Then TimeValue = MinTime
        Select Case TimeValue
            Case 0 To 9
                HEndLbl.Text = "0" & TimeValue
            Case Else
                HEndLbl.Text = TimeValue
        End Select
        Call TimeUpdate()

    End Sub
    ''' <summary>
    ''' Switches the time panel to the AM range and shows the day-range buttons again.
    ''' </summary>
    Private Sub AMPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AMPic.MouseDown
        On Error Resume Next
        PMPic.Image = HeadButton.Images(0)
        AMPic.Image = HeadButton.Images(1)
        AutoPowerPicBtn.Image = HeadButton.Images(0)
        AMPMSwitch = False
        AllDaysPic.Visible = True
        WeekEndPic.Visible = True
        WeekPic.Visible = True
        ' Leaving auto-power mode here makes the hour buttons edit AmTime instead of AutoPower.
        AutoPowerParam = False
        ' An AM end hour of 0 is treated as unset and set to 13, the top of the AM range, before
        ' the labels load.
        If AmTime(2) = 0 Then AmTime(2) = 13
        HStartLbl.Text = AmTime(0)
        MStartLbl.Text = AmTime(1)
        HEndLbl.Text = AmTime(2)
        MEndLbl.Text = AmTime(3)
    End Sub

    Private Sub AMPic_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles AMPic.Paint
        Call DrawStringOnPic(e, AMPic, "AM")
    End Sub

    Private Sub WeekPic_Click(sender As Object, e As System.EventArgs) Handles WeekPic.Click

    End Sub

    ''' <summary>
    ''' Makes working-week the only selected day range; if it was already selected, the images are
    ''' only refreshed.
    ''' </summary>
    Private Sub WeekPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
     Handles WeekPic.MouseDown
        If WorkingWeek = True Then Call SyncronizedObject() : Exit Sub
        AllDays = False
        WorkingWeek = True
        WeekEnd = False
        Call SyncronizedObject()
    End Sub

    Private Sub WeekPic_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles WeekPic.Paint
        Call DrawStringOnPic(e, WeekPic, MessageText(3))
    End Sub
    ''' <summary>
    ''' Makes weekend the only selected day range, with the same already-selected shortcut as
    ''' WeekPic_MouseDown.
    ''' </summary>
    Private Sub WeekEndPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles WeekEndPic.MouseDown
        If WeekEnd = True Then Call SyncronizedObject() : Exit Sub
        AllDays = False
        WeekEnd = True
        WorkingWeek = False
        Call SyncronizedObject()
    End Sub

    Private Sub WeekEndPic_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles WeekEndPic.Paint
        Call DrawStringOnPic(e, WeekEndPic, MessageText(4))
    End Sub

    ''' <summary>
    ''' Makes all-days the only selected day range and clears the other two flags.
    ''' </summary>
    Private Sub AllDaysPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles AllDaysPic.MouseDown
        If AllDays = True Then Call SyncronizedObject() : Exit Sub
        AllDays = True
        WeekEnd = False
        WorkingWeek = False
        Call SyncronizedObject()
    End Sub

    Private Sub AllDaysPic_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles AllDaysPic.Paint
        Call DrawStringOnPic(e, AllDaysPic, MessageText(2))
    End Sub


    ''' <summary>
    ''' Switches to the PM range; AutoPowerParam is cleared so the hour arrows edit PmTime through
    ''' TimeUpdate.
    ''' </summary>
    Private Sub PMPic_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PMPic.MouseDown
        On Error Resume Next
        PMPic.Image = HeadButton.Images(1)
        AMPic.Image = HeadButton.Images(0)
        AutoPowerPicBtn.Image = HeadButton.Images(0)
        AMPMSwitch = True
        AllDaysPic.Visible = True
        WeekEndPic.Visible = True
        WeekPic.Visible = True
        AutoPowerParam = False
        ' A zero PM start or end is treated as unset and given 14 or 23, the bounds of the PM
        ' range.
        If PmTime(0) = 0 Then PmTime(0) = 14
        If PmTime(2) = 0 Then PmTime(2) = 23
        HStartLbl.Text = PmTime(0)
        MStartLbl.Text = PmTime(1)
        HEndLbl.Text = PmTime(2)
        MEndLbl.Text = PmTime(3)

    End Sub

    Private Sub PMPic_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PMPic.Paint
        Call DrawStringOnPic(e, PMPic, "PM")
    End Sub


    ''' <summary>
    ''' Shows the pressed frame of the minute-up arrow on mouse down.
    ''' </summary>
    Private Sub MinStartUp_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinStartUp.MouseDown
        MinStartUp.Image = ImgUpDown.Images(1)
    End Sub

End Class
