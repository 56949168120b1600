' Runs a hidden call-screening form that sits in the tray as a notification icon and rejects
' incoming calls by the rules saved in the registry for the current SIM. LoadConfig reads each
' setting and number list under HKLM\SOFTWARE\Blacklist\<IMSI> into fields, and joins each list
' into a "|"-separated string. A 1 ms timer does the rest of the work. On each tick it reloads the
' settings when the "Update Config" flag is set and swaps the ringtone script. While a call rings
' and is not answered, it runs RejectCallFunction. That function checks the VIP list, anonymous
' and unknown callers, prefixes, the blacklist, allow/block-all and the weekly schedule, in that
' order, and presses F4 to drop the call. After a rejected call ends, the timer takes one off the
' missed-call count.
Imports System.Configuration
Imports Microsoft.WindowsCE.Forms
Imports Microsoft.Win32
Imports Microsoft.WindowsMobile.Status
Imports System.Math
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Text
Imports OpenNETCF.Tapi
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class BlacklistMain

    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="LoadIcon")> _
    Private Shared Function LoadIcon(ByVal hInst As IntPtr, _
   ByVal IconName As String) As IntPtr
    End Function
    <System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint:="GetModuleHandle")> _
    Private Shared Function GetModuleHandle(ByVal lpModuleName As String) As IntPtr
    End Function
    ''' <summary>
    ''' keybd_event injects key events into the system input queue; SendKey uses it to press the
    ''' end-call key on a ringing call.
    ''' </summary>
    Private Declare Sub keybd_event Lib "coredll.dll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    Private Declare Sub ShowWindow Lib "coredll.dll" (ByVal hWnd As IntPtr, ByVal nCmdShow As Integer)
    Public RegValueOrig As String
    ''' <summary>
    ''' Path under HKEY_CURRENT_USER whose "Script" value the timer swaps between the saved original
    ''' ring script and a replacement.
    ''' </summary>
    Public RingKey As String = "ControlPanel\Sounds\RingTone0"
    Dim _TimeAm As String = Nothing
    Dim _TimePm As String = Nothing
    Dim _AmTime As String()
    Dim _PmTime As String()
    Dim _BlackListItems As String = ""
    Dim _WhiteListItems As String = ""
    Dim _PatternListItems As String = ""
    Dim _SmsBlockAddress As String
    Dim _RingScriptOriginal As String
    Dim _ShutdownPhone As String = Nothing
    Dim _WakeUpPhone As String = Nothing
    Dim _AutoShutdownPhoneTime As String = Nothing
    Dim _AreaCode As String
    Dim _ImsiNumber As String
    Dim _ImeiNumber As String = Imei.getIMEIInfo
    Dim _SubKeyApplication As String = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist"
    ''' <summary>
    ''' These paths are built when the form is constructed, while _ImsiNumber is still Nothing;
    ''' LoadConfig rebuilds them once the SIM number is known, so each SIM gets its own Setting,
    ''' WhiteList, BlackList, Pattern and Days keys.
    ''' </summary>
    Dim _SubKeySetting As String = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "Setting"
    Dim _SubKeyNumbersVip As String = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "WhiteList"
    Dim _SubKeyNumbersBlack As String = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "BlackList"
    Dim _SubKeyPatterns As String = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "Pattern"
    Dim _SubKeyDays As String = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "Days"
    Dim _SubKeyStatus As String = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist" & "\" & "Status"
    Dim _CurrentDayLock As Boolean
    ''' <summary>
    ''' Alternates on each tick during a ringing call, so RejectCallFunction runs on every other
    ''' tick rather than every tick.
    ''' </summary>
    Dim _RejectedCall As Boolean
    Dim _SwitchTest As Boolean
    Dim _CopyrightLabel As String
    Dim _AllowAll As Boolean
    Dim _AllowVip As Boolean
    Dim _Scheduled As Boolean
    Dim _BlockSms As Boolean
    Dim _BlockPattern As Boolean
    Dim _BlockAll As Boolean
    Dim _WorkingWeek As Boolean
    Dim _WeekEnd As Boolean
    Dim _AllDays As Boolean
    Dim _BlockList As Boolean
    Dim _BlackListSched As Boolean
    Dim _BlockAnonymous As Boolean
    ''' <summary>
    ''' Result of the last policy evaluation; the timer reads it after the call ends to decide
    ''' whether to adjust the missed-call count.
    ''' </summary>
    Dim _CallRejectByPolicy As Boolean
    Dim _BlackListSetRunning As Boolean
    Dim _ConfigStarted As Boolean
    Dim _CarKit As Boolean
    Dim _AutoShutdownPhone As Boolean
    Dim _ShutdownEnabled As Boolean
    Dim _Icon3d As Boolean
    Dim _PowerOnSwitched As Boolean
    Dim _PowerOffSwitched As Boolean
    Dim _BlockUnknown As Boolean
    Dim _PowerupPhoneOn As Boolean
    ''' <summary>
    ''' Localized fills indexes 0 to 2 with the Settings, Exit and Help captions in the chosen
    ''' language.
    ''' </summary>
    Dim _MessageText(10) As String
    Dim _StartTimeMin As Integer = Now.Minute
    Dim _StartTimeHour As Integer = Now.Hour
    ''' <summary>
    ''' Number of trailing digits compared by ControlVip and CheckBlacklist, taken from the phone's
    ''' CallIDMatch setting.
    ''' </summary>
    Dim _MatchLength As Integer = 0
    Dim _muiControl As Integer = 0
    Dim _Notify As Notification
    Dim _Tapi As Tapi
    Dim _TimeExec As Date = Format(Now, "HH:mm:ss")
    Private _pwrmgr As New PowerManager.PowerManager
    Private systemStateName As New StringBuilder(20)
    Private _powerState As PowerManager.PowerManager.SystemPowerStates
    Private nError As Int32
    Private Const KEYEVENTF_KEYPRESS As Integer = 0
    Private Const KEYEVENTF_KEYUP As Integer = 2

    ''' <summary>
    ''' Presses and releases the key, as the phone's hardware key would.
    ''' </summary>
    Private Sub SendKey(ByVal Key As Keys)
        ' Sends a key-down event (flag 0) and then a key-up event (flag 2); without the key-up
        ' event the key would stay logically pressed.
        keybd_event(CByte(Key), 0, KEYEVENTF_KEYPRESS, 0)
        keybd_event(CByte(Key), 0, KEYEVENTF_KEYUP, 0)
    End Sub

    ''' <summary>
    ''' Returns the first root entry flagged FileAttributes.Temporary, which Windows CE sets on
    ''' storage card folders. Returns Nothing when there is none.
    ''' </summary>
    Private Function SeekSD() As String
        On Error Resume Next
        Dim info As New DirectoryInfo("\")
        Dim infos As FileSystemInfo()
        infos = info.GetFileSystemInfos
        For Each current As FileSystemInfo In infos
            If (current.Attributes And FileAttributes.Temporary) = FileAttributes.Temporary Then
                Return current.FullName
            End If
        Next
        Return Nothing
    End Function

    Private Sub Blacklist_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        On Error Resume Next
        ' Application.Exit raises Closing again; unhooked first, the second call does not come back here.
        RemoveHandler Me.Closing, AddressOf Blacklist_Closing
        Application.Exit()
    End Sub

    Private Sub BlacklistMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Under On Error Resume Next, a missing Blacklist key makes this line fail and leaves
        ' RegValueOrig as Nothing; the timer later uses it as a default when reading the ring
        ' script.
        RegValueOrig = (Registry.LocalMachine.OpenSubKey("software", True).OpenSubKey("Blacklist", True).GetValue("Ringer Original", "").ToString)

        ' A zero-size form keeps the window out of sight before the first tick hides it.
        Me.Width = 0
        Me.Height = 0

        _CopyrightLabel = "JOHN SAMPLE"

        Call LoadConfig()
        ' An interval of 1 ms makes the timer poll call state as often as the message loop allows,
        ' so a ringing call is seen almost at once.
        ControlTimer.Enabled = True
        ControlTimer.Interval = 1
        Thread.CurrentThread.Priority = ThreadPriority.Highest
    End Sub

    Private Sub Localized(ByVal _mui As Integer)
        Dim Buffer As String()
        Dim _MuiValue As String
        Dim _ItemArray(4) As String
        Dim Counter As Integer
        Dim MUI As Integer = 1

        ' Column 1 of each caption row is the English default. The Select below maps the system
        ' language ID to a later column. For example, SysLang "1031" gives MUI 4, so row 0 yields
        ' "Einstellungen".
        _MuiValue = CStr(Registry.LocalMachine.OpenSubKey("MUI").GetValue("SysLang", ""))

        Select Case _MuiValue
            Case "1040"
                MUI = 2 '//Italiano
            Case "3082"
                MUI = 3 '//Spagnolo
            Case "1031"
                MUI = 4 '//Tedesco
            Case "1036"
                MUI = 5 '//Francese
        End Select

        ' A nonzero value from the "Language" setting overrides the system language; 0 keeps the
        ' detected one.
        If _mui <> 0 Then
            MUI = _mui
        End If
        _ItemArray(0) = "Settings|Settings|Impostazioni|Ajustes|Einstellungen|Paramètres"
        _ItemArray(1) = "Exit|Exit|Esci|Salir|Ausfahrt|Sortie"
        _ItemArray(2) = "Help|Help|Guida|Help|Help|Help"

        For Counter = 0 To 2
            Buffer = _ItemArray(Counter).Split("|")
            _MessageText(Counter) = Buffer(MUI)
        Next
    End Sub

    Public Sub LoadConfig()
        Dim _ArrayBuffer As String()
        Dim _CounterBuffer As Integer
        On Error Resume Next
        ' The icon is hidden while the settings reload and is shown again at the end of this
        ' method.
        NotifyIcn.Visible = False
        ' The three list strings are rebuilt by appending, so they must be emptied first or a
        ' reload would duplicate every entry.
        _BlackListItems = ""
        _WhiteListItems = ""
        _PatternListItems = ""

        _ImsiNumber = ImsiNum.GetIMSINumber
        _SubKeyApplication = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist"

        ' A readable IMSI is saved as "Current SIM". When the SIM cannot be read, for example with
        ' the radio off, the last saved IMSI is used instead.
        If _ImsiNumber.Length > 0 Then
            Registry.SetValue(_SubKeyApplication, "Current SIM", _ImsiNumber, RegistryValueKind.String)
        Else
            _ImsiNumber = Registry.GetValue(_SubKeyApplication, "Current SIM", "")
        End If

        If _ImsiNumber.Length = 0 Then

            MsgBox("error getting SIM Serial, multiprofile function disabled")

        End If

        _SubKeySetting = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "Setting"
        _SubKeyNumbersVip = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "WhiteList"
        _SubKeyNumbersBlack = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "BlackList"
        _SubKeyPatterns = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "Pattern"
        _SubKeyDays = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist\" & _ImsiNumber & "\" & "Days"
        _SubKeyStatus = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist" & "\" & "Status"

        ' "Ring Default" is stored as DWord 0 or 1 and converted to Boolean. On 0, the current
        ' RingTone0 script is captured and saved as the original before the flag is set to 1.
        ' Later loads then read the saved copy, not the replacement script the timer may have
        ' written.
        Dim _RingDefault As Boolean = Registry.GetValue(_SubKeyApplication, "Ring Default", "0")

        If Not _RingDefault Then 'original ring value solo alla prima iterazione

            _RingScriptOriginal = Registry.CurrentUser.OpenSubKey("ControlPanel", True).OpenSubKey("Sounds", True).OpenSubKey("RingTone0").GetValue("Script", "apw3r")
            Registry.SetValue(_SubKeyApplication, "RingTone0", _RingScriptOriginal, RegistryValueKind.String)

            Registry.SetValue(_SubKeyApplication, "Ring Default", "1", RegistryValueKind.DWord)

        Else

            If _RingDefault = True Then

                _RingScriptOriginal = Registry.GetValue(_SubKeyApplication, "RingTone0", "apw3r")

            End If

        End If

        Dim _IdSimFound As Boolean
        ' Looks for any subkey of HKLM\software whose name contains "Blacklist". Only when none is
        ' found are the application key and its per-SIM subkeys created.
        Dim SubKeyCounts As Integer = Registry.LocalMachine.OpenSubKey("software", True).GetSubKeyNames.Count
        _IdSimFound = False

        For _CounterBuffer = 0 To (SubKeyCounts - 1)

            Select Case Registry.LocalMachine.OpenSubKey("software").GetSubKeyNames.ElementAt(_CounterBuffer).Contains("Blacklist")
                Case True
                    _IdSimFound = True
                    Exit For
            End Select

        Next

        Select Case _IdSimFound

            Case False
                Registry.LocalMachine.OpenSubKey("SOFTWARE", True).CreateSubKey("Blacklist")
                Registry.LocalMachine.OpenSubKey("SOFTWARE", True).OpenSubKey("Blacklist", True).CreateSubKey(_ImsiNumber)
                Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("Blacklist", True).OpenSubKey(_ImsiNumber, True).CreateSubKey("Setting")
                Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("Blacklist", True).OpenSubKey(_ImsiNumber, True).CreateSubKey("Days")
                Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("Blacklist", True).OpenSubKey(_ImsiNumber, True).CreateSubKey("Pattern")
                Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("Blacklist", True).OpenSubKey(_ImsiNumber, True).CreateSubKey("WhiteList")
                Registry.LocalMachine.OpenSubKey("SOFTWARE").OpenSubKey("Blacklist", True).OpenSubKey(_ImsiNumber, True).CreateSubKey("BlackList")
        End Select

        ' "First Run" counts as true when the value is absent. In that case the radio is switched
        ' on if needed, the settings program is started, and the application is asked to exit.
        If Registry.GetValue(_SubKeyApplication, "First Run", "True") Then

            Dim p As New ProcessStartInfo("\windows\Blacklist Setting.exe", "")
            If SystemState.PhoneRadioOff = True Then
                PhoneControl(True)
            End If
            Process.Start(p)
            Application.Exit()

        End If

        If SystemState.PhoneRadioOff = True And _ImsiNumber.Length = 0 Then

            _ImsiNumber = Registry.GetValue(_SubKeyApplication, "Current SIM", "")

        ElseIf _ImsiNumber.Length > 0 Then
            Registry.SetValue(_SubKeyApplication, "Current SIM", _ImsiNumber, RegistryValueKind.String)
        End If

        ' Each time string holds start hour, start minute, end hour and end minute. For example,
        ' "08|00|13|00" becomes the window 0800 to 1300 when the parts are joined for TimeControl.
        _TimeAm = Registry.GetValue(_SubKeyDays, "PolicyTimeAm", "08|00|13|00")
        _TimePm = Registry.GetValue(_SubKeyDays, "PolicyTimePm", "16|00|20|00")

        _AutoShutdownPhone = Registry.GetValue(_SubKeySetting, "AutoShutdownPhone", "False")
        _AutoShutdownPhoneTime = Registry.GetValue(_SubKeySetting, "AutoShutdownPhoneTime", "22|00|07|00")

        ' With "22|00|07|00", _ShutdownPhone becomes "2200" and _WakeUpPhone becomes "0700".
        _ArrayBuffer = _AutoShutdownPhoneTime.Split("|")
        _ShutdownPhone = _ArrayBuffer(0) & _ArrayBuffer(1)
        _WakeUpPhone = _ArrayBuffer(2) & _ArrayBuffer(3)
        ' Settings are stored as the strings "True" or "False" and converted implicitly to
        ' Boolean; a missing value counts as False.
        _CarKit = Registry.GetValue(_SubKeySetting, "CarKit", "False")
        _AllowAll = Registry.GetValue(_SubKeySetting, "Allow All", "False")
        _AllowVip = Registry.GetValue(_SubKeySetting, "Allow Vip List", "False")
        _BlockAll = Registry.GetValue(_SubKeySetting, "Block All", "False")
        _BlockList = Registry.GetValue(_SubKeySetting, "Block Blacklist", "False")
        _BlockAnonymous = Registry.GetValue(_SubKeySetting, "Block Anonymous Calls", "False")
        _BlockSms = Registry.GetValue(_SubKeySetting, "Block Sms", "False")
        _BlockPattern = Registry.GetValue(_SubKeySetting, "Block Incoming Pattern", "False")
        _Scheduled = Registry.GetValue(_SubKeySetting, "Scheduled", "False")
        _BlackListSched = Registry.GetValue(_SubKeySetting, "BlackList Always Active", "False")
        _WeekEnd = Registry.GetValue(_SubKeyDays, "WeekEnd", "False")
        _WorkingWeek = Registry.GetValue(_SubKeyDays, "WorkingWeek", "False")
        _AllDays = Registry.GetValue(_SubKeyDays, "AllDays", "False")
        _AmTime = _TimeAm.Split("|")
        _PmTime = _TimePm.Split("|")
        _Icon3d = Registry.GetValue(_SubKeySetting, "Icon3d", "False")
        ' Falls back to 8 digits when the phone's CallIDMatch value is not set.
        _MatchLength = Registry.CurrentUser.OpenSubKey("ControlPanel").OpenSubKey("Phone").GetValue("CallIDMatch", 8)
        _AreaCode = Registry.GetValue(_SubKeySetting, "Area Code", "")
        _BlockUnknown = Registry.GetValue(_SubKeySetting, "Block Unknown", "False")

        If _Icon3d = False Then
            NotifyIcn.Icon = My.Resources.blackList2
        Else
            NotifyIcn.Icon = My.Resources.LS_UnknownCaller
        End If

        ' List entries are stored as values named "Number 0" to "Number n-1" and read by index up
        ' to ValueCount. Each entry is appended with a leading "|", so two entries "123" and "456"
        ' give "|123|456", and element 0 of the Split result is empty.
        If Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(_ImsiNumber).OpenSubKey("Blacklist").ValueCount > 0 Then

            For _CounterBuffer = 0 To Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(_ImsiNumber).OpenSubKey("Blacklist").ValueCount - 1

                _BlackListItems = _BlackListItems & "|" & Registry.GetValue(_SubKeyNumbersBlack, "Number " & _CounterBuffer, "")

            Next

        End If

        If Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(_ImsiNumber).OpenSubKey("Whitelist").ValueCount > 0 Then

            For _CounterBuffer = 0 To Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(_ImsiNumber).OpenSubKey("Whitelist").ValueCount - 1

                _WhiteListItems = _WhiteListItems & "|" & Registry.GetValue(_SubKeyNumbersVip, "Number " & _CounterBuffer, "")

            Next

        End If

        If Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(_ImsiNumber).OpenSubKey("Pattern").ValueCount > 0 Then

            For _CounterBuffer = 0 To Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(_ImsiNumber).OpenSubKey("Pattern").ValueCount - 1

                _PatternListItems = _PatternListItems & "|" & Registry.GetValue(_SubKeyPatterns, "Number " & _CounterBuffer, "")

            Next

        End If

        ' 0 means "follow the system language" in Localized.
        _muiControl = Registry.GetValue(_SubKeyApplication, "Language", "0")

        ' Clears the flag the timer polls, so the reload just done is not repeated on the next
        ' tick.
        Registry.SetValue(_SubKeyApplication, "Update Config", "0", RegistryValueKind.DWord)

        Registry.LocalMachine.Close()

        Localized(_muiControl)
        ' The balloon is HTML. Its buttons are named Setup and Exit, and
        ' NotifyIcn_ResponseSubmitted looks for those names in the response.
        NotifyIcn.Text = ConfigNotification()
        NotifyIcn.Caption = "Blacklist"
        NotifyIcn.Visible = True

        ControlTimer.Enabled = True

    End Sub

    Private Function ConfigNotification() As String
        On Error Resume Next
        Dim _Html As New StringBuilder

        _Html.Append("<html>" & "<body>")
        _Html.Append("<br>" & "<center>" & "<input type=button name='Setup' style='font-size: 12px; width: 125px; height: 30px' value='" & _MessageText(0) & "'>")
        _Html.Append("<input type=button name='Exit' style='font-size: 12px; width: 125px; height: 30px' value='" & _MessageText(1) & "'>" & "</br>" & "</center>")
        _Html.Append("</body>" & "</html>")
        Return _Html.ToString

    End Function

    ''' <summary>
    ''' Only the last _MatchLength digits are compared, and an entry matches if it contains them.
    ''' For "+393471234567" with a length of 8 the key is "71234567", which is found in
    ''' "3471234567". A shorter number is compared whole. An empty number, a hidden caller, is on no
    ''' list: any string contains the empty string, so it is not compared.
    ''' </summary>
    Private Function ControlVip(ByVal IncomingPhone As String) As Boolean

        Dim _ArrayBuffer As String()
        Dim _CounterBuffer As Integer
        ' The list string begins with "|", so the first element is empty; it can never contain a
        ' non-empty key, so the loop may start at 0.
        Dim _ItemArray As String = _WhiteListItems
        _ArrayBuffer = _ItemArray.Split("|")
        IncomingPhone = Microsoft.VisualBasic.Right(IncomingPhone, _MatchLength)
        If IncomingPhone.Length = 0 Then Return False

        For _CounterBuffer = 0 To _ArrayBuffer.Count - 1

            Select Case _ArrayBuffer(_CounterBuffer).Contains(IncomingPhone)

                Case True

                    Return True

            End Select

        Next

        Return False

    End Function

    ''' <summary>
    ''' Reads the caller number from SystemState instead of the argument. An empty number means the
    ''' caller is hidden; the call is then dropped with F4 and True is returned.
    ''' </summary>
    Private Function CheckAnonymous(ByVal IncomingPhone As String) As Boolean

        If SystemState.PhoneIncomingCallerNumber.Length = 0 Then

            SendKey(Keys.F4)
            Return True

        End If

        Return False

    End Function

    Private Function CheckUnknown(ByVal IncomingPhone As String) As Boolean

        ' A call that arrives with no caller name is dropped with F4.
        If SystemState.PhoneIncomingCallerName.Length = 0 Then

            SendKey(Keys.F4)
            Return True

        End If

        Return False

    End Function

    Private Function BlockPrefix(ByVal IncomingPhone As String) As Boolean

        Dim _CounterBuffer As Integer
        Dim _ItemArray As String = _PatternListItems
        Dim _ArrayBuffer As String() = _ItemArray.Split("|")
        Dim _BufferString As String = Nothing

        ' Element 0 of the joined list is always empty, so the codes start at 1.
        For _CounterBuffer = 1 To _ArrayBuffer.Count - 1

            ' Takes as many leading characters of the number as the pattern has. For pattern "+39"
            ' and number "+393471234567", Left gives "+39", which matches. A number shorter than
            ' the pattern never matches, because Left returns it whole.
            _BufferString = Microsoft.VisualBasic.Left(IncomingPhone, _ArrayBuffer(_CounterBuffer).Length)

            Select Case _BufferString

                Case _ArrayBuffer(_CounterBuffer)

                    SendKey(Keys.F4)
                    Return True

            End Select

        Next

        Return False

    End Function

    Private Function CheckBlacklist(ByVal IncomingPhone As String) As Boolean

        Dim _ArrayBuffer As String()
        Dim _CounterBuffer As Integer
        Dim _ItemArray As String = _BlackListItems
        Dim _valuebool As Boolean
        _ArrayBuffer = _ItemArray.Split("|")

        ' Uses the same trailing-digit rule as ControlVip. The difference is that the first entry
        ' containing the key drops the call with F4 before returning True.
        IncomingPhone = Microsoft.VisualBasic.Right(IncomingPhone, _MatchLength)
        If IncomingPhone.Length = 0 Then Return False

        For _CounterBuffer = 0 To _ArrayBuffer.Count - 1

            If _ArrayBuffer(_CounterBuffer).Contains(IncomingPhone) Then

                SendKey(Keys.F4)
                _valuebool = True
                Exit For

            End If

        Next
        Return _valuebool

    End Function

    ''' <summary>
    ''' Returns True when the call was rejected; the F4 press happens inside the check that matched.
    ''' The checks run in a fixed order. A VIP match returns False at once and overrides every rule
    ''' below. Anonymous, unknown, prefix and blacklist checks come next. Allow All stops before
    ''' Block All and the schedule are reached.
    ''' </summary>
    Private Function RejectCallFunction(ByVal IncomingPhone As String) As Boolean
        On Error Resume Next

        Dim _ValueBool As Boolean

        If _AllowVip Then

            _ValueBool = ControlVip(IncomingPhone)

            If _ValueBool Then

                ' Not True is False: the VIP caller is let through.
                Return Not _ValueBool

            End If

        End If

        If _BlockAnonymous Then

            _ValueBool = CheckAnonymous(IncomingPhone)

            If _ValueBool Then

                Return _ValueBool

            End If

        End If

        If _BlockUnknown Then

            _ValueBool = CheckUnknown(IncomingPhone)

            If _ValueBool Then

                Return _ValueBool

            End If

        End If

        If _BlockPattern Then

            _ValueBool = BlockPrefix(IncomingPhone)

            If _ValueBool Then

                Return _ValueBool

            End If
        End If

        If _BlockList Then

            _ValueBool = CheckBlacklist(IncomingPhone)

            If _ValueBool Then

                Return _ValueBool

            End If
        End If

        ' Allow All lets the call through only after the earlier checks have found nothing.
        If _AllowAll Then

            Return False

        End If

        If _BlockAll Then

            SendKey(Keys.F4)
            Return True

        End If

        ' This local hides the field of the same name, so each call starts with no day lock.
        Dim _CurrentDayLock As Boolean = False

        If _Scheduled Then

            ' With the car-kit option on, a car kit, Bluetooth hands-free audio or a headset lets
            ' every call through during the schedule.
            If _CarKit Then

                If SystemState.CarKitPresent Or SystemState.BluetoothStateHandsFreeAudio Or SystemState.HeadsetPresent Then

                    Return False

                End If

            End If

            ' Because of the Else chain, only one of WeekEnd, WorkingWeek and AllDays applies, in
            ' that priority. With WeekEnd set, a Monday call is never locked, even if AllDays is
            ' also set.
            If _WeekEnd = True Then

                If Now.DayOfWeek = (DayOfWeek.Saturday) Or Now.DayOfWeek = (DayOfWeek.Sunday) Then

                    ' The day is locked when the current time falls in either the AM window or,
                    ' failing that, the PM window.
                    _CurrentDayLock = TimeControl(_AmTime(0) & _AmTime(1), _AmTime(2) & _AmTime(3))

                    If _CurrentDayLock = False Then

                        _CurrentDayLock = TimeControl(_PmTime(0) & _PmTime(1), _PmTime(2) & _PmTime(3))

                    End If

                End If

            Else

                If _WorkingWeek = True Then

                    ' WorkingWeek excludes Saturday and Sunday.
                    If Now.DayOfWeek <> (DayOfWeek.Saturday) And Now.DayOfWeek <> (DayOfWeek.Sunday) Then

                        _CurrentDayLock = TimeControl(_AmTime(0) & _AmTime(1), _AmTime(2) & _AmTime(3))

                        If _CurrentDayLock = False Then

                            _CurrentDayLock = TimeControl(_PmTime(0) & _PmTime(1), _PmTime(2) & _PmTime(3))

                        End If
                    End If

                Else

                    If _AllDays = True Then

                        _CurrentDayLock = TimeControl(_AmTime(0) & _AmTime(1), _AmTime(2) & _AmTime(3))

                        If _CurrentDayLock = False Then

                            _CurrentDayLock = TimeControl(_PmTime(0) & _PmTime(1), _PmTime(2) & _PmTime(3))

                        End If
                    End If

                End If

            End If

            ' A locked day or time drops the call with F4 and reports it as rejected.
            If _CurrentDayLock = True Then

                SendKey(Keys.F4)

                Return True

            End If

        End If

        Return False

    End Function

    Private Function TimeControl(ByVal Time1 As String, ByVal Time2 As String) As Boolean
        On Error Resume Next
        Dim _AmTime, _PmTime As Integer
        Dim _CurrentTime As Integer
        _AmTime = Time1
        _PmTime = Time2
        ' The hour is not padded but the minute is. So 8:05 gives "805" (805), and 0:07 gives
        ' "007" (7). These compare correctly with start and end values such as "0800" (800).
        _CurrentTime = (Now.Hour.ToString & Now.Minute.ToString("00"))
        ' A start later than the end means the window crosses midnight. For 2200 to 0700, the time
        ' 2330 falls in 2200 to 2359 and 630 falls in 0 to 700, and both return True. The time
        ' 1200 matches neither range, jumps past Return True and ends with False.
        If _AmTime > _PmTime Then
            Select Case _CurrentTime
                Case _AmTime To 2359
                Case 0 To _PmTime
                Case Else
                    GoTo FailBlock
            End Select
            Return True
FailBlock:
        Else
            Select Case _CurrentTime
                ' For a normal window such as 800 to 1300, the ends are inclusive: 1300 matches
                ' and 1301 does not.
                Case _AmTime To _PmTime
                    Return True
            End Select
        End If
        Return False
    End Function

    Private Function ControlPhone(ByVal Hour As Integer, ByVal Minute As Integer) As Boolean

        Dim _TapiInstance As New Tapi
        Return False

    End Function

    Private Sub ControlTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlTimer.Tick
        On Error Resume Next
        ' The settings program is expected to set "Update Config" to 1; reading it on each tick is
        ' how a changed setting reaches this process.
        Dim _UpdateConfig As Boolean = Registry.GetValue(_SubKeyApplication, "Update Config", "0")
        Dim _MissedCalls As Integer = 0

        If Not Me.Visible = False Then

            Me.Visible = False

        End If

        If Not NotifyIcn.Visible Then

            NotifyIcn.Visible = True

        End If

        If _UpdateConfig Then

            Call LoadConfig()
            Registry.SetValue(_SubKeyApplication, "Update Config", "0", RegistryValueKind.DWord)

        End If

        If Not _UpdateConfig And _ConfigStarted Then

            _ConfigStarted = False

        End If

        ' When any blocking can apply, an original ring script is replaced and "Ring Default" is
        ' marked 1. Otherwise the replacement is put back to the saved original and the flag is
        ' reset to 0. Each branch writes only when the script is in the other state, so repeated
        ' ticks do not rewrite the registry.
        If Not _AllowAll Or _BlockAnonymous Then

            If Registry.GetValue("HKEY_CURRENT_USER\" & RingKey, "Script", "apw3r").ToString = _RingScriptOriginal Then

                Registry.SetValue("HKEY_CURRENT_USER\" & RingKey, "Script", "v3w3apw3r")
                Registry.SetValue(_SubKeyApplication, "Ring Default", "1", RegistryValueKind.DWord)

            End If

        Else

            If Registry.GetValue("HKEY_CURRENT_USER\" & RingKey, "Script", RegValueOrig).ToString = "v3w3apw3r" Then

                Registry.SetValue("HKEY_CURRENT_USER\" & RingKey, "Script", _RingScriptOriginal)
                Registry.SetValue(_SubKeyApplication, "Ring Default", "0", RegistryValueKind.DWord)

            End If

        End If

        If SystemState.PhoneIncomingCall Then

            ' An answered call is left alone.
            If SystemState.PhoneCallTalking Then

                Exit Sub

            Else

                ' The first tick of a ring evaluates the policy and sets _RejectedCall. The next
                ' tick only clears it, so evaluation alternates with idle ticks for as long as the
                ' call rings.
                If Not _RejectedCall Then

                    _RejectedCall = True
                    _CallRejectByPolicy = RejectCallFunction(SystemState.PhoneIncomingCallerNumber)

                Else

                    _RejectedCall = False

                End If

            End If

        Else

            ' Only after the call has ended is the missed call that a rejection leaves behind
            ' taken back. A count of 1 deletes the value, and a count of 3 becomes 2. The flag is
            ' then cleared so the adjustment happens once per rejected call.
            If _CallRejectByPolicy Then

                _MissedCalls = CInt(Val(Registry.CurrentUser.OpenSubKey("System", True).OpenSubKey("State", True).OpenSubKey("Phone", True).GetValue("Missed Call Count", "0")))

                Select Case _MissedCalls
                    Case 1

                        Registry.CurrentUser.OpenSubKey("System", True).OpenSubKey("State", True).OpenSubKey("Phone", True).DeleteValue("Missed Call Count")

                    Case Is > 1

                        Registry.CurrentUser.OpenSubKey("System", True).OpenSubKey("State", True).OpenSubKey("Phone", True).SetValue("Missed Call Count", CStr(_MissedCalls - 1), RegistryValueKind.DWord)

                End Select
                _CallRejectByPolicy = False
            End If
        End If
    End Sub

    Public Function PhoneControl(Optional ByVal Enable As Boolean = True) As Boolean
        Dim ctrlpolicy As Boolean
        Dim tapiInstance As New OpenNETCF.Tapi.Tapi()
        tapiInstance.Initialize()

        Dim devCaps As New OpenNETCF.Tapi.LINEDEVCAPS(1024)

        devCaps.Store()

        Dim apiVer As Integer = tapiInstance.NegotiateVersion(0)
        Dim returnvalue As Integer = OpenNETCF.Tapi.NativeTapi.lineGetDevCaps(tapiInstance.hLineApp, 0, apiVer, 0, devCaps.Data)

        Dim _Line As OpenNETCF.Tapi.Line = tapiInstance.CreateLine(0, OpenNETCF.Tapi.LINEMEDIAMODE.DATAMODEM, OpenNETCF.Tapi.LINECALLPRIVILEGE.OWNER)
        Dim _OperatorInfo As New LINEOPERATOR
        ' A VB array bound is the upper index, so this buffer holds SizeOf + 1 bytes.
        Dim _buffer As Byte() = New Byte(_OperatorInfo.SizeOf) {}
        returnvalue = CellTSP.lineGetCurrentOperator(_Line.hLine, _buffer)
        ByteCopy.ByteArrayToStruct(_buffer, _OperatorInfo)

        If Enable = False Then

            CellTSP.lineSetEquipmentState(_Line.hLine, 4)
            tapiInstance.Shutdown()
            ctrlpolicy = False

        ElseIf Enable = True Then

            CellTSP.lineSetEquipmentState(_Line.hLine, 5)
            CellTSP.lineRegister(_Line.hLine, 1, Nothing, 0)
            tapiInstance.Shutdown()
            ctrlpolicy = True

        End If

        Thread.Sleep(500)

        Return ctrlpolicy

    End Function

    Private Sub NotifyIcn_ResponseSubmitted(ByVal sender As Object, ByVal e As Microsoft.WindowsCE.Forms.ResponseSubmittedEventArgs) Handles NotifyIcn.ResponseSubmitted
        On Error Resume Next
        ' The response carries the name of the pressed button from the HTML that
        ' ConfigNotification builds.
        If e.Response.Contains("Setup") Then

            NotifyIcn.InitialDuration = 0

            Dim Info = New ProcessStartInfo()

            ' Only starts the settings program; any new settings reach this process through the
            ' "Update Config" flag that the timer polls.
            Info.FileName = "\windows\Blacklist Setting.exe"

            Process.Start(Info)


        ElseIf e.Response.Contains("Exit") Then

            ' Stopping the timer first keeps a tick from swapping the ring script again between
            ' the restore below and the exit.
            ControlTimer.Enabled = False
            NotifyIcn.InitialDuration = 0

            ' Restores the original ring script and resets the saved state, so the next LoadConfig
            ' captures the ring script that is current at that time.
            Registry.SetValue("HKEY_CURRENT_USER\" & RingKey, "Script", _RingScriptOriginal)
            Registry.SetValue(_SubKeyApplication, "Ring Default", "0", RegistryValueKind.DWord)
            Registry.SetValue(_SubKeyApplication, "RingTone0", "", RegistryValueKind.String)

            Application.Exit()

        End If

    End Sub

    Private Sub InitializePowerManager()
        Dim _Manager As New PowerManager.PowerManager()

    End Sub 'InitializePowerManager

    Private Sub OnPowerNotify(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim _pwrInfo As New PowerManager.PowerManager.PowerInfo

    End Sub 'OnPowerNotify

End Class
