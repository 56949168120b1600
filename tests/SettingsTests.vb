Imports Microsoft.Win32
Imports BlacklistSetting

''' <summary>The settings program's jobs, through its own form and handlers.</summary>
Public Class SettingsTests

    Public Sub New()
        ' A new instance per test case, so Reset runs before each test of the settings program
        ' too.
        Reset()
    End Sub

    ''' <summary>The form as the program starts it: the default instance, loaded and shown.</summary>
    Private Shared Function Started() As Main_Settings
        ' The default instance that the program itself starts. Show runs Load, which reads the
        ' saved profile and fills the lists.
        Dim form As Main_Settings = BlacklistSetting.My.MyProject.Forms.Main_Settings
        form.Show()
        Return form
    End Function

    Private Shared Function Mouse() As MouseEventArgs
        ' Left button, one click, at 0,0. The mouse handlers that are called by name take this as
        ' their event argument.
        Return New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)
    End Function

    ''' <summary>Presses a menu button, as a user does, and lets the slide timer bring the panel in.</summary>
    Private Shared Sub Open(ByVal form As Main_Settings, ByVal button As String)
        ' The form itself is passed as the sender, with a left click as the argument.
        Run(form, button, form, Mouse())
        Run(form, "SlideTimer2_Tick")
    End Sub

    Private Shared Function Items(ByVal list As ListBox) As String()
        ' Items are compared as strings, so each is turned into its ToString text.
        Return list.Items.Cast(Of Object).Select(Function(item) item.ToString).ToArray
    End Function

    <Fact>
    Public Sub Start_ShowsMenuOperatorAndSavedProfile()
        Registry.SetValue(Profile & "BlackList", "Number 0", "3471234567")
        SetState("PhoneOperatorName", "I TIM")
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        ' The five panel titles, in English here.
                        Assert.Equal({"General", "Options", "Lists", "Scheduled", "About"}, CType(Field(form, "TitleLblText"), String()))
                        Run(form, "ControlTimer_Tick")
                        ' One tick writes the operator name from the phone's state into the signal
                        ' label.
                        Assert.Equal("I TIM", form.SignalLbl.Text)
                        SetState("PhoneRadioOff", 1)
                        Run(form, "ControlTimer_Tick")
                        ' With the radio off, the same tick shows "Phone OFF" instead of the
                        ' operator name.
                        Assert.Equal("Phone OFF", form.SignalLbl.Text)
                        ' Load has filled the blacklist box from the number saved in the profile.
                        Assert.Equal({"3471234567"}, Items(form.BlackListBox))
                    End Sub)
    End Sub

    ''' <summary>The program as its own process, as the phone starts it: its window slides in from the bottom.</summary>
    <Fact>
    Public Sub Start_SlidesIn()
        ' The program file's name contains a space, so it is passed to mono in quotes.
        Dim info As New ProcessStartInfo("mono", """Blacklist Setting.exe""") With {.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False, .RedirectStandardError = True}
        info.EnvironmentVariables("HOME") = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Using settings As Diagnostics.Process = Diagnostics.Process.Start(info)
            Dim printed As Threading.Tasks.Task(Of String) = settings.StandardError.ReadLineAsync()
            ' The first line on the error output is awaited for up to 30 seconds. The process is
            ' killed before asserting, so a failure leaves nothing running.
            Dim slid As Boolean = printed.Wait(30000)
            settings.Kill()
            Assert.True(slid)
            ' The slide-in must be the first thing the program prints, with exactly these
            ' arguments.
            Assert.Equal("AnimateWindow 1000 262152", printed.Result)
        End Using
    End Sub

    <Fact>
    Public Sub Start_WithoutSim_WarnsAndUsesTheLastSim()
        Registry.SetValue(Profile & "BlackList", "Number 0", "3471234567")
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Current SIM", Imsi)
        ' An empty PHONE_IMSI means no SIM is present.
        Environment.SetEnvironmentVariable("PHONE_IMSI", "")
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Nothing
                        ' With a Current SIM remembered, no warning is expected, and the profile
                        ' saved under that SIM is loaded.
                        Assert.Equal("", Answering(Sub() form = Started()))
                        Assert.Equal({"3471234567"}, Items(form.BlackListBox))
                    End Sub)
        Registry.LocalMachine.OpenSubKey("SOFTWARE\Blacklist", True).DeleteValue("Current SIM")
        ' Once Current SIM is deleted there is no last SIM to fall back on, and the start must
        ' warn.
        OnOwnThread(Sub() Assert.NotEqual("", Answering(Sub() Started())))
    End Sub

    <Fact>
    Public Sub General_ModesAndRefusedToggle()
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        Run(form, "BlockAllPic_Click")
                        Assert.True(CBool(Field(form, "BlockAll")))
                        Assert.False(CBool(Field(form, "AllowAll")))
                        Run(form, "ScheduledPic_Click")
                        Assert.True(CBool(Field(form, "Scheduled")))
                        ' The general modes exclude each other. Block All clears Allow All, and
                        ' Scheduled clears Block All.
                        Assert.False(CBool(Field(form, "BlockAll")))
                        Run(form, "AllowPic_Click")
                        Assert.True(CBool(Field(form, "AllowAll")))
                        ' Turning on the blacklist rule with an empty blacklist is refused with
                        ' "List Empty;", and the flag stays False.
                        Assert.Equal("List Empty;", Answering(Sub() Run(form, "AlwaysBlacklistPic_Click")))
                        Assert.False(CBool(Field(form, "BlockList")))
                    End Sub)
    End Sub

    <Theory>
    <InlineData("AlwaysBlacklistPic_Click", "BlackListBox", "BlockList")>
    <InlineData("AllowVipPic_Click", "WhiteListBox", "AllowVip")>
    <InlineData("BlockPrefixPic_Click", "PatternListBox", "BlockPattern")>
    Public Sub General_ToggleNeedsItsList(ByVal handler As String, ByVal list As String, ByVal flag As String)
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        ' Each rule is refused while its own list is empty.
                        Assert.Equal("List Empty;", Answering(Sub() Run(form, handler)))
                        Assert.False(CBool(Field(form, flag)))
                        CType(Member(form, list), ListBox).Items.Add("0612")
                        ' One item such as "0612" in the matching list box is enough for the same
                        ' click to succeed with no message.
                        Assert.Equal("", Answering(Sub() Run(form, handler)))
                        Assert.True(CBool(Field(form, flag)))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Options_TogglesSavedAndBootShortcut()
        ' The shortcut is looked for in the Startup folder under the name Blacklist.lnk.
        Dim shortcut As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup) & "\Blacklist.lnk"
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        For Each toggle As String In {"BlockUnknownBtnPic_Click", "BlockAnonymousBtnPic_Click", "ColorizedIcon_Click", "CarKitBtnPic_Click", "WindowsStartPic_Click"}
                            Run(form, toggle)
                        Next
                        ' The boot shortcut is written at the click itself, before Apply. Its one
                        ' line is a number, "#", then the target.
                        Assert.Equal("23#\Windows\Blacklist.exe", IO.File.ReadAllText(shortcut).Trim)
                        Run(form, "ApplyMenuItem_Click")
                        For Each name As String In {"Block Unknown", "Block Anonymous Calls", "Icon3d", "CarKit"}
                            ' Apply saves each of the four toggled options as the string "True".
                            Assert.Equal("True", Registry.GetValue(Profile & "Setting", name, ""))
                        Next
                        Run(form, "WindowsStartPic_Click")
                        ' A second click on the boot toggle deletes the shortcut file.
                        Assert.False(IO.File.Exists(shortcut))
                    End Sub)
    End Sub

    <Theory>
    <InlineData("\Windows\Blacklist.exe", "", "23#\Windows\Blacklist.exe")>
    <InlineData(" \Program Files\Black list.exe ", "-s", "32#""\Program Files\Black list.exe"" -s")>
    Public Sub Options_CreateLinkLine(ByVal destination As String, ByVal parameters As String, ByVal line As String)
        Dim shortcut As String = IO.Path.Combine(Home, "test.lnk")
        ' CreateLink runs on a new form that is never shown, and reports True.
        OnOwnThread(Sub() Assert.True(CBool(Run(New Main_Settings, "CreateLink", destination, shortcut, parameters))))
        Assert.Equal(line, IO.File.ReadAllText(shortcut).Trim)
    End Sub

    <Fact>
    Public Sub Lists_AddStripsRefusesMovesAndDeletes()
        ' The last caller's number, used by an Add with an empty box.
        SetState("PhoneLastIncomingCallerNumber", "+390612345")
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        ' Opens the lists panel.
                        Open(form, "PictureBox5_MouseUp")
                        form.CandidateTextBox.Text = "+393471234567"
                        Run(form, "CandidateAddBtnPic_Click")
                        ' The +39 prefix is stripped, so +393471234567 is stored as 3471234567.
                        Assert.Equal({"3471234567"}, Items(form.BlackListBox))
                        form.CandidateTextBox.Text = "+393471234567"
                        Run(form, "CandidateAddBtnPic_Click")
                        Assert.Equal({"3471234567"}, Items(form.BlackListBox))
                        ' A number already in the list is refused, and the box is cleared anyway.
                        Assert.Equal("", form.CandidateTextBox.Text)
                        Run(form, "WhiteListBtnPic_Click")
                        form.CandidateTextBox.Text = "+393471234567"
                        Run(form, "CandidateAddBtnPic_Click")
                        Run(form, "CandidateAddBtnPic_Click")
                        ' The first Add moves 3471234567 to the whitelist. The second, with the
                        ' box left empty, adds the last caller +390612345 as 0612345.
                        Assert.Equal({"3471234567", "0612345"}, Items(form.WhiteListBox))
                        ' A number is kept in only one list, so adding it to the whitelist takes
                        ' it off the blacklist.
                        Assert.Empty(Items(form.BlackListBox))
                        form.CandidateTextBox.Text = "typed"
                        form.WhiteListBox.SelectedIndex = 0
                        Run(form, "DelBtnPic_Click")
                        Assert.Equal("", form.CandidateTextBox.Text)
                        ' With text in the box, Delete only clears the box and the selected item
                        ' stays.
                        Assert.Equal(2, form.WhiteListBox.Items.Count)
                        Run(form, "DelBtnPic_Click")
                        ' The second Delete, with the box empty, removes the selected first entry.
                        Assert.Equal({"0612345"}, Items(form.WhiteListBox))
                        form.CandidateTextBox.Text = "021234"
                        Run(form, "CandidateAddBtnPic_Click")
                        ' A number without the prefix is kept as typed and goes to the end of the
                        ' list.
                        Assert.Equal({"0612345", "021234"}, Items(form.WhiteListBox))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Contacts_ListedColouredAndInserted()
        Registry.SetValue(Profile & "WhiteList", "Number 0", "3339876543")
        ' One whitelisted and one blacklisted number, which the contact lists colour.
        Registry.SetValue(Profile & "BlackList", "Number 0", "3401112223")
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        Open(form, "PictureBox5_MouseUp")
                        Dim picker As ContactSelection = BlacklistSetting.My.MyProject.Forms.ContactSelection
                        picker.Show()
                        Dim phone As ListViewItem() = picker.ListView1.Items.Cast(Of ListViewItem).ToArray
                        ' Phone contacts come from the PHONE_CONTACTS file, with the number in the
                        ' second column. The whitelisted contact is shown in green.
                        Assert.Equal({"3471234567", "3339876543"}, phone.Select(Function(row) row.SubItems(1).Text))
                        Assert.Equal(Drawing.Color.Green, phone(1).ForeColor)
                        Dim sim As ListViewItem = picker.ListView2.Items.Cast(Of ListViewItem).Last
                        Assert.Equal({"021234567", "3401112223"}, picker.ListView2.Items.Cast(Of ListViewItem).Select(Function(row) row.SubItems(1).Text))
                        ' SIM entries come from the PHONE_SIM_CONTACTS file. The blacklisted one
                        ' is shown in red.
                        Assert.Equal(Drawing.Color.Red, sim.ForeColor)
                        phone(0).Checked = True
                        phone(1).Checked = True
                        Run(picker, "SelectMnu_Click")
                        ' Select adds the checked phone contacts after the existing blacklist
                        ' entry. It takes 3339876543 off the whitelist, which leaves it empty.
                        Assert.Equal({"3401112223", "3471234567", "3339876543"}, Items(form.BlackListBox))
                        Assert.Empty(Items(form.WhiteListBox))
                        picker.Show()
                        picker.ListView2.Items(0).Checked = False
                        Run(picker, "AbortMnu_Click")
                        Assert.False(picker.Visible)
                        ' Abort hides the picker and keeps the list as it was, even though an
                        ' entry was unchecked.
                        Assert.Contains("3401112223", Items(form.BlackListBox))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Scheduled_DaysAndSteppersSaved()
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        ' Opens the scheduled panel.
                        Open(form, "PictureBox6_MouseUp")
                        ' Chooses the working week, which Apply saves as WorkingWeek True and
                        ' AllDays False.
                        Run(form, "WeekPic_MouseDown", form, Mouse())
                        Run(form, "HourUpStart_MouseUp", form, Mouse())
                        Run(form, "MinStartUp_MouseUp", form, Mouse())
                        ' The start hour shows 09 after one step up.
                        Assert.Equal("09", form.HStartLbl.Text)
                        Run(form, "PMPic_MouseDown", form, Mouse())
                        ' The PM switch shows the afternoon window's start hour, 16.
                        Assert.Equal("16", form.HStartLbl.Text)
                        Run(form, "HourDownEnd_MouseUp", form, Mouse())
                        Run(form, "ApplyMenuItem_Click")
                        ' Each window is saved as start hour, start minute, end hour and end
                        ' minute, joined by "|". Both start steppers were moved once, giving 09
                        ' and 01.
                        Assert.Equal("09|01|13|00", Registry.GetValue(Profile & "Days", "PolicyTimeAm", ""))
                        ' Stepping the end hour down in PM mode gives an end of 19 in the saved
                        ' afternoon window.
                        Assert.Equal("16|00|19|00", Registry.GetValue(Profile & "Days", "PolicyTimePm", ""))
                        Assert.Equal("True", Registry.GetValue(Profile & "Days", "WorkingWeek", ""))
                        Assert.Equal("False", Registry.GetValue(Profile & "Days", "AllDays", ""))
                    End Sub)
    End Sub

    <Theory>
    <InlineData("HourUpStart_MouseUp", False, "13", "13", "HStartLbl", "00")>
    <InlineData("HourUpStart_MouseUp", False, "12", "12", "HStartLbl", "00")>
    <InlineData("HourDownStart_MouseUp", True, "14", "20", "HStartLbl", "20")>
    <InlineData("HourUpEnd_MouseUp", False, "05", "13", "HEndLbl", "05")>
    <InlineData("HourDownEnd_MouseUp", False, "05", "05", "HEndLbl", "13")>
    <InlineData("MinStartUp_MouseUp", False, "59", "59", "MStartLbl", "00")>
    <InlineData("MinDownEnd_MouseUp", False, "00", "00", "MEndLbl", "59")>
    Public Sub Scheduled_StepperBounds(ByVal handler As String, ByVal pm As Boolean, ByVal first As String, ByVal last As String, ByVal label As String, ByVal shown As String)
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        ' Sets morning or afternoon mode; each row then puts first in both start
                        ' labels and last in both end labels.
                        SetField(form, "AMPMSwitch", pm)
                        form.HStartLbl.Text = first
                        form.HEndLbl.Text = last
                        form.MStartLbl.Text = first
                        form.MEndLbl.Text = last
                        Run(form, handler, form, Mouse())
                        ' Only the label the handler moves is checked. In AM, a start hour of 12
                        ' or 13 steps up to 00. In PM, start hour 14 steps down to 20, the end
                        ' hour of that row. The minutes wrap from 59 to 00 and from 00 to 59.
                        Assert.Equal(shown, CType(Member(form, label), Label).Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Language_MenuRelabels()
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        ' The Italian menu relabels the buttons and panel titles at once.
                        Run(form, "ItalianoMnu_Click")
                        Assert.Equal("Applica", form.ApplyMenuItem.Text)
                        Assert.Equal("Consenti Tutti", form.AllowAllLbl.Text)
                        Assert.Equal("Generale", CType(Field(form, "TitleLblText"), String())(0))
                        Run(form, "ApplyMenuItem_Click")
                        ' Apply saves the chosen language as "2", the value for which the
                        ' screener's notification shows Impostazioni.
                        Assert.Equal("2", Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Language", ""))
                    End Sub)
    End Sub

    <Theory>
    <InlineData(1033, "", "Apply")>
    <InlineData(1040, "", "Applica")>
    <InlineData(3082, "", "Aplicar")>
    <InlineData(1031, "", "Bewerben")>
    <InlineData(1036, "", "Appliquer")>
    <InlineData(1040, "EnglishMnu_Click", "Apply")>
    <InlineData(1033, "EspanolMnu_Click", "Aplicar")>
    <InlineData(1033, "DeutschMnu_Click", "Bewerben")>
    <InlineData(1033, "FrancaiseMnu_Click", "Appliquer")>
    <InlineData(1036, "DefaultMnu_Click", "Appliquer")>
    Public Sub Language_Columns(ByVal sysLang As Integer, ByVal menu As String, ByVal apply As String)
        Registry.SetValue("HKEY_LOCAL_MACHINE\MUI", "SysLang", sysLang)
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        ' Without a menu row, the labels follow SysLang. A language menu overrides
                        ' it, and DefaultMnu goes back to SysLang's choice: 1036 gives Appliquer.
                        If menu <> "" Then Run(form, menu)
                        Assert.Equal(apply, form.ApplyMenuItem.Text)
                    End Sub)
    End Sub

    <Fact>
    Public Sub Apply_SavesProfileAndAsksForReload()
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        form.BlackListBox.Items.AddRange({"3471234567", "021234"})
                        form.WhiteListBox.Items.Add("3339876543")
                        form.PatternListBox.Items.Add("0612")
                        Run(form, "BlockAllPic_Click")
                        Run(form, "ApplyMenuItem_Click")
                    End Sub)
        ' Apply asks the screener to reload by setting Update Config to 1, and marks the first run
        ' as done.
        Assert.Equal(1, Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Update Config", 0))
        Assert.Equal("False", Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "First Run", ""))
        Assert.Equal("True", Registry.GetValue(Profile & "Setting", "Block All", ""))
        ' Numbers are saved in list order as "Number i", so the second blacklist entry is Number
        ' 1.
        Assert.Equal("021234", Registry.GetValue(Profile & "BlackList", "Number 1", ""))
        Assert.Equal("3339876543", Registry.GetValue(Profile & "WhiteList", "Number 0", ""))
        Assert.Equal("0612", Registry.GetValue(Profile & "Pattern", "Number 0", ""))
    End Sub

    <Fact>
    Public Sub Apply_ShortenedListsLoadBackShort()
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        form.BlackListBox.Items.AddRange({"111", "222"})
                        form.PatternListBox.Items.AddRange({"0612", "0698"})
                        Run(form, "SaveConfig")
                        form.BlackListBox.Items.RemoveAt(1)
                        form.PatternListBox.Items.RemoveAt(0)
                        ' The second save has one item left in each list. It must not leave the
                        ' higher-numbered values from the first save behind.
                        Run(form, "SaveConfig")
                    End Sub)
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        ' A fresh start loads back only what the last save left: 111, and 0698,
                        ' which was moved to the first place.
                        Assert.Equal({"111"}, Items(form.BlackListBox))
                        Assert.Equal({"0698"}, Items(form.PatternListBox))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Exit_SavesThenQuits()
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        form.BlackListBox.Items.Add("3471234567")
                        ' Exit saves the profile before the form is disposed.
                        Run(form, "ExitMenuItem_Click")
                        Assert.True(form.IsDisposed)
                    End Sub)
        Assert.Equal("3471234567", Registry.GetValue(Profile & "BlackList", "Number 0", ""))
    End Sub

    ''' <summary>
    ''' The browser is a recorder that writes down the address it got: xdg-open hands an address to
    ''' the program named by BROWSER when no desktop is running.
    ''' </summary>
    <Fact>
    Public Sub About_LinksGoToTheBrowser()
        Dim browser As String = IO.Path.Combine(Home, "browser")
        Dim opened As String = IO.Path.Combine(Home, "opened")
        ' The recorder script writes its first argument to the opened file.
        IO.File.WriteAllText(browser, "#!/bin/sh" & vbLf & "echo ""$1"" > """ & opened & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x """ & browser & """").WaitForExit()
        ' Set on this process, so xdg-open started from it, and the browser it runs, inherit
        ' BROWSER.
        Environment.SetEnvironmentVariable("BROWSER", browser)
        OnOwnThread(Sub()
                        Dim form As Main_Settings = Started()
                        For Each link As String() In {New String() {"LinkSiteLbl_Click", "http://www.vendor.example/pagine"},
                            New String() {"LinkLabel1_Click", "https://www.paypal.com/cgi-bin/webscr?cmd=_donations&business=jdev%40mail%2eexample&lc=US&no_note=0&currency_code=EUR&bn=PP%2dDonationsBF%3abtn_donateCC_LG%2egif%3aNonHostedGuest"}}
                            ' The file is deleted first, so the wait below can only be met by this
                            ' click's address.
                            IO.File.Delete(opened)
                            Run(form, link(0))
                            ' The file counts only once it has text, since it can exist before
                            ' echo has written to it.
                            Assert.True(WaitFor(Function() IO.File.Exists(opened) AndAlso IO.File.ReadAllText(opened) <> ""))
                            ' The address must reach the browser unchanged, "&" and "%" included.
                            ' The Process shim passes it to xdg-open in double quotes.
                            Assert.Equal(link(1), IO.File.ReadAllText(opened).Trim())
                        Next
                    End Sub)
    End Sub

    <Theory>
    <InlineData("356938035643809")>
    <InlineData("")>
    Public Sub Identity_DecodedFromGeneralInfo(ByVal number As String)
        Environment.SetEnvironmentVariable("PHONE_IMEI", number)
        Environment.SetEnvironmentVariable("PHONE_IMSI", number)
        Try
            ' The same value, the empty string included, must come back from the IMEI reader and
            ' from both programs' IMSI readers.
            Assert.Equal(number, BlacklistSetting.Imei.getIMEIInfo())
            Assert.Equal(number, BlacklistSetting.ImsiNum.GetIMSINumber())
            Assert.Equal(number, Global.Blacklist.ImsiNum.GetIMSINumber())
        Finally
            Environment.SetEnvironmentVariable("PHONE_IMEI", Imei)
        End Try
    End Sub

End Class
