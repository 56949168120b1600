Imports Microsoft.Win32
Imports Microsoft.WindowsCE.Forms
Imports Screener = Blacklist.BlacklistMain

''' <summary>The call screener's jobs, through its own form, timer handler and notification.</summary>
Public Class ScreenerTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test case, so Reset runs before every test here, and
    ''' Dispose below runs after each one.
    ''' </summary>
    Public Sub New()
        Reset()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ends any settings program a test left running, matched by its command line through pkill
        ' -f. It waits for pkill to exit so that the next test, or the check at the end of the
        ' first-run test, sees no settings process still running.
        Diagnostics.Process.Start("pkill", "-f ""Blacklist Setting.exe""").WaitForExit()
    End Sub

    ''' <summary>The form as the program starts it: the default instance, loaded.</summary>
    Private Shared Function Started() As Screener
        ' The VB default instance of the form, the one the program's own startup uses. Show raises
        ' Load, so the form has read its configuration before the caller touches it.
        Dim form As Screener = Global.Blacklist.My.MyProject.Forms.BlacklistMain
        form.Show()
        Return form
    End Function

    Private Shared Sub Tick(ByVal form As Screener)
        ' The handler is called by name and on the test's thread. A test can then take exactly one
        ' timer step at the moment it chooses.
        Run(form, "ControlTimer_Tick")
    End Sub

    Private Shared Function SettingsRunning() As Boolean
        ' The name must match exactly, case included. ExeFile is the last path part of the .exe
        ' argument on the process's command line.
        Return OpenNETCF.ToolHelp.ProcessEntry.GetProcesses().Any(Function(running) running.ExeFile = "Blacklist Setting.exe")
    End Function

    <Fact>
    Public Sub Start_FirstRunHandsOverThenStaysHidden()
        ' Without First Run the screener treats this start as its first. The form ends up
        ' disposed, and the settings program is started in its place.
        Registry.LocalMachine.OpenSubKey("SOFTWARE\Blacklist", True).DeleteValue("First Run")
        OnOwnThread(Sub() Assert.True(Started().IsDisposed))
        ' The settings program starts as its own process, so the test waits for it to appear
        ' rather than checking once.
        Assert.True(WaitFor(AddressOf SettingsRunning))
        ' Called directly to kill the settings program started above. The assertion at the end of
        ' this test then proves the second start launches none.
        Dispose()
        ' Second start: First Run is "False" and the blacklist holds one number. The screener
        ' should stay hidden, show its notification with Settings and Exit buttons, and load the
        ' list.
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "First Run", "False")
        Registry.SetValue(Profile & "BlackList", "Number 0", "3471234567")
        OnOwnThread(Sub()
                        Dim form As Screener = Started()
                        Tick(form)
                        Assert.False(form.Visible)
                        Assert.True(form.NotifyIcn.Visible)
                        Assert.Contains("value='Settings'", form.NotifyIcn.Text)
                        Assert.Contains("value='Exit'", form.NotifyIcn.Text)
                        ' The loaded list is kept as one string with each number preceded by "|".
                        ' So a single entry 3471234567 gives "|3471234567".
                        Assert.Equal("|3471234567", Field(form, "_BlackListItems"))
                    End Sub)
        Assert.False(SettingsRunning())
    End Sub

    <Theory>
    <InlineData(1033, 0, "Settings")>
    <InlineData(1031, 0, "Einstellungen")>
    <InlineData(1031, 2, "Impostazioni")>
    Public Sub Start_NotificationInThePhonesLanguage(ByVal sysLang As Integer, ByVal language As Integer, ByVal label As String)
        Registry.SetValue("HKEY_LOCAL_MACHINE\MUI", "SysLang", sysLang)
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Language", language)
        ' The notification's Text holds its buttons as input tags, so value='label' finds the
        ' button's caption. The rows show that Language 0 follows SysLang (1033 Settings, 1031
        ' Einstellungen), while Language 2 gives Impostazioni whatever SysLang says.
        OnOwnThread(Sub() Assert.Contains("value='" & label & "'", Started().NotifyIcn.Text))
    End Sub

    ''' <summary>
    ''' The screener as its own process, rung from this one: each call from a blacklisted number is
    ''' ended, and a number that Apply writes with Update Config is screened without a restart.
    ''' </summary>
    <Fact>
    Public Sub Screening_RunningScreenerEndsEachCallAndReloads()
        Registry.SetValue(Profile & "Setting", "Allow All", "True")
        Registry.SetValue(Profile & "Setting", "Block Blacklist", "True")
        Registry.SetValue(Profile & "BlackList", "Number 0", "3471234567")
        ' Flush is given the three keys just written, before the screener is started. The screener
        ' runs as a separate process and reads the registry itself, not through this process.
        Flush("SOFTWARE\Blacklist", "SOFTWARE\Blacklist\" & Imsi & "\Setting", "SOFTWARE\Blacklist\" & Imsi & "\BlackList")
        Dim info As New ProcessStartInfo("mono", "Blacklist.exe") With {.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, .UseShellExecute = False, .RedirectStandardError = True}
        ' Mono keeps its registry under the home folder. Pointing the child's HOME at this
        ' process's personal folder makes both processes use the same registry.
        info.EnvironmentVariables("HOME") = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        Dim printed As New Text.StringBuilder
        ' One call: clear the captured output, ring from the number, then wait for the end-key
        ' press and release in the screener's error output. After that, hang up and pause.
        Dim ended As Func(Of String, Boolean) = Function(number)
                                                     ' ErrorDataReceived runs on another thread, so every
                                                     ' read and write of printed takes this lock.
                                                     SyncLock printed
                                                         printed.Clear()
                                                     End SyncLock
                                                     SetState("PhoneIncomingCallerNumber", number)
                                                     SetState("PhoneIncomingCall", 1)
                                                     Dim endKey As Boolean = WaitFor(Function()
                                                                                         SyncLock printed
                                                                                             ' The press line and the release line must be
                                                                                             ' adjacent. AppendLine ends each received line with
                                                                                             ' NewLine, which is how the two are joined here.
                                                                                             Return printed.ToString.Contains("keybd_event 115 0" & Environment.NewLine & "keybd_event 115 2")
                                                                                         End SyncLock
                                                                                     End Function, 200)
                                                     SetState("PhoneIncomingCall", 0)
                                                     ' The pause lets the screener see the call end
                                                     ' before the next ring, so each call is seen as a
                                                     ' new one.
                                                     Threading.Thread.Sleep(1000)
                                                     Return endKey
                                                 End Function
        Using screener As Diagnostics.Process = Diagnostics.Process.Start(info)
            AddHandler screener.ErrorDataReceived, Sub(sender, e)
                                                       SyncLock printed
                                                           printed.AppendLine(e.Data)
                                                       End SyncLock
                                                   End Sub
            screener.BeginErrorReadLine()
            ' Gives the screener time to start and load its configuration before the first ring.
            Threading.Thread.Sleep(8000)
            Try
                Assert.True(ended("+393471234567"))
                ' The same number a second time checks that every call is ended, not only the
                ' first. The caller's +39 form is matched against the stored 3471234567.
                Assert.True(ended("+393471234567"))
                Registry.SetValue(Profile & "BlackList", "Number 1", "3335550000")
                Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Update Config", 1)
                Flush("SOFTWARE\Blacklist\" & Imsi & "\BlackList", "SOFTWARE\Blacklist")
                ' 3335550000 was added only after the screener started. Ending this call shows
                ' that Update Config made the running screener reload.
                Assert.True(ended("+393335550000"))
            Finally
                ' In Finally, so the screener process is killed even when an assertion fails.
                screener.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Rows: the rules switched on, the caller's number and name, and the verdict; "Weekend" and
    ''' "Weekday" mean rejected only on such a day. The lists hold VIP 3471234567, blacklist
    ''' 3339876543 and code 0612; "Closed" puts both windows away from now.
    ''' </summary>
    <Theory>
    <InlineData("_AllowVip _BlockAll", "+393471234567", "Mario", "False")>
    <InlineData("_AllowVip _BlockAnonymous", "", "", "True")>
    <InlineData("_BlockList", "", "", "False")>
    <InlineData("_BlockAnonymous", "", "", "True")>
    <InlineData("_BlockUnknown", "0212345", "", "True")>
    <InlineData("_BlockUnknown", "0212345", "Mario", "False")>
    <InlineData("_BlockPattern", "0612345", "Mario", "True")>
    <InlineData("_BlockPattern", "0212345", "Mario", "False")>
    <InlineData("_BlockList", "+393339876543", "Mario", "True")>
    <InlineData("_BlockList", "3339870000", "Mario", "False")>
    <InlineData("_AllowAll _BlockAll", "0212345", "Mario", "False")>
    <InlineData("_BlockAll", "0212345", "Mario", "True")>
    <InlineData("_Scheduled _AllDays", "0212345", "Mario", "True")>
    <InlineData("_Scheduled _AllDays Closed", "0212345", "Mario", "False")>
    <InlineData("_Scheduled _WeekEnd", "0212345", "Mario", "Weekend")>
    <InlineData("_Scheduled _WorkingWeek", "0212345", "Mario", "Weekday")>
    <InlineData("_Scheduled _AllDays _CarKit CarKitPresent", "0212345", "Mario", "False")>
    Public Sub Screening_Rules(ByVal rules As String, ByVal number As String, ByVal name As String, ByVal verdict As String)
        SetState("PhoneIncomingCallerNumber", number)
        SetState("PhoneIncomingCallerName", name)
        Dim weekend As Boolean = Now.DayOfWeek = DayOfWeek.Saturday Or Now.DayOfWeek = DayOfWeek.Sunday
        ' Day-dependent rows are resolved against today. On a Saturday, "Weekend" expects True and
        ' "Weekday" expects False.
        Dim expected As Boolean = If(verdict = "Weekend", weekend, If(verdict = "Weekday", Not weekend, CBool(verdict)))
        OnOwnThread(Sub()
                        ' A new form that is never shown, so Load does not run. Every list, window
                        ' and rule is set directly on its fields instead.
                        Dim form As New Screener
                        SetField(form, "_WhiteListItems", "|3471234567")
                        SetField(form, "_BlackListItems", "|3339876543")
                        SetField(form, "_PatternListItems", "|0612")
                        SetField(form, "_MatchLength", 8)
                        ' Open rows use 00:00 to 23:59. "Closed" uses the half of the day that
                        ' excludes now: 13:00 to 23:59 before noon, 00:00 to 11:59 after.
                        Dim window As String() = If(Not rules.Contains("Closed"), {"00", "00", "23", "59"}, If(Now.Hour < 12, {"13", "00", "23", "59"}, {"00", "00", "11", "59"}))
                        SetField(form, "_AmTime", window)
                        SetField(form, "_PmTime", window)
                        For Each rule As String In rules.Split(" "c)
                            ' A token starting with "_" names a form field set to True. Any other
                            ' token except Closed is a phone state set to 1, such as
                            ' CarKitPresent.
                            If rule.StartsWith("_") Then SetField(form, rule, True) Else If rule <> "Closed" Then SetState(rule, 1)
                        Next
                        ' The rows show the matching: +393339876543 is taken as blacklisted
                        ' 3339876543, but 3339870000 is not.
                        Assert.Equal(expected, CBool(Run(form, "RejectCallFunction", number)))
                    End Sub)
    End Sub

    <Theory>
    <InlineData("0000", "2359", True)>
    <InlineData("2200", "2159", True)>
    <InlineData("now", "now", True)>
    <InlineData("later", "2359", False)>
    <InlineData("later", "earlier", False)>
    Public Sub Screening_TimeWindows(ByVal start As String, ByVal finish As String, ByVal inside As Boolean)
        Dim clock As Date = Now
        ' At hour 23, "later" would wrap to "0000"; at hour 0, "earlier" would wrap to "2359".
        ' Either would cross midnight, so the test does nothing in those hours.
        If clock.Hour = 0 Or clock.Hour = 23 Then Return
        ' At 14:37, now is "1437", later is "1500" and earlier is "1359". The last row then asks
        ' about a window from 1500 to 1359, and expects now to be outside it.
        Dim times As New Dictionary(Of String, String) From {{"now", clock.ToString("HHmm")}, {"later", clock.AddHours(1).ToString("HH00")}, {"earlier", clock.AddHours(-1).ToString("HH59")}}
        OnOwnThread(Sub()
                        Dim form As New Screener
                        ' Names found in the dictionary are replaced by their times; literal times
                        ' such as "2200" are passed as they are.
                        Assert.Equal(inside, CBool(Run(form, "TimeControl", If(times.ContainsKey(start), times(start), start), If(times.ContainsKey(finish), times(finish), finish))))
                    End Sub)
    End Sub

    <Fact>
    Public Sub MissedCalls_RejectedCallTakenOff()
        Registry.SetValue(Profile & "Setting", "Block All", "True")
        ' With Block All on, the missed-call count starts at 3.
        Registry.SetValue("HKEY_CURRENT_USER\System\State\Phone", "Missed Call Count", 3)
        OnOwnThread(Sub()
                        Dim form As Screener = Started()
                        SetState("PhoneIncomingCallerNumber", "0212345")
                        SetState("PhoneIncomingCall", 1)
                        Tick(form)
                        SetState("PhoneIncomingCall", 0)
                        ' Two ticks after the hang-up. The count is expected to end at 2, one
                        ' below where it started, so the rejected call is taken off.
                        Tick(form)
                        Tick(form)
                    End Sub)
        Assert.Equal(2, Registry.GetValue("HKEY_CURRENT_USER\System\State\Phone", "Missed Call Count", 0))
    End Sub

    <Fact>
    Public Sub RingTone_AlternateWhileScreeningOriginalOtherwise()
        Registry.SetValue("HKEY_CURRENT_USER\ControlPanel\Sounds\RingTone0", "Script", "m1w2")
        OnOwnThread(Sub()
                        Dim form As Screener = Started()
                        Tick(form)
                        ' With the starting settings, one tick replaces the ring script "m1w2"
                        ' with "v3w3apw3r".
                        Assert.Equal("v3w3apw3r", Registry.GetValue("HKEY_CURRENT_USER\ControlPanel\Sounds\RingTone0", "Script", ""))
                        Registry.SetValue(Profile & "Setting", "Allow All", "True")
                        ' Allow All and a reload request. The next tick should put back the
                        ' original script "m1w2" and set Ring Default to 0.
                        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Update Config", 1)
                        Tick(form)
                        Assert.Equal("m1w2", Registry.GetValue("HKEY_CURRENT_USER\ControlPanel\Sounds\RingTone0", "Script", ""))
                        Assert.Equal(0, Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Ring Default", 1))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Reload_OnUpdateConfig()
        OnOwnThread(Sub()
                        Dim form As Screener = Started()
                        Registry.SetValue(Profile & "BlackList", "Number 0", "3471234567")
                        Registry.SetValue(Profile & "Pattern", "Number 0", "0612")
                        ' The lists are written after the form has loaded, so only the reload on
                        ' the next tick can bring them in. The tick also sets Update Config back
                        ' to 0.
                        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Update Config", 1)
                        Tick(form)
                        Assert.Equal("|3471234567", Field(form, "_BlackListItems"))
                        Assert.Equal("|0612", Field(form, "_PatternListItems"))
                        Assert.Equal(0, Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Update Config", 1))
                        Registry.LocalMachine.OpenSubKey("SOFTWARE\Blacklist\" & Imsi & "\BlackList", True).DeleteValue("Number 0")
                        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Update Config", 1)
                        Tick(form)
                        ' After Number 0 is deleted and a reload is asked for, the list field is
                        ' empty, not left holding the old number.
                        Assert.Equal("", Field(form, "_BlackListItems"))
                    End Sub)
    End Sub

    <Fact>
    Public Sub Notification_SettingsStartsTheProgramExitRestoresAndQuits()
        OnOwnThread(Sub()
                        Dim form As Screener = Started()
                        Tick(form)
                        ' The private window field is the only way to reach the buttons. Each
                        ' button is named by the tag's name attribute: Setup for the Settings
                        ' button, and Exit.
                        Dim window As Form = CType(Field(form.NotifyIcn, "_window"), Form)
                        ' PerformClick raises ResponseSubmitted with the button's name, just as a
                        ' user's tap would.
                        CType(window.Controls.Find("Setup", True)(0), Button).PerformClick()
                        Assert.True(WaitFor(AddressOf SettingsRunning))
                        CType(window.Controls.Find("Exit", True)(0), Button).PerformClick()
                        Assert.True(form.IsDisposed)
                    End Sub)
        ' After Exit, the ring script is "apw3r", the value Tapi.Initialize lays down when the key
        ' has none. Ring Default is 0.
        Assert.Equal("apw3r", Registry.GetValue("HKEY_CURRENT_USER\ControlPanel\Sounds\RingTone0", "Script", ""))
        Assert.Equal(0, Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "Ring Default", 1))
    End Sub

    <Fact>
    Public Sub Radio_SwitchedOnAtFirstRun()
        Registry.LocalMachine.OpenSubKey("SOFTWARE\Blacklist", True).DeleteValue("First Run")
        SetState("PhoneRadioOff", 1)
        OnOwnThread(Sub() Started())
        ' The radio is off when the first run starts. A PhoneRadioOff of 0 afterwards is what
        ' lineSetEquipmentState writes for state 5, the full equipment state.
        Assert.Equal(0, Registry.GetValue("HKEY_CURRENT_USER\System\State", "PhoneRadioOff", 1))
    End Sub

End Class
