' Loads the call-filtering settings for the SIM that is currently inserted, shows them in this
' settings form, and translates the form's text. The Load handler hides the form, checks the
' running processes, resets the "Update Config" flag, saves copies of the button images, then
' calls LoadConfig and SyncronizedObject before it sizes the panels and slides the form into view.
' LoadConfig gets the SIM identifier and builds every registry path under HKLM\SOFTWARE\Blacklist
' from it. It creates the tree when it is missing, fills the setting fields and list boxes, and
' then calls Localized with the saved language index. Localized reads a table of pipe-separated
' strings, with the tag key in column 0 and one language in each of columns 1 to 5. PhoneControl
' works alone through TAPI and the cellular provider.
#Region "Imports"

Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices
Imports BlacklistSetting.ImsiNum
Imports OpenNETCF.Phone

Imports OpenNETCF
Imports OpenNETCF.ToolHelp
Imports OpenNETCF.Tapi

#End Region

Partial Public Class Main_Settings
    Inherits System.Windows.Forms.Form


#Region "Functions"


    Public Sub LoadConfig()

        ' Any statement that fails is skipped and the method carries on, so a key or value that
        ' cannot be read leaves the matching field or control as it was instead of stopping the
        ' load.
        On Error Resume Next

        Dim i As Integer
        Dim FindSub As Boolean
        Dim FindIMSI As Boolean
        'Count number of subkeys into Software
        Dim SubCount As Integer = Registry.LocalMachine.OpenSubKey("software", True).GetSubKeyNames.Count
        FindSub = False
        FindIMSI = False

        ' The SIM identifier is the only part of the registry path that changes between profiles,
        ' so it must be known before any per-SIM path below is built.
        ImsiNumber = GetIMSINumber()

        _SubKeyApplication = Registry.LocalMachine.ToString & "\SOFTWARE\Blacklist"

        ' A SIM identifier that was read is saved as "Current SIM". When none can be read, the
        ' identifier saved last time is used, so the profile of the last known SIM is loaded.
        If ImsiNumber.Length > 0 Then
            Registry.SetValue(_SubKeyApplication, "Current SIM", ImsiNumber)
        Else
            ImsiNumber = CStr(Registry.GetValue(_SubKeyApplication, "Current SIM", Nothing))
        End If

        If ImsiNumber.Length = 0 Then MsgBox("Error getting SIM Serial, Multiprofile function disabled")

        ' Each path is a full key name for Registry.GetValue/SetValue, such as
        ' HKEY_LOCAL_MACHINE\software\Blacklist\<IMSI>\Setting. Status is the only one not tied to
        ' the SIM.
        _SubKeySetting = Registry.LocalMachine.ToString & "\software\Blacklist\" & ImsiNumber & "\Setting"
        _SubkeysNumbersVip = Registry.LocalMachine.ToString & "\software\Blacklist\" & ImsiNumber & "\WhiteList"
        _SubkeysNumbersBlack = Registry.LocalMachine.ToString & "\software\Blacklist\" & ImsiNumber & "\BlackList"
        _SubkeysPatterns = Registry.LocalMachine.ToString & "\software\Blacklist\" & ImsiNumber & "\Pattern"
        _SubkeysDays = Registry.LocalMachine.ToString & "\software\Blacklist\" & ImsiNumber & "\Days"
        _SubkeysStatus = Registry.LocalMachine.ToString & "\software\Blacklist\Status"

        ' The match is a substring test, so any subkey of software whose name contains "Blacklist"
        ' sets FindSub.
        For i = 0 To SubCount - 1
            If Registry.LocalMachine.OpenSubKey("software").GetSubKeyNames(i).Contains("Blacklist") Then
                FindSub = True
                Exit For
            End If
        Next

        ' Check if we have at least one subkey in Blacklist 
        If Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist").SubKeyCount <> 0 Then
            ' Count the imsi into Blacklist 
            SubCount = Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist").GetSubKeyNames.Count
            For i = 0 To SubCount - 1
                ' The substring test also counts a SIM key whose name only contains the current
                ' identifier.
                If Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist").GetSubKeyNames(i).Contains(ImsiNumber) Then
                    FindIMSI = True
                End If
            Next
        End If
        ' The tree is built when no matching subkey or no key for this SIM was found. Each parent
        ' key is created before its children.
        If FindSub = False Or FindIMSI = False Then
            ' CreateSubKey opens a key that already exists, so running this block on a partly
            ' built tree only adds the missing keys and keeps their values.
            Registry.LocalMachine.OpenSubKey("software", True).CreateSubKey("Blacklist")
            Registry.LocalMachine.OpenSubKey("software", True).OpenSubKey("Blacklist", True).CreateSubKey(ImsiNumber)
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("Setting")
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("Days")
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("Pattern")
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("WhiteList")
            Registry.LocalMachine.OpenSubKey("software").OpenSubKey("Blacklist", True).OpenSubKey(ImsiNumber, True).CreateSubKey("BlackList")
            Registry.LocalMachine.OpenSubKey("software", True).OpenSubKey("Blacklist", True).CreateSubKey("Status")
        End If

        ' Registry.GetValue returns Nothing, not the default, when the whole key is missing, which
        ' is why the Nothing check follows. The format is start hour|start minute|end hour|end
        ' minute, so "08|00|13|00" means 08:00 to 13:00.
        PolicyTimeAm = CStr(Registry.GetValue(_SubkeysDays, "PolicyTimeAm", "08|00|13|00"))
        If PolicyTimeAm Is Nothing Then PolicyTimeAm = "08|00|13|00"
        PolicyTimePm = CStr(Registry.GetValue(_SubkeysDays, "PolicyTimePm", "16|00|20|00"))
        If PolicyTimePm Is Nothing Then PolicyTimePm = "16|00|20|00"

        ' The values are stored as the strings "True" or "False", which CBool converts. A missing
        ' key gives Nothing, which converts to False.
        AllowAll = CBool(Registry.GetValue(_SubKeySetting, "Allow All", "True"))
        BlockAll = CBool(Registry.GetValue(_SubKeySetting, "Block All", "False"))
        AllowVip = CBool(Registry.GetValue(_SubKeySetting, "Allow Vip List", "False"))
        BlockList = CBool(Registry.GetValue(_SubKeySetting, "Block Blacklist", "False"))
        Scheduled = CBool(Registry.GetValue(_SubKeySetting, "Scheduled", "False"))
        BlockAnonymous = CBool(Registry.GetValue(_SubKeySetting, "Block Anonymous Calls", "False"))
        BlockSMS = CBool(Registry.GetValue(_SubKeySetting, "Block SMS", "False"))
        BlockPattern = CBool(Registry.GetValue(_SubKeySetting, "Block Incoming Pattern", "False"))
        CarKitEnabled = CBool(Registry.GetValue(_SubKeySetting, "CarKit", "False"))
        AutoPowerEnabled = CBool(Registry.GetValue(_SubKeySetting, "AutoShutdownPhone", "False"))
        AutoPowerTime = CStr(Registry.GetValue(_SubKeySetting, "AutoShutdownPhoneTime", "22|00|07|00"))
        ' AutoPowerTime uses the same four-part hour|minute|hour|minute format, so "22|00|07|00"
        ' splits into {"22","00","07","00"}.
        AutoPower = AutoPowerTime.Split("|")
        Icon3d = CBool(Registry.GetValue(_SubKeySetting, "Icon3d", "False"))
        AreaCode = CStr(Registry.GetValue(_SubKeySetting, "Area Code", "+39"))
        BlockUnknown = CBool(Registry.GetValue(_SubKeySetting, "Block Unknown", "False"))

        ' Start at boot is not stored in the registry. It is true exactly when a Blacklist.lnk
        ' shortcut exists in the Startup folder.
        If File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Startup) & "\Blacklist.lnk") = True Then
            StartOnStartup = True
        Else
            StartOnStartup = False
        End If

        ' Each check picture is given the image that ImageCheckChange returns for its own flag.
        WindowsStartPic.Image = ImageCheckChange(WindowsStartPic, StartOnStartup)
        AllowVipPic.Image = ImageCheckChange(AllowVipPic, AllowVip)
        AlwaysBlacklistPic.Image = ImageCheckChange(AlwaysBlacklistPic, BlockList)
        CarKitBtnPic.Image = ImageCheckChange(CarKitBtnPic, CarKitEnabled)
        BlockAnonymousBtnPic.Image = ImageCheckChange(BlockAnonymousBtnPic, BlockAnonymous)
        BlockPrefixPic.Image = ImageCheckChange(BlockPrefixPic, BlockPattern)
        AutoPowerBtnPic.Image = ImageCheckChange(AutoPowerBtnPic, AutoPowerEnabled)
        ColorizedIcon.Image = ImageCheckChange(ColorizedIcon, Icon3d)
        BlockUnknownBtnPic.Image = ImageCheckChange(BlockUnknownBtnPic, BlockUnknown)
        WeekEnd = CBool(Registry.GetValue(_SubkeysDays, "WeekEnd", "False"))
        WorkingWeek = CBool(Registry.GetValue(_SubkeysDays, "WorkingWeek", "False"))
        AllDays = CBool(Registry.GetValue(_SubkeysDays, "AllDays", "False"))
        OneDay = CBool(Registry.GetValue(_SubkeysDays, "SingleDay", "False"))

        ' SingleDay plays no part here. When none of the three day ranges is set, all days are
        ' used.
        If WeekEnd = False And WorkingWeek = False And AllDays = False Then
            AllDays = True
        End If

        ' Only one radio picture is set, chosen in the order AllowAll, BlockAll, Scheduled. Block
        ' Blacklist has no radio picture of its own.
        If AllowAll = True Then
            AllowPic.Image = ImageRadioChange()
        ElseIf BlockAll = True Then
            BlockAllPic.Image = ImageRadioChange()
        ElseIf Scheduled = True Then
            ScheduledPic.Image = ImageRadioChange()

        End If

        ' This fallback changes only the field. The radio picture chosen above is left as it was.
        If AllowAll = False And BlockAll = False And BlockList = False And Scheduled = False Then
            AllowAll = True
        End If

        ' The pm range is split here too, but only the am parts are shown on the time labels at
        ' the end of LoadConfig.
        AmTime = PolicyTimeAm.Split("|")
        PmTime = PolicyTimePm.Split("|")

        ' The form is made visible here, before the lists are filled.
        Visible = True
        ' Check if there are values in  _SubKeyBlack 
        If Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(ImsiNumber).OpenSubKey("Blacklist").ValueCount > 0 Then
            ' Chek the numbers in blacklist
            For i = 0 To Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(ImsiNumber).OpenSubKey("Blacklist").ValueCount - 1
                ' Values are read by name as "Number 0" up to "Number n-1", where n is the value
                ' count, so the numbering must start at 0 with no gaps. With Number 0 and Number 2
                ' stored, the count is 2, Number 1 is read as "" and Number 2 is never read.
                BlackListBox.Items.Add(Registry.GetValue(_SubkeysNumbersBlack, "Number " & i, ""))
                ' Each entry adds a leading separator, so numbers 123 and 456 give "|123|456" when
                ' the field starts out empty.
                BlackListValue = BlackListValue & "|" & CStr(Registry.GetValue(_SubkeysNumbersBlack, "Number " & i, ""))
            Next
        End If

        If Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(ImsiNumber).OpenSubKey("Whitelist").ValueCount > 0 Then
            ' Check the numbers in Vip list 
            For i = 0 To Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(ImsiNumber).OpenSubKey("Whitelist").ValueCount - 1
                ' The Vip list is read the same way as the blacklist, from the WhiteList key, and
                ' the registry ignores the difference in letter case.
                WhiteListBox.Items.Add(Registry.GetValue(_SubkeysNumbersVip, "Number " & i, ""))
                WhiteListValue = WhiteListValue & "|" & CStr(Registry.GetValue(_SubkeysNumbersVip, "Number " & i, ""))
            Next
        End If

        If Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(ImsiNumber).OpenSubKey("Pattern").ValueCount > 0 Then
            ' Check the patterns list 
            For i = 0 To Registry.LocalMachine.OpenSubKey("Software").OpenSubKey("Blacklist").OpenSubKey(ImsiNumber).OpenSubKey("Pattern").ValueCount - 1
                ' Patterns use the same "Number i" value names as the number lists.
                PatternListBox.Items.Add(Registry.GetValue(_SubkeysPatterns, "Number " & i, ""))
                PatternListValue = PatternListValue & "|" & CStr(Registry.GetValue(_SubkeysPatterns, "Number " & i, ""))
            Next
        End If

        AreaCodeTxt.Text = AreaCode

        ' The saved index chooses both the checked menu item and the language column: 0 follows
        ' the system language, and 1 to 5 are English, Italian, Spanish, German and French.
        _muiControl = CInt(Registry.GetValue(_SubKeyApplication, "Language", "0"))

        DefaultMnu.Checked = False
        ItalianoMnu.Checked = False
        EnglishMnu.Checked = False
        EspanolMnu.Checked = False
        FrancaiseMnu.Checked = False
        DeutschMnu.Checked = False

        Select Case _muiControl
            Case 0 : DefaultMnu.Checked = True
            Case 1 : EnglishMnu.Checked = True
            Case 2 : ItalianoMnu.Checked = True
            Case 3 : EspanolMnu.Checked = True
            Case 4 : DeutschMnu.Checked = True
            Case 5 : FrancaiseMnu.Checked = True

        End Select

        ' This second call runs after the form-load call to Localized, so a saved language
        ' replaces the automatic one.
        Localized(_muiControl)

        ' Only the am range is shown on the labels, in the order start hour, start minute, end
        ' hour, end minute.
        HStartLbl.Text = AmTime(0)
        MStartLbl.Text = AmTime(1)
        HEndLbl.Text = AmTime(2)
        MEndLbl.Text = AmTime(3)

    End Sub

    ''' <summary>
    ''' Lists the entries in the root folder and returns the full name of the first one with the
    ''' Temporary attribute. It returns Nothing if there is none.
    ''' </summary>
    Private Function SeekSD() As String

        On Error Resume Next

        Dim di As New IO.DirectoryInfo("\")
        Dim DirOrFiles As System.IO.FileSystemInfo() = di.GetFileSystemInfos()
        Dim SdFolder As System.IO.FileSystemInfo

        For Each SdFolder In DirOrFiles
            If (SdFolder.Attributes And FileAttributes.Temporary) = FileAttributes.Temporary Then
                Return SdFolder.FullName
            End If
        Next

        Return Nothing
    End Function

    Public Function PhoneControl(Optional ByVal Enable As Boolean = True) As Boolean

        Dim theTapi As New Tapi()
        theTapi.Initialize()

        Dim linedevCaps As New LINEDEVCAPS(1024)
        linedevCaps.Store()

        Dim dwVersion As Integer = 0
        Dim Result As Integer
        Dim Resulting As Integer
        Dim buff() As Byte

        ' The version negotiated for device 0 is the one passed to lineGetDevCaps.
        dwVersion = theTapi.NegotiateVersion(0)
        Result = NativeTapi.lineGetDevCaps(theTapi.hLineApp, 0, dwVersion, 0, linedevCaps.Data)
        Dim theOperatorLine As Line = theTapi.CreateLine(0, LINEMEDIAMODE.DATAMODEM, LINECALLPRIVILEGE.OWNER)

        Dim currentOper As New LINEOPERATOR
        ReDim buff(currentOper.SizeOf)
        Result = CellTSP.lineGetCurrentOperator(theOperatorLine.hLine, buff)

        ByteCopy.ByteArrayToStruct(buff, currentOper)

        If Enable = False Then
            CellTSP.lineSetEquipmentState(theOperatorLine.hLine, 4)
            Resulting = 0
        ElseIf Enable = True Then
            CellTSP.lineSetEquipmentState(theOperatorLine.hLine, 5)
            Resulting = 1

        End If


        ' TAPI is shut down after the equipment state has been set, since the line opened above
        ' belongs to this Tapi instance.
        theTapi.Shutdown()


        Return CBool(Resulting)
    End Function


#End Region


    ''' <summary>
    ''' The form stays hidden while everything is loaded and translated, and it is shown only by the
    ''' slide animation at the end.
    ''' </summary>
    Private Sub Main_Settings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        Me.Hide()
        ' The first call uses index 0, so the text follows the system language until LoadConfig
        ' applies the saved choice.
        Localized()
        Cursor.Current = Cursors.WaitCursor
        Cursor.Show()

        Me.AreaCodeTxt.TextAlign = HorizontalAlignment.Right

        Dim i As Integer = 0

        ' GetProcesses takes a new snapshot on each pass. The loop has no Exit For, so the rest of
        ' the entries are still checked after a match.
        For i = 0 To ProcessEntry.GetProcesses.Count - 1
            If ProcessEntry.GetProcesses.ElementAt(i).ExeFile.Contains("Blacklist Settings.exe") Then

                Application.Exit()
            End If
        Next

        ' The flag is reset before LoadConfig can create the Blacklist key, so on the very first
        ' run this write fails and is skipped.
        Registry.LocalMachine.OpenSubKey("Software", True).OpenSubKey("Blacklist", True).SetValue("Update Config", "0", RegistryValueKind.DWord)

        BackPic.Image = ImagesControlList.Images(2)

        ' Copies of the button images are kept before BlackListBtnPic is switched to the pressed
        ' image, so each button can be put back to its normal look later.
        ButtonImageUp = New Bitmap(BlackListBtnPic.Image)
        CanditateImageUp = New Bitmap(CandidateAddBtnPic.Image)
        ContactAddImageUp = New Bitmap(ContactAddBtnPic.Image)
        DelBtnImage = New Bitmap(DelBtnPic.Image)

        BlackListBtnPic.Image = DownButton.Image
        BlackListBox.Visible = True

        ' LoadConfig must run before SyncronizedObject, since it fills the fields and lists that
        ' the rest of the form reads.
        LoadConfig()

        SyncronizedObject()

        ' Every panel is made as tall as the form. Only the main panel is left visible, and the
        ' info panel is placed on top.
        GeneralPanel.Height = Me.Height
        OptionsPanel.Height = Me.Height
        ListPanel.Height = Me.Height
        ScheduledPanel.Height = Me.Height

        MainPanel.Left = 0
        OptionsPanel.Visible = False
        ListPanel.Visible = False
        ScheduledPanel.Visible = False

        InfoAndDonatePanel.Height = Me.Height

        InfoAndDonatePanel.BringToFront()

        PMPic.Image = HeadButton.Images(0)
        AMPic.Image = HeadButton.Images(1)

        Cursor.Current = Cursors.Default

        Cursor.Hide()

        ' The form slides in upward over 1000 ms. Show then makes sure it ends up visible.
        AnimateWindow(Me.Handle, 1000, AnimateWindowFlags.AW_VER_NEGATIVE Or AnimateWindowFlags.AW_SLIDE)

        Me.Show()

    End Sub

    ''' <summary>
    ''' Translates the form's text using a table of strings that has one column for each language.
    ''' </summary>
    Private Sub Localized(Optional ByVal MuiIndex As Int32 = 0)

        Dim i As Int32
        Dim LocalizedString() As String
        Dim ObjText() As String
        ' SysLang holds a Windows language ID. When MuiIndex is 0, IDs 1040, 3082, 1031 and 1036
        ' choose columns 2 to 5, and any other ID falls back to column 1.
        Dim SystemLang As String = CStr(Registry.LocalMachine.OpenSubKey("MUI").GetValue("SysLang", ""))

        If MuiIndex = 0 Then
            Select Case SystemLang
                Case "1040"
                    MuiIndex = 2
                Case "3082"
                    MuiIndex = 3
                Case "1031"
                    MuiIndex = 4
                Case "1036"
                    MuiIndex = 5
                Case Else
                    MuiIndex = 1
            End Select
        End If

        ' The array has 51 slots, but only 0 to 37 are filled and read.
        ReDim LocalizedString(50)

        LocalizedString(0) = "General|General|Generale|Perfil|Profil|Profil"
        LocalizedString(1) = "Options|Options|Opzioni|Opciones|Optionen|Options"
        LocalizedString(2) = "Lists|Lists|Lista|Listas|Listen|Liste"
        LocalizedString(3) = "Scheduled|Scheduled|Fasce Orarie|Programado|Scheduled|Ligne"
        LocalizedString(4) = "About|About|About|About|About|About"
        'Category for the master forms Main_Settings
        LocalizedString(5) = "Allow All|Allow All|Consenti Tutti|Deje Todos|Allow All|Autoriser Tout"
        LocalizedString(6) = "Reject All|Reject All|Blocca Tutti|Rechazar Todos|Alle Ablehnen|Refuser Tout"
        LocalizedString(7) = "Reject Blacklist|Reject Blacklist|Rifiuta Blacklist|Rechazar Blacklist|Ablehnen Blacklist|Rejeter la Blacklist"
        LocalizedString(8) = "Enable Scheduled|Enable Scheduled|Abilita Fasce Orarie|Habilitar Programado|Scheduled Enable|Activer Ligne"
        LocalizedString(9) = "Block Unknown Calls|Reject Unknown|Rifiuta Sconosciuti|Recharzar desconocido|Ablehnen unbekannt|Rejeter inconnue"
        LocalizedString(10) = "Block Anonymous Calls|Reject Anonymous|Rifiuta Anonime|Rechazar Anónimo|Ablehnen Anonym|Rejeter Anonyme"
        LocalizedString(11) = "Block Area Codes|Reject Codes|Rifiuta Prefissi|Rechazar Códigos|Ablehnen Codes|Rejeter Codes"
        LocalizedString(12) = "Allow VIP List|Allow VIP List|Consenti Lista VIP|Permitir Lista VIP|Erlaube VIP-Liste|Autoriser VIP-Liste"
        LocalizedString(13) = "BootStart|Start on Boot|Avvia Automaticamente|Inicio en Windows Mobile|auf Windows Mobile Start|Démarrer sous Windows Mobile"

        LocalizedString(14) = "Blacklist|Blacklist|Blacklist|Blacklist|Blacklist|Blacklist"

        LocalizedString(15) = "Allow Call with CarKit or BT|Allow Call with Handsfree|Consenti Chiamate con Vivavoce|Permitir llamadas con Manos Libres|Lassen Call mit Freisprech|Permettez-Call avec Mains Libres"
        LocalizedString(16) = "Use Color Icon Notification|Use Color Icon Notification|Usa Icona Notifica Colorata|Utilice el color icono de notificación|Verwenden Color Icon Notification|Notification Utilisez Icône de couleur"
        LocalizedString(17) = "Vip List|VIP List|Lista VIP|Lista VIP|VIP-Liste|Liste-VIP"
        LocalizedString(18) = "Codes List|Codes|Prefissi|Códigos|Codes|Codes"
        LocalizedString(19) = "MO-SU|MO-SU|LU-DO|LU-DO|MO-SO|LU-DI"
        LocalizedString(20) = "MO-FR|MO-FR|LU-VE|LU-VI|MO-FR|LU-VE"
        LocalizedString(21) = "SA-SU|SA-SU|SA-DO|SA-DO|SA-SO|SA-DI"
        LocalizedString(22) = "Start|Start|Inizio|Inicio|Start|Démarrer"
        LocalizedString(23) = "End|End|Fine|Fin|End|Fin"
        LocalizedString(24) = "Hour|Hour|Ore|Hora|Hour|Heure"
        LocalizedString(25) = "Min|Min|Min|Min|Min|Min"
        LocalizedString(26) = "Power ON/OFF Phone|Power ON/OFF Phone|Power OFF Telefono|Power OFF teléfono|Power OFF Telefon|Power OFF Téléphone"
        LocalizedString(27) = "Auto Power|Auto Power Phone|Autospegnimento Telefono|Auto OFF Teléfono|Auto OFF Telefon|Power OFF Téléphone"
        LocalizedString(28) = "Future Use"
        LocalizedString(29) = "Apply|Apply|Applica|Aplicar|Bewerben|Appliquer"
        LocalizedString(30) = "Exit|Exit|Esci|Salir|Exit|Quitter"
        LocalizedString(31) = "Contact Selection|Contacts Selection|Seleziona Contatti|Selección de Contacto|Kontakt Selection|Sélection Contact"
        LocalizedString(32) = "Phone Contacts|Phone Contacts|Contatti Tel.|Contactos de Teléfono|Telefon Kontakte|Contacts Téléphone"
        LocalizedString(33) = "SIM Contacts|SIM Contacts|Contatti SIM|Contactos SIM|SIM-Kontakte|Contacts SIM"
        LocalizedString(34) = "Insert|Insert|Inserisci|Insertar|Einfügen|Insérer"
        LocalizedString(35) = "Abort|Cancel|Annulla|Cancelar|Abort|Interrompre"
        LocalizedString(36) = "Please Wait...|Please Wait...|Attendere Prego...|Por favor espere...|Please Wait...|S'il vous plaît attendre..."
        LocalizedString(37) = "Language|Language|Lingua|Idioma|Sprache|Langue"


        ' The loop covers entries 0 to 37. For a String, comparing with Nothing is also true for
        ' "", so an empty entry ends the loop early.
        For i = 0 To 37
            If LocalizedString(i) = Nothing Then Exit For

            ObjText = LocalizedString(i).Split("|")

            Select Case i
                Case 0 To 4
                    ' Entries 0 to 4 only fill TitleLblText and are not applied to controls here.
                    TitleLblText(i) = ObjText(MuiIndex)
                Case 5 To 28
                    ' The search goes only two levels deep, through the form's controls and their
                    ' direct children. A control whose tag starts with this key gets the
                    ' translated text, and a later key that is also a prefix of that tag replaces
                    ' it.
                    For Each CContainer As Control In Me.Controls
                        For Each CControl As Control In CContainer.Controls
                            If Not CControl.Tag Is Nothing Then

                                If CControl.Tag.ToString.StartsWith(ObjText(0)) Then CControl.Text = ObjText(MuiIndex)
                            End If

                        Next
                    Next

                    ' Some entries are also kept in MessageText for use elsewhere: 17 to 24 go
                    ' into slots 0 to 7, and 26 goes into slot 8.
                    Select Case i
                        Case 17 : MessageText(0) = ObjText(MuiIndex)
                        Case 18 : MessageText(1) = ObjText(MuiIndex)
                        Case 19 : MessageText(2) = ObjText(MuiIndex)
                        Case 20 : MessageText(3) = ObjText(MuiIndex)
                        Case 21 : MessageText(4) = ObjText(MuiIndex)
                        Case 22 : MessageText(5) = ObjText(MuiIndex)
                        Case 23 : MessageText(6) = ObjText(MuiIndex)
                        Case 24 : MessageText(7) = ObjText(MuiIndex)
                        Case 26 : MessageText(8) = ObjText(MuiIndex)

                    End Select


                ' Entries 29 to 37 go to fixed menu items, the ContactSelection form and the wait
                ' label, not to tagged controls.
                Case 29
                    ApplyMenuItem.Text = ObjText(MuiIndex)
                Case 30
                    ExitMenuItem.Text = ObjText(MuiIndex)
                Case 31
                    ContactSelection.Text = ObjText(MuiIndex)
                Case 32
                    ContactSelection.PhoneTab.TabPages(0).Text = ObjText(MuiIndex)
                Case 33
                    ContactSelection.PhoneTab.TabPages(1).Text = ObjText(MuiIndex)
                Case 34
                    ContactSelection.SelectMnu.Text = ObjText(MuiIndex)
                Case 35
                    ContactSelection.AbortMnu.Text = ObjText(MuiIndex)
                Case 36
                    WaitLbl.Text = ObjText(MuiIndex)
                Case 37
                    LanguageMnu.Text = ObjText(MuiIndex)
            End Select
        Next

    End Sub

End Class
