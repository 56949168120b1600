' Persists the form's settings and its three number lists to the registry under a per-SIM key,
' Software\Blacklist\<IMSI> in HKEY_LOCAL_MACHINE, and holds small helpers for picture state and
' for writing shortcut files. SaveConfig first settles which SIM key to use and creates its subkey
' tree if absent. It then writes flags and |-joined time strings, replaces each list's stored
' values, and only then raises the Update Config flag. A wait panel with a timed progress bar
' follows, while the current panel is disabled.
Imports Microsoft.WindowsCE.Forms
Imports Microsoft.WindowsMobile.Status
Imports Microsoft.Win32
Imports System.IO
Partial Public Class Main_Settings
    Inherits System.Windows.Forms.Form

#Region "Function"
''' <summary>
''' Picks image 1 of CheckPicList for True and image 0 for False.
''' </summary>
Private Function ImageCheckChange(ByVal Obj As PictureBox, ByVal ValueVar As Boolean) As Drawing.Image
        Return CheckPicList.Images(If(ValueVar, 1, 0))
    End Function
    ''' <summary>
    ''' Resets all three radio pictures to image 0 and returns image 1, so assigning the result to
    ''' one of them leaves that one as the only picture showing image 1.
    ''' </summary>
    Private Function ImageRadioChange() As Drawing.Image
        AllowPic.Image = RadioBtnList.Images(0)
        BlockAllPic.Image = RadioBtnList.Images(0)
        ScheduledPic.Image = RadioBtnList.Images(0)
        Return RadioBtnList.Images(1)
    End Function

    ''' <summary>
    ''' Writes a one-line shortcut file of the form count#target, and FileMode.Create replaces any
    ''' file already at shortCut. Any exception makes it return False, including a null parameters
    ''' string reaching the Length calls.
    ''' </summary>
    Private Function CreateLink(ByVal destination As String, ByVal shortCut As String, _
    ByVal parameters As String) As Boolean
        Dim width1 As Integer
        Dim flgSpace As Boolean = False
        Dim s1 As FileStream
        Try
            destination = destination.Trim
            If destination.IndexOf(" ") > -1 Then flgSpace = True
            ' The count comes from the trimmed, unquoted destination. For \Windows\app.exe (16
            ' characters) and parameters -x (2 characters) it is 16 + 2 + 1 = 19, and the line
            ' written is 19#\Windows\app.exe -x.
            width1 = destination.Length + parameters.Length + 1
            Dim mystring1 As String = destination
            ' The quotes are added after width1 is computed, so they are not counted in it.
            If flgSpace = True Then mystring1 = """" & mystring1 & """"
            ' An empty parameters string adds nothing here, so no trailing space is written.
            If parameters <> Nothing And parameters.Length > 0 Then
                mystring1 += " " + parameters
            End If
            s1 = New FileStream(shortCut, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
            Dim sw1 As New StreamWriter(s1)
            sw1.WriteLine(width1.ToString & "#" & mystring1)
            sw1.Close()
            s1.Close()
        Catch
            Return False
        End Try
        Return True
    End Function
#End Region
#Region "Save Settings"
    ''' <summary>
    ''' Writes everything into the SIM's subtree and signals completion through Update Config. It
    ''' returns without writing anything when the radio is off and no Current SIM value is stored.
    ''' </summary>
    Private Sub SaveConfig()
        ' With Resume Next, any failing registry call is skipped and the remaining steps still
        ' run; a failure is reported before Update Config is set.
        On Error Resume Next
        ' With the radio off, the IMSI is read from the Current SIM value under the application
        ' key instead of using what ImsiNumber already holds.
        If SystemState.PhoneRadioOff = True Then
            ImsiNumber = CStr(Registry.GetValue(_SubKeyApplication, "Current SIM", ""))
            If ImsiNumber.Length = 0 Then
                MsgBox("I can't save setting. Please check if Radio of Telephony is on for saving", MsgBoxStyle.Critical, "Save error")
                Return
            End If
        End If
        ' If Software\Blacklist does not exist, this call fails and Resume Next skips it, so
        ' countnum stays 0 and the SIM tree is created below.
        Dim countnum As Integer = Registry.LocalMachine.OpenSubKey("software\Blacklist", True).GetSubKeyNames().Count
        Dim i, val As Integer
        Dim SimKeyFound As Boolean = False
        If AutoPower.Count = 0 Then
            For i = 0 To 3
                AutoPower(i) = "00"
            Next
        End If
        ' The four parts are joined with |, so 07, 30, 22 and 00 give 07|30|22|00. An empty first
        ' part leaves AutoPowerTime unchanged.
        If AutoPower(0).Length <> 0 Then
            AutoPowerTime = AutoPower(0) & "|" & AutoPower(1) & "|" & AutoPower(2) & "|" & AutoPower(3)
        End If
        For val = 0 To countnum - 1
            ' The tree counts as found only when this SIM has its own key under Blacklist.
            If Registry.LocalMachine.OpenSubKey("software\Blacklist").GetSubKeyNames(val) = ImsiNumber Then SimKeyFound = True : Exit For
        Next
        ' CreateSubKey returns an existing key rather than failing, so creating Blacklist again
        ' does no harm. The Blacklist, Whitelist and Pattern subkeys made here are the ones the
        ' deletion steps below open.
        If SimKeyFound = False Then
            Registry.LocalMachine.OpenSubKey("software", True).CreateSubKey("Blacklist")
            Registry.LocalMachine.OpenSubKey("software", True).OpenSubKey("Blacklist", True).CreateSubKey(ImsiNumber)
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("Setting")
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("Days")
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("Pattern")
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("WhiteList")
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("BlackList")
        End If
        ' Each time pair is stored as one |-joined string of its four AmTime or PmTime parts.
        PolicyTimeAm = AmTime(0) & "|" & AmTime(1) & "|" & AmTime(2) & "|" & AmTime(3)
        Registry.SetValue(_SubkeysDays, "PolicyTimeAm", PolicyTimeAm)
        PolicyTimePm = PmTime(0) & "|" & PmTime(1) & "|" & PmTime(2) & "|" & PmTime(3)
        Registry.SetValue(_SubkeysDays, "PolicyTimePm", PolicyTimePm)
        Registry.SetValue(_SubKeySetting, "Allow All", AllowAll) 'Key Allowall
        Registry.SetValue(_SubKeySetting, "Block All", BlockAll) 'Key Blockall
        Registry.SetValue(_SubKeySetting, "Allow Vip List", AllowVip) 'Key Allow Vip List
        Registry.SetValue(_SubKeySetting, "Block Blacklist", BlockList) 'Key Block Black List
        Registry.SetValue(_SubKeySetting, "Scheduled", Scheduled) 'Key Scheduled
        Registry.SetValue(_SubKeySetting, "Block Anonymous Calls", BlockAnonymous) 'Key Block Anonymous Calls
        Registry.SetValue(_SubKeySetting, "Block SMS", BlockSMS) 'Block SMS
        Registry.SetValue(_SubKeySetting, "Block Incoming Pattern", BlockPattern) 'Block Pattern
        Registry.SetValue(_SubKeySetting, "Start On Windows", StartOnStartup)
        Registry.SetValue(_SubKeySetting, "CarKit", CarKitEnabled)
        Registry.SetValue(_SubKeySetting, "AutoShutdownPhone", AutoPowerEnabled)
        Registry.SetValue(_SubKeySetting, "AutoShutdownPhoneTime", AutoPowerTime)
        Registry.SetValue(_SubKeySetting, "Icon3d", Icon3d)
        Registry.SetValue(_SubKeySetting, "Area Code", AreaCodeTxt.Text)
        Registry.SetValue(_SubKeySetting, "Block Unknown", BlockUnknown)
        ' Each save sets First Run to False.
        Registry.SetValue(_SubKeyApplication, "First Run", False) ' Key First Run
        Registry.SetValue(_SubkeysDays, "WeekEnd", WeekEnd) 'Key WeekEnd
        Registry.SetValue(_SubkeysDays, "WorkingWeek", WorkingWeek) ' Key Working Week
        Registry.SetValue(_SubkeysDays, "AllDays", AllDays) ' Key  All Days
        ' Language is stored as the string form of _muiControl, with an explicit String kind.
        Registry.SetValue(_SubKeyApplication, "Language", CStr(_muiControl), RegistryValueKind.String) 'Key Language
        ' Old entries are removed before rewriting, so a shorter list leaves no stale values: with
        ' 5 values stored and 3 items in the list, Number 3 and Number 4 would otherwise remain.
        ' Deletion expects the names Number 0 up to the count minus 1, and the For bound is read
        ' once, before any value is deleted.
        If Registry.LocalMachine.OpenSubKey("Software\Blacklist\" & ImsiNumber & "\Blacklist").ValueCount <> 0 Then
            For i = 0 To Registry.LocalMachine.OpenSubKey("Software\Blacklist\" & ImsiNumber & "\Blacklist").ValueCount - 1 'Delete numbers in Register If Save Numbers new
                Registry.LocalMachine.OpenSubKey("Software\Blacklist\" & ImsiNumber & "\Blacklist", True).DeleteValue("Number " & i.ToString) 'Delete before save
            Next
        End If
        If Registry.LocalMachine.OpenSubKey("Software\Blacklist\" & ImsiNumber & "\Whitelist").ValueCount <> 0 Then
            For i = 0 To Registry.LocalMachine.OpenSubKey("Software\Blacklist\" & ImsiNumber & "\Whitelist").ValueCount - 1 'Delete numbers in Register If Save Numbers new
                Registry.LocalMachine.OpenSubKey("Software\Blacklist\" & ImsiNumber & "\Whitelist", True).DeleteValue("Number " & i.ToString) 'Delete before save
            Next
        End If
        If Registry.LocalMachine.OpenSubKey("Software\Blacklist\" & ImsiNumber & "\Pattern").ValueCount <> 0 Then
            For i = 0 To Registry.LocalMachine.OpenSubKey("Software\Blacklist\" & ImsiNumber & "\Pattern").ValueCount - 1 'Delete numbers in Register If Save Numbers new
                Registry.LocalMachine.OpenSubKey("Software\Blacklist\" & ImsiNumber & "\Pattern", True).DeleteValue("Number " & i.ToString) 'Delete before save
            Next
        End If
        ' Items are written in list order, with item i stored as Number i, which is the naming the
        ' deletion loops above depend on.
        If BlackListBox.Items.Count <> 0 Then
            For i = 0 To BlackListBox.Items.Count - 1
                Registry.SetValue(_SubkeysNumbersBlack, "Number " & i.ToString, CStr(BlackListBox.Items.Item(i)))
            Next
        End If
        If WhiteListBox.Items.Count <> 0 Then
            For i = 0 To WhiteListBox.Items.Count - 1
                Registry.SetValue(_SubkeysNumbersVip, "Number " & i.ToString, CStr(WhiteListBox.Items.Item(i)))
            Next
        End If
        If PatternListBox.Items.Count <> 0 Then
            For i = 0 To PatternListBox.Items.Count - 1
                Registry.SetValue(_SubkeysPatterns, "Number " & i.ToString, CStr(PatternListBox.Items.Item(i)))
            Next
        End If
        ' Written after every setting and list value above, and only when none of them failed.
        If Err.Number <> 0 Then MsgBox("I can't save setting. " & Err.Description, MsgBoxStyle.Critical, "Save error") : Return
        ' The flag goes under Software\Blacklist itself, not under the SIM key, as a DWord of 1.
        Registry.LocalMachine.OpenSubKey("Software", True).OpenSubKey("Blacklist", True).SetValue("Update Config", "1", RegistryValueKind.DWord)
        WaitPanel.Visible = True
        CurrentPanel.Enabled = Not WaitPanel.Visible
        ' Not Enabled toggles each menu item, so the second pair of toggles after the loop
        ' restores whatever state the items had before.
        SaveMenuItem.Enabled = Not SaveMenuItem.Enabled
        ExitMenuItem.Enabled = Not ExitMenuItem.Enabled
        WaitPanel.BringToFront()
        ' The loop below sleeps on the UI thread, so the panel is painted now; otherwise it would
        ' not appear until the loop ends.
        Me.Refresh()
        ' 101 steps of 10 ms give roughly one second of progress display, and nothing else is done
        ' during it.
        For val = 0 To 100
            ProgressBar1.Value = val
            Threading.Thread.Sleep(10)
        Next val
        WaitPanel.Visible = False
        ProgressBar1.Value = 0
        CurrentPanel.Enabled = Not WaitPanel.Visible
        SaveMenuItem.Enabled = Not SaveMenuItem.Enabled
        ExitMenuItem.Enabled = Not ExitMenuItem.Enabled
    End Sub
#End Region
End Class
