Imports Microsoft.WindowsMobile
Imports Microsoft.WindowsMobile.Status
Imports Microsoft.WindowsCE.Forms
Imports System.Threading

Partial Class Main_Settings
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main_Settings))
        Me.MenuMain = New System.Windows.Forms.MainMenu
        Me.SaveMenuItem = New System.Windows.Forms.MenuItem
        Me.LanguageMnu = New System.Windows.Forms.MenuItem
        Me.DefaultMnu = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.ItalianoMnu = New System.Windows.Forms.MenuItem
        Me.DeutschMnu = New System.Windows.Forms.MenuItem
        Me.FrancaiseMnu = New System.Windows.Forms.MenuItem
        Me.EspanolMnu = New System.Windows.Forms.MenuItem
        Me.EnglishMnu = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.ApplyMenuItem = New System.Windows.Forms.MenuItem
        Me.ExitMenuItem = New System.Windows.Forms.MenuItem
        Me.BackPic = New System.Windows.Forms.PictureBox
        Me.ImagesControlList = New System.Windows.Forms.ImageList
        Me.ImageSignalList = New System.Windows.Forms.ImageList
        Me.ControlTimer = New System.Windows.Forms.Timer
        Me.GeneralPanel = New System.Windows.Forms.Panel
        Me.LabelTitle = New System.Windows.Forms.Label
        Me.BlockPrefixLbl = New System.Windows.Forms.Label
        Me.BlockPrefixPic = New System.Windows.Forms.PictureBox
        Me.AllowPic = New System.Windows.Forms.PictureBox
        Me.AllowVipPic = New System.Windows.Forms.PictureBox
        Me.BlockAllPic = New System.Windows.Forms.PictureBox
        Me.EnableScheduleLbl = New System.Windows.Forms.Label
        Me.EvenLockBlacklistLbl = New System.Windows.Forms.Label
        Me.LockAllLbl = New System.Windows.Forms.Label
        Me.AlwaysBlacklistPic = New System.Windows.Forms.PictureBox
        Me.AllowVipListLbl = New System.Windows.Forms.Label
        Me.AllowAllLbl = New System.Windows.Forms.Label
        Me.ScheduledPic = New System.Windows.Forms.PictureBox
        Me.TitlePic = New System.Windows.Forms.PictureBox
        Me.RadioBtnList = New System.Windows.Forms.ImageList
        Me.CheckPicList = New System.Windows.Forms.ImageList
        Me.OptionsPanel = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.BlockUnknownBtnPic = New System.Windows.Forms.PictureBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.BlockAnonymousBtnPic = New System.Windows.Forms.PictureBox
        Me.AreaCodeTxt = New System.Windows.Forms.TextBox
        Me.AreaCodeLbl = New System.Windows.Forms.Label
        Me.ColorIconLbl = New System.Windows.Forms.Label
        Me.ColorizedIcon = New System.Windows.Forms.PictureBox
        Me.CarKitLabel = New System.Windows.Forms.Label
        Me.CarKitBtnPic = New System.Windows.Forms.PictureBox
        Me.AutoPowerLbl = New System.Windows.Forms.Label
        Me.BluetoothCarKitLbl = New System.Windows.Forms.Label
        Me.WindowsStartPic = New System.Windows.Forms.PictureBox
        Me.AutoPowerBtnPic = New System.Windows.Forms.PictureBox
        Me.ListPanel = New System.Windows.Forms.Panel
        Me.ContactAddBtnPic = New System.Windows.Forms.PictureBox
        Me.DelBtnPic = New System.Windows.Forms.PictureBox
        Me.CandidateTextBox = New System.Windows.Forms.TextBox
        Me.CandidateAddBtnPic = New System.Windows.Forms.PictureBox
        Me.PatternBtnPic = New System.Windows.Forms.PictureBox
        Me.WhiteListBtnPic = New System.Windows.Forms.PictureBox
        Me.BlackListBtnPic = New System.Windows.Forms.PictureBox
        Me.DelDownBtn = New System.Windows.Forms.PictureBox
        Me.CandidateDownBtn = New System.Windows.Forms.PictureBox
        Me.ContactDownBtn = New System.Windows.Forms.PictureBox
        Me.BlacklistLbl = New System.Windows.Forms.Label
        Me.WhitelistLbl = New System.Windows.Forms.Label
        Me.PatternLbl = New System.Windows.Forms.Label
        Me.DownButton = New System.Windows.Forms.PictureBox
        Me.PatternListBox = New System.Windows.Forms.ListBox
        Me.BlackListBox = New System.Windows.Forms.ListBox
        Me.WhiteListBox = New System.Windows.Forms.ListBox
        Me.InputPanelForm = New Microsoft.WindowsCE.Forms.InputPanel(Me.components)
        Me.ScheduledPanel = New System.Windows.Forms.Panel
        Me.AutoPowerPicBtn = New System.Windows.Forms.PictureBox
        Me.AMPic = New System.Windows.Forms.PictureBox
        Me.PMPic = New System.Windows.Forms.PictureBox
        Me.TimeMinEndLbl = New System.Windows.Forms.Label
        Me.TimeHourEndLbl = New System.Windows.Forms.Label
        Me.TimeStartMinLbl = New System.Windows.Forms.Label
        Me.TimeHourLbl = New System.Windows.Forms.Label
        Me.WeekEndPic = New System.Windows.Forms.PictureBox
        Me.WeekPic = New System.Windows.Forms.PictureBox
        Me.AllDaysPic = New System.Windows.Forms.PictureBox
        Me.HourDownStart = New System.Windows.Forms.PictureBox
        Me.HourDownEnd = New System.Windows.Forms.PictureBox
        Me.HourUpEnd = New System.Windows.Forms.PictureBox
        Me.HourUpStart = New System.Windows.Forms.PictureBox
        Me.StartLbl = New System.Windows.Forms.Label
        Me.MinDownEnd = New System.Windows.Forms.PictureBox
        Me.MinUpEnd = New System.Windows.Forms.PictureBox
        Me.MEndLbl = New System.Windows.Forms.Label
        Me.MStartLbl = New System.Windows.Forms.Label
        Me.HEndLbl = New System.Windows.Forms.Label
        Me.HStartLbl = New System.Windows.Forms.Label
        Me.MinDownStart = New System.Windows.Forms.PictureBox
        Me.MinStartUp = New System.Windows.Forms.PictureBox
        Me.EndLbl = New System.Windows.Forms.Label
        Me.EndHourPic = New System.Windows.Forms.PictureBox
        Me.EndMinutePic = New System.Windows.Forms.PictureBox
        Me.StartHourPic = New System.Windows.Forms.PictureBox
        Me.StartMinutePic = New System.Windows.Forms.PictureBox
        Me.ImgUpDown = New System.Windows.Forms.ImageList
        Me.HeadButton = New System.Windows.Forms.ImageList
        Me.InfoAndDonatePanel = New System.Windows.Forms.Panel
        Me.LinkSiteLbl = New System.Windows.Forms.LinkLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.WaitPanel = New System.Windows.Forms.Panel
        Me.WaitLbl = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label4 = New System.Windows.Forms.Label
        Me.MainPanel = New System.Windows.Forms.Panel
        Me.SignalLbl = New System.Windows.Forms.Label
        Me.PictureSignal = New System.Windows.Forms.PictureBox
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.SettingsBtnImg = New System.Windows.Forms.ImageList
        Me.SlideTimer = New System.Windows.Forms.Timer
        Me.SlideTimer2 = New System.Windows.Forms.Timer
        Me.GeneralPanel.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.ListPanel.SuspendLayout()
        Me.ScheduledPanel.SuspendLayout()
        Me.InfoAndDonatePanel.SuspendLayout()
        Me.WaitPanel.SuspendLayout()
        Me.MainPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuMain
        '
        Me.MenuMain.MenuItems.Add(Me.SaveMenuItem)
        Me.MenuMain.MenuItems.Add(Me.ExitMenuItem)
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.MenuItems.Add(Me.LanguageMnu)
        Me.SaveMenuItem.MenuItems.Add(Me.MenuItem8)
        Me.SaveMenuItem.MenuItems.Add(Me.ApplyMenuItem)
        Me.SaveMenuItem.Text = "Menu"
        '
        'LanguageMnu
        '
        Me.LanguageMnu.MenuItems.Add(Me.DefaultMnu)
        Me.LanguageMnu.MenuItems.Add(Me.MenuItem4)
        Me.LanguageMnu.MenuItems.Add(Me.ItalianoMnu)
        Me.LanguageMnu.MenuItems.Add(Me.DeutschMnu)
        Me.LanguageMnu.MenuItems.Add(Me.FrancaiseMnu)
        Me.LanguageMnu.MenuItems.Add(Me.EspanolMnu)
        Me.LanguageMnu.MenuItems.Add(Me.EnglishMnu)
        Me.LanguageMnu.Text = "Languages"
        '
        'DefaultMnu
        '
        Me.DefaultMnu.Text = "Default"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "-"
        '
        'ItalianoMnu
        '
        Me.ItalianoMnu.Text = "Italiano"
        '
        'DeutschMnu
        '
        Me.DeutschMnu.Text = "Deutsch"
        '
        'FrancaiseMnu
        '
        Me.FrancaiseMnu.Text = "Française"
        '
        'EspanolMnu
        '
        Me.EspanolMnu.Text = "Español"
        '
        'EnglishMnu
        '
        Me.EnglishMnu.Text = "English"
        '
        'MenuItem8
        '
        Me.MenuItem8.Text = "-"
        '
        'ApplyMenuItem
        '
        Me.ApplyMenuItem.Text = "Apply"
        '
        'ExitMenuItem
        '
        Me.ExitMenuItem.Text = "Exit"
        '
        'BackPic
        '
        Me.BackPic.Image = CType(resources.GetObject("BackPic.Image"), System.Drawing.Image)
        Me.BackPic.Location = New System.Drawing.Point(2, 1)
        Me.BackPic.Name = "BackPic"
        Me.BackPic.Size = New System.Drawing.Size(55, 26)
        Me.BackPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ImagesControlList
        '
        Me.ImagesControlList.ImageSize = New System.Drawing.Size(68, 31)
        Me.ImagesControlList.Images.Clear()
        Me.ImagesControlList.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.ImagesControlList.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        '
        'ImageSignalList
        '
        Me.ImageSignalList.ImageSize = New System.Drawing.Size(25, 24)
        Me.ImageSignalList.Images.Clear()
        Me.ImageSignalList.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.ImageSignalList.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.ImageSignalList.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.ImageSignalList.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.ImageSignalList.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        '
        'ControlTimer
        '
        Me.ControlTimer.Enabled = True
        '
        'GeneralPanel
        '
        Me.GeneralPanel.AutoScroll = True
        Me.GeneralPanel.AutoScrollMargin = New System.Drawing.Size(1, 1)
        Me.GeneralPanel.BackColor = System.Drawing.Color.White
        Me.GeneralPanel.Controls.Add(Me.LabelTitle)
        Me.GeneralPanel.Controls.Add(Me.BlockPrefixLbl)
        Me.GeneralPanel.Controls.Add(Me.BlockPrefixPic)
        Me.GeneralPanel.Controls.Add(Me.BackPic)
        Me.GeneralPanel.Controls.Add(Me.AllowPic)
        Me.GeneralPanel.Controls.Add(Me.AllowVipPic)
        Me.GeneralPanel.Controls.Add(Me.BlockAllPic)
        Me.GeneralPanel.Controls.Add(Me.EnableScheduleLbl)
        Me.GeneralPanel.Controls.Add(Me.EvenLockBlacklistLbl)
        Me.GeneralPanel.Controls.Add(Me.LockAllLbl)
        Me.GeneralPanel.Controls.Add(Me.AlwaysBlacklistPic)
        Me.GeneralPanel.Controls.Add(Me.AllowVipListLbl)
        Me.GeneralPanel.Controls.Add(Me.AllowAllLbl)
        Me.GeneralPanel.Controls.Add(Me.ScheduledPic)
        Me.GeneralPanel.Controls.Add(Me.TitlePic)
        Me.GeneralPanel.Location = New System.Drawing.Point(-400, 0)
        Me.GeneralPanel.Name = "GeneralPanel"
        Me.GeneralPanel.Size = New System.Drawing.Size(240, 268)
        Me.GeneralPanel.Tag = "0"
        Me.GeneralPanel.Visible = False
        '
        'LabelTitle
        '
        Me.LabelTitle.BackColor = System.Drawing.Color.Black
        Me.LabelTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LabelTitle.ForeColor = System.Drawing.Color.White
        Me.LabelTitle.Location = New System.Drawing.Point(58, 6)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(180, 14)
        Me.LabelTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'BlockPrefixLbl
        '
        Me.BlockPrefixLbl.BackColor = System.Drawing.Color.White
        Me.BlockPrefixLbl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.BlockPrefixLbl.Location = New System.Drawing.Point(2, 197)
        Me.BlockPrefixLbl.Name = "BlockPrefixLbl"
        Me.BlockPrefixLbl.Size = New System.Drawing.Size(188, 15)
        Me.BlockPrefixLbl.Tag = "Block Area Codes"
        Me.BlockPrefixLbl.Text = "Block Area Codes"
        '
        'BlockPrefixPic
        '
        Me.BlockPrefixPic.Location = New System.Drawing.Point(190, 189)
        Me.BlockPrefixPic.Name = "BlockPrefixPic"
        Me.BlockPrefixPic.Size = New System.Drawing.Size(45, 30)
        Me.BlockPrefixPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'AllowPic
        '
        Me.AllowPic.BackColor = System.Drawing.Color.White
        Me.AllowPic.Location = New System.Drawing.Point(207, 46)
        Me.AllowPic.Name = "AllowPic"
        Me.AllowPic.Size = New System.Drawing.Size(26, 26)
        Me.AllowPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'AllowVipPic
        '
        Me.AllowVipPic.Location = New System.Drawing.Point(190, 225)
        Me.AllowVipPic.Name = "AllowVipPic"
        Me.AllowVipPic.Size = New System.Drawing.Size(45, 30)
        Me.AllowVipPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'BlockAllPic
        '
        Me.BlockAllPic.BackColor = System.Drawing.Color.White
        Me.BlockAllPic.Location = New System.Drawing.Point(207, 81)
        Me.BlockAllPic.Name = "BlockAllPic"
        Me.BlockAllPic.Size = New System.Drawing.Size(26, 26)
        Me.BlockAllPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'EnableScheduleLbl
        '
        Me.EnableScheduleLbl.BackColor = System.Drawing.Color.White
        Me.EnableScheduleLbl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.EnableScheduleLbl.Location = New System.Drawing.Point(2, 120)
        Me.EnableScheduleLbl.Name = "EnableScheduleLbl"
        Me.EnableScheduleLbl.Size = New System.Drawing.Size(200, 16)
        Me.EnableScheduleLbl.Tag = "Enable Scheduled"
        Me.EnableScheduleLbl.Text = "Enable Scheduled"
        '
        'EvenLockBlacklistLbl
        '
        Me.EvenLockBlacklistLbl.BackColor = System.Drawing.Color.White
        Me.EvenLockBlacklistLbl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.EvenLockBlacklistLbl.Location = New System.Drawing.Point(2, 159)
        Me.EvenLockBlacklistLbl.Name = "EvenLockBlacklistLbl"
        Me.EvenLockBlacklistLbl.Size = New System.Drawing.Size(188, 14)
        Me.EvenLockBlacklistLbl.Tag = "Reject Blacklist"
        Me.EvenLockBlacklistLbl.Text = "Reject Blacklist"
        '
        'LockAllLbl
        '
        Me.LockAllLbl.BackColor = System.Drawing.Color.White
        Me.LockAllLbl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.LockAllLbl.Location = New System.Drawing.Point(2, 84)
        Me.LockAllLbl.Name = "LockAllLbl"
        Me.LockAllLbl.Size = New System.Drawing.Size(200, 17)
        Me.LockAllLbl.Tag = "Reject All"
        Me.LockAllLbl.Text = "Reject All"
        '
        'AlwaysBlacklistPic
        '
        Me.AlwaysBlacklistPic.Location = New System.Drawing.Point(190, 151)
        Me.AlwaysBlacklistPic.Name = "AlwaysBlacklistPic"
        Me.AlwaysBlacklistPic.Size = New System.Drawing.Size(45, 30)
        Me.AlwaysBlacklistPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'AllowVipListLbl
        '
        Me.AllowVipListLbl.BackColor = System.Drawing.Color.White
        Me.AllowVipListLbl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.AllowVipListLbl.Location = New System.Drawing.Point(2, 232)
        Me.AllowVipListLbl.Name = "AllowVipListLbl"
        Me.AllowVipListLbl.Size = New System.Drawing.Size(187, 15)
        Me.AllowVipListLbl.Tag = "Allow VIP List"
        Me.AllowVipListLbl.Text = "Allow VIP List"
        '
        'AllowAllLbl
        '
        Me.AllowAllLbl.BackColor = System.Drawing.Color.White
        Me.AllowAllLbl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.AllowAllLbl.Location = New System.Drawing.Point(2, 51)
        Me.AllowAllLbl.Name = "AllowAllLbl"
        Me.AllowAllLbl.Size = New System.Drawing.Size(200, 17)
        Me.AllowAllLbl.Tag = "Allow All"
        Me.AllowAllLbl.Text = "Allow All"
        '
        'ScheduledPic
        '
        Me.ScheduledPic.BackColor = System.Drawing.Color.White
        Me.ScheduledPic.Location = New System.Drawing.Point(207, 115)
        Me.ScheduledPic.Name = "ScheduledPic"
        Me.ScheduledPic.Size = New System.Drawing.Size(26, 25)
        Me.ScheduledPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'TitlePic
        '
        Me.TitlePic.BackColor = System.Drawing.Color.Black
        Me.TitlePic.Location = New System.Drawing.Point(57, 1)
        Me.TitlePic.Name = "TitlePic"
        Me.TitlePic.Size = New System.Drawing.Size(182, 26)
        '
        'RadioBtnList
        '
        Me.RadioBtnList.Images.Clear()
        Me.RadioBtnList.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.RadioBtnList.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        '
        'CheckPicList
        '
        Me.CheckPicList.ImageSize = New System.Drawing.Size(45, 30)
        Me.CheckPicList.Images.Clear()
        Me.CheckPicList.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.CheckPicList.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        '
        'OptionsPanel
        '
        Me.OptionsPanel.BackColor = System.Drawing.Color.White
        Me.OptionsPanel.Controls.Add(Me.Label7)
        Me.OptionsPanel.Controls.Add(Me.BlockUnknownBtnPic)
        Me.OptionsPanel.Controls.Add(Me.Label5)
        Me.OptionsPanel.Controls.Add(Me.BlockAnonymousBtnPic)
        Me.OptionsPanel.Controls.Add(Me.AreaCodeTxt)
        Me.OptionsPanel.Controls.Add(Me.AreaCodeLbl)
        Me.OptionsPanel.Controls.Add(Me.ColorIconLbl)
        Me.OptionsPanel.Controls.Add(Me.ColorizedIcon)
        Me.OptionsPanel.Controls.Add(Me.CarKitLabel)
        Me.OptionsPanel.Controls.Add(Me.CarKitBtnPic)
        Me.OptionsPanel.Controls.Add(Me.AutoPowerLbl)
        Me.OptionsPanel.Controls.Add(Me.BluetoothCarKitLbl)
        Me.OptionsPanel.Controls.Add(Me.WindowsStartPic)
        Me.OptionsPanel.Controls.Add(Me.AutoPowerBtnPic)
        Me.OptionsPanel.Location = New System.Drawing.Point(-400, 0)
        Me.OptionsPanel.Name = "OptionsPanel"
        Me.OptionsPanel.Size = New System.Drawing.Size(240, 268)
        Me.OptionsPanel.Tag = "1"
        Me.OptionsPanel.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(3, 42)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(188, 37)
        Me.Label7.Tag = "Block Unknown Calls"
        Me.Label7.Text = "Block Unknown Calls"
        '
        'BlockUnknownBtnPic
        '
        Me.BlockUnknownBtnPic.Location = New System.Drawing.Point(192, 34)
        Me.BlockUnknownBtnPic.Name = "BlockUnknownBtnPic"
        Me.BlockUnknownBtnPic.Size = New System.Drawing.Size(45, 30)
        Me.BlockUnknownBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(3, 79)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(188, 35)
        Me.Label5.Tag = "Block Anonymous Calls"
        Me.Label5.Text = "Block Anonymous Calls"
        '
        'BlockAnonymousBtnPic
        '
        Me.BlockAnonymousBtnPic.Location = New System.Drawing.Point(192, 71)
        Me.BlockAnonymousBtnPic.Name = "BlockAnonymousBtnPic"
        Me.BlockAnonymousBtnPic.Size = New System.Drawing.Size(45, 30)
        Me.BlockAnonymousBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'AreaCodeTxt
        '
        Me.AreaCodeTxt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.AreaCodeTxt.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.AreaCodeTxt.Location = New System.Drawing.Point(191, 35)
        Me.AreaCodeTxt.Name = "AreaCodeTxt"
        Me.AreaCodeTxt.Size = New System.Drawing.Size(45, 22)
        Me.AreaCodeTxt.TabIndex = 18
        Me.AreaCodeTxt.Visible = False
        '
        'AreaCodeLbl
        '
        Me.AreaCodeLbl.BackColor = System.Drawing.Color.White
        Me.AreaCodeLbl.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.AreaCodeLbl.Location = New System.Drawing.Point(3, 39)
        Me.AreaCodeLbl.Name = "AreaCodeLbl"
        Me.AreaCodeLbl.Size = New System.Drawing.Size(183, 16)
        Me.AreaCodeLbl.Tag = "Area Code: "
        Me.AreaCodeLbl.Text = "International Area Code: "
        Me.AreaCodeLbl.Visible = False
        '
        'ColorIconLbl
        '
        Me.ColorIconLbl.BackColor = System.Drawing.Color.White
        Me.ColorIconLbl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ColorIconLbl.Location = New System.Drawing.Point(3, 231)
        Me.ColorIconLbl.Name = "ColorIconLbl"
        Me.ColorIconLbl.Size = New System.Drawing.Size(188, 31)
        Me.ColorIconLbl.Tag = "Use Color Icon Notification"
        Me.ColorIconLbl.Text = "Use Color Icon Notification"
        '
        'ColorizedIcon
        '
        Me.ColorizedIcon.Location = New System.Drawing.Point(192, 223)
        Me.ColorizedIcon.Name = "ColorizedIcon"
        Me.ColorizedIcon.Size = New System.Drawing.Size(45, 30)
        Me.ColorizedIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'CarKitLabel
        '
        Me.CarKitLabel.BackColor = System.Drawing.Color.White
        Me.CarKitLabel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.CarKitLabel.Location = New System.Drawing.Point(3, 118)
        Me.CarKitLabel.Name = "CarKitLabel"
        Me.CarKitLabel.Size = New System.Drawing.Size(188, 38)
        Me.CarKitLabel.Tag = "Allow Call with CarKit or BT"
        Me.CarKitLabel.Text = "Allow Call with CarKit or BT"
        '
        'CarKitBtnPic
        '
        Me.CarKitBtnPic.Location = New System.Drawing.Point(192, 109)
        Me.CarKitBtnPic.Name = "CarKitBtnPic"
        Me.CarKitBtnPic.Size = New System.Drawing.Size(45, 30)
        Me.CarKitBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'AutoPowerLbl
        '
        Me.AutoPowerLbl.BackColor = System.Drawing.Color.White
        Me.AutoPowerLbl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.AutoPowerLbl.Location = New System.Drawing.Point(3, 158)
        Me.AutoPowerLbl.Name = "AutoPowerLbl"
        Me.AutoPowerLbl.Size = New System.Drawing.Size(188, 37)
        Me.AutoPowerLbl.Tag = "BootStart"
        Me.AutoPowerLbl.Text = "Start on Boot"
        '
        'BluetoothCarKitLbl
        '
        Me.BluetoothCarKitLbl.BackColor = System.Drawing.Color.White
        Me.BluetoothCarKitLbl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BluetoothCarKitLbl.Location = New System.Drawing.Point(3, 194)
        Me.BluetoothCarKitLbl.Name = "BluetoothCarKitLbl"
        Me.BluetoothCarKitLbl.Size = New System.Drawing.Size(188, 37)
        Me.BluetoothCarKitLbl.Tag = "Auto Power Off Phone"
        Me.BluetoothCarKitLbl.Text = "Auto Power Off Phone"
        Me.BluetoothCarKitLbl.Visible = False
        '
        'WindowsStartPic
        '
        Me.WindowsStartPic.Location = New System.Drawing.Point(192, 148)
        Me.WindowsStartPic.Name = "WindowsStartPic"
        Me.WindowsStartPic.Size = New System.Drawing.Size(45, 30)
        Me.WindowsStartPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'AutoPowerBtnPic
        '
        Me.AutoPowerBtnPic.Location = New System.Drawing.Point(192, 186)
        Me.AutoPowerBtnPic.Name = "AutoPowerBtnPic"
        Me.AutoPowerBtnPic.Size = New System.Drawing.Size(45, 30)
        Me.AutoPowerBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.AutoPowerBtnPic.Visible = False
        '
        'ListPanel
        '
        Me.ListPanel.Controls.Add(Me.ContactAddBtnPic)
        Me.ListPanel.Controls.Add(Me.DelBtnPic)
        Me.ListPanel.Controls.Add(Me.CandidateTextBox)
        Me.ListPanel.Controls.Add(Me.CandidateAddBtnPic)
        Me.ListPanel.Controls.Add(Me.PatternBtnPic)
        Me.ListPanel.Controls.Add(Me.WhiteListBtnPic)
        Me.ListPanel.Controls.Add(Me.BlackListBtnPic)
        Me.ListPanel.Controls.Add(Me.DelDownBtn)
        Me.ListPanel.Controls.Add(Me.CandidateDownBtn)
        Me.ListPanel.Controls.Add(Me.ContactDownBtn)
        Me.ListPanel.Controls.Add(Me.BlacklistLbl)
        Me.ListPanel.Controls.Add(Me.WhitelistLbl)
        Me.ListPanel.Controls.Add(Me.PatternLbl)
        Me.ListPanel.Controls.Add(Me.DownButton)
        Me.ListPanel.Controls.Add(Me.PatternListBox)
        Me.ListPanel.Controls.Add(Me.BlackListBox)
        Me.ListPanel.Controls.Add(Me.WhiteListBox)
        Me.ListPanel.Location = New System.Drawing.Point(-400, 0)
        Me.ListPanel.Name = "ListPanel"
        Me.ListPanel.Size = New System.Drawing.Size(240, 268)
        Me.ListPanel.Tag = "2"
        Me.ListPanel.Visible = False
        '
        'ContactAddBtnPic
        '
        Me.ContactAddBtnPic.Image = CType(resources.GetObject("ContactAddBtnPic.Image"), System.Drawing.Image)
        Me.ContactAddBtnPic.Location = New System.Drawing.Point(2, 29)
        Me.ContactAddBtnPic.Name = "ContactAddBtnPic"
        Me.ContactAddBtnPic.Size = New System.Drawing.Size(28, 29)
        Me.ContactAddBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'DelBtnPic
        '
        Me.DelBtnPic.Image = CType(resources.GetObject("DelBtnPic.Image"), System.Drawing.Image)
        Me.DelBtnPic.Location = New System.Drawing.Point(202, 29)
        Me.DelBtnPic.Name = "DelBtnPic"
        Me.DelBtnPic.Size = New System.Drawing.Size(36, 30)
        Me.DelBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'CandidateTextBox
        '
        Me.CandidateTextBox.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.CandidateTextBox.Location = New System.Drawing.Point(63, 31)
        Me.CandidateTextBox.Name = "CandidateTextBox"
        Me.CandidateTextBox.Size = New System.Drawing.Size(138, 25)
        Me.CandidateTextBox.TabIndex = 14
        Me.CandidateTextBox.WordWrap = False
        '
        'CandidateAddBtnPic
        '
        Me.CandidateAddBtnPic.Image = CType(resources.GetObject("CandidateAddBtnPic.Image"), System.Drawing.Image)
        Me.CandidateAddBtnPic.Location = New System.Drawing.Point(32, 29)
        Me.CandidateAddBtnPic.Name = "CandidateAddBtnPic"
        Me.CandidateAddBtnPic.Size = New System.Drawing.Size(28, 28)
        Me.CandidateAddBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PatternBtnPic
        '
        Me.PatternBtnPic.Image = CType(resources.GetObject("PatternBtnPic.Image"), System.Drawing.Image)
        Me.PatternBtnPic.Location = New System.Drawing.Point(164, 234)
        Me.PatternBtnPic.Name = "PatternBtnPic"
        Me.PatternBtnPic.Size = New System.Drawing.Size(75, 31)
        Me.PatternBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'WhiteListBtnPic
        '
        Me.WhiteListBtnPic.Image = CType(resources.GetObject("WhiteListBtnPic.Image"), System.Drawing.Image)
        Me.WhiteListBtnPic.Location = New System.Drawing.Point(83, 234)
        Me.WhiteListBtnPic.Name = "WhiteListBtnPic"
        Me.WhiteListBtnPic.Size = New System.Drawing.Size(75, 31)
        Me.WhiteListBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'BlackListBtnPic
        '
        Me.BlackListBtnPic.Image = CType(resources.GetObject("BlackListBtnPic.Image"), System.Drawing.Image)
        Me.BlackListBtnPic.Location = New System.Drawing.Point(1, 234)
        Me.BlackListBtnPic.Name = "BlackListBtnPic"
        Me.BlackListBtnPic.Size = New System.Drawing.Size(75, 31)
        Me.BlackListBtnPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'DelDownBtn
        '
        Me.DelDownBtn.Image = CType(resources.GetObject("DelDownBtn.Image"), System.Drawing.Image)
        Me.DelDownBtn.Location = New System.Drawing.Point(82, 220)
        Me.DelDownBtn.Name = "DelDownBtn"
        Me.DelDownBtn.Size = New System.Drawing.Size(31, 31)
        Me.DelDownBtn.Visible = False
        '
        'CandidateDownBtn
        '
        Me.CandidateDownBtn.Image = CType(resources.GetObject("CandidateDownBtn.Image"), System.Drawing.Image)
        Me.CandidateDownBtn.Location = New System.Drawing.Point(46, 220)
        Me.CandidateDownBtn.Name = "CandidateDownBtn"
        Me.CandidateDownBtn.Size = New System.Drawing.Size(31, 31)
        Me.CandidateDownBtn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.CandidateDownBtn.Visible = False
        '
        'ContactDownBtn
        '
        Me.ContactDownBtn.Image = CType(resources.GetObject("ContactDownBtn.Image"), System.Drawing.Image)
        Me.ContactDownBtn.Location = New System.Drawing.Point(8, 220)
        Me.ContactDownBtn.Name = "ContactDownBtn"
        Me.ContactDownBtn.Size = New System.Drawing.Size(31, 31)
        Me.ContactDownBtn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ContactDownBtn.Visible = False
        '
        'BlacklistLbl
        '
        Me.BlacklistLbl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.BlacklistLbl.Location = New System.Drawing.Point(11, 243)
        Me.BlacklistLbl.Name = "BlacklistLbl"
        Me.BlacklistLbl.Size = New System.Drawing.Size(56, 15)
        Me.BlacklistLbl.Tag = "Blacklist"
        Me.BlacklistLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'WhitelistLbl
        '
        Me.WhitelistLbl.BackColor = System.Drawing.Color.Fuchsia
        Me.WhitelistLbl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.WhitelistLbl.Location = New System.Drawing.Point(93, 243)
        Me.WhitelistLbl.Name = "WhitelistLbl"
        Me.WhitelistLbl.Size = New System.Drawing.Size(57, 15)
        Me.WhitelistLbl.Tag = "VIP List"
        Me.WhitelistLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PatternLbl
        '
        Me.PatternLbl.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.PatternLbl.Location = New System.Drawing.Point(176, 243)
        Me.PatternLbl.Name = "PatternLbl"
        Me.PatternLbl.Size = New System.Drawing.Size(49, 15)
        Me.PatternLbl.Tag = "Codes"
        Me.PatternLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DownButton
        '
        Me.DownButton.Image = CType(resources.GetObject("DownButton.Image"), System.Drawing.Image)
        Me.DownButton.Location = New System.Drawing.Point(93, 233)
        Me.DownButton.Name = "DownButton"
        Me.DownButton.Size = New System.Drawing.Size(75, 31)
        Me.DownButton.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.DownButton.Visible = False
        '
        'PatternListBox
        '
        Me.PatternListBox.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.PatternListBox.Location = New System.Drawing.Point(2, 60)
        Me.PatternListBox.Name = "PatternListBox"
        Me.PatternListBox.Size = New System.Drawing.Size(236, 172)
        Me.PatternListBox.TabIndex = 22
        Me.PatternListBox.Visible = False
        '
        'BlackListBox
        '
        Me.BlackListBox.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.BlackListBox.Location = New System.Drawing.Point(2, 60)
        Me.BlackListBox.Name = "BlackListBox"
        Me.BlackListBox.Size = New System.Drawing.Size(236, 172)
        Me.BlackListBox.TabIndex = 20
        '
        'WhiteListBox
        '
        Me.WhiteListBox.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Bold)
        Me.WhiteListBox.Location = New System.Drawing.Point(2, 60)
        Me.WhiteListBox.Name = "WhiteListBox"
        Me.WhiteListBox.Size = New System.Drawing.Size(236, 172)
        Me.WhiteListBox.TabIndex = 21
        Me.WhiteListBox.Visible = False
        '
        'InputPanelForm
        '
        '
        'ScheduledPanel
        '
        Me.ScheduledPanel.BackColor = System.Drawing.Color.White
        Me.ScheduledPanel.Controls.Add(Me.WeekEndPic)
        Me.ScheduledPanel.Controls.Add(Me.WeekPic)
        Me.ScheduledPanel.Controls.Add(Me.AllDaysPic)
        Me.ScheduledPanel.Controls.Add(Me.AMPic)
        Me.ScheduledPanel.Controls.Add(Me.PMPic)
        Me.ScheduledPanel.Controls.Add(Me.TimeMinEndLbl)
        Me.ScheduledPanel.Controls.Add(Me.TimeHourEndLbl)
        Me.ScheduledPanel.Controls.Add(Me.TimeStartMinLbl)
        Me.ScheduledPanel.Controls.Add(Me.TimeHourLbl)
        Me.ScheduledPanel.Controls.Add(Me.HourDownStart)
        Me.ScheduledPanel.Controls.Add(Me.HourDownEnd)
        Me.ScheduledPanel.Controls.Add(Me.HourUpEnd)
        Me.ScheduledPanel.Controls.Add(Me.HourUpStart)
        Me.ScheduledPanel.Controls.Add(Me.StartLbl)
        Me.ScheduledPanel.Controls.Add(Me.MinDownEnd)
        Me.ScheduledPanel.Controls.Add(Me.MinUpEnd)
        Me.ScheduledPanel.Controls.Add(Me.MEndLbl)
        Me.ScheduledPanel.Controls.Add(Me.MStartLbl)
        Me.ScheduledPanel.Controls.Add(Me.HEndLbl)
        Me.ScheduledPanel.Controls.Add(Me.HStartLbl)
        Me.ScheduledPanel.Controls.Add(Me.MinDownStart)
        Me.ScheduledPanel.Controls.Add(Me.MinStartUp)
        Me.ScheduledPanel.Controls.Add(Me.EndLbl)
        Me.ScheduledPanel.Controls.Add(Me.EndHourPic)
        Me.ScheduledPanel.Controls.Add(Me.EndMinutePic)
        Me.ScheduledPanel.Controls.Add(Me.StartHourPic)
        Me.ScheduledPanel.Controls.Add(Me.StartMinutePic)
        Me.ScheduledPanel.Controls.Add(Me.AutoPowerPicBtn)
        Me.ScheduledPanel.Location = New System.Drawing.Point(-400, 0)
        Me.ScheduledPanel.Name = "ScheduledPanel"
        Me.ScheduledPanel.Size = New System.Drawing.Size(240, 268)
        Me.ScheduledPanel.Tag = "3"
        '
        'AutoPowerPicBtn
        '
        Me.AutoPowerPicBtn.Image = CType(resources.GetObject("AutoPowerPicBtn.Image"), System.Drawing.Image)
        Me.AutoPowerPicBtn.Location = New System.Drawing.Point(37, 28)
        Me.AutoPowerPicBtn.Name = "AutoPowerPicBtn"
        Me.AutoPowerPicBtn.Size = New System.Drawing.Size(147, 63)
        Me.AutoPowerPicBtn.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.AutoPowerPicBtn.Tag = "Auto Power ON/OFF"
        Me.AutoPowerPicBtn.Visible = False
        '
        'AMPic
        '
        Me.AMPic.Image = CType(resources.GetObject("AMPic.Image"), System.Drawing.Image)
        Me.AMPic.Location = New System.Drawing.Point(3, 28)
        Me.AMPic.Name = "AMPic"
        Me.AMPic.Size = New System.Drawing.Size(41, 30)
        Me.AMPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PMPic
        '
        Me.PMPic.Image = CType(resources.GetObject("PMPic.Image"), System.Drawing.Image)
        Me.PMPic.Location = New System.Drawing.Point(3, 61)
        Me.PMPic.Name = "PMPic"
        Me.PMPic.Size = New System.Drawing.Size(41, 30)
        Me.PMPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'TimeMinEndLbl
        '
        Me.TimeMinEndLbl.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.TimeMinEndLbl.ForeColor = System.Drawing.Color.Silver
        Me.TimeMinEndLbl.Location = New System.Drawing.Point(162, 191)
        Me.TimeMinEndLbl.Name = "TimeMinEndLbl"
        Me.TimeMinEndLbl.Size = New System.Drawing.Size(37, 12)
        Me.TimeMinEndLbl.Tag = "Min"
        Me.TimeMinEndLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TimeHourEndLbl
        '
        Me.TimeHourEndLbl.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.TimeHourEndLbl.ForeColor = System.Drawing.Color.Silver
        Me.TimeHourEndLbl.Location = New System.Drawing.Point(50, 191)
        Me.TimeHourEndLbl.Name = "TimeHourEndLbl"
        Me.TimeHourEndLbl.Size = New System.Drawing.Size(28, 11)
        Me.TimeHourEndLbl.Tag = "Hour"
        Me.TimeHourEndLbl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TimeStartMinLbl
        '
        Me.TimeStartMinLbl.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.TimeStartMinLbl.ForeColor = System.Drawing.Color.Silver
        Me.TimeStartMinLbl.Location = New System.Drawing.Point(162, 103)
        Me.TimeStartMinLbl.Name = "TimeStartMinLbl"
        Me.TimeStartMinLbl.Size = New System.Drawing.Size(37, 12)
        Me.TimeStartMinLbl.Tag = "Min"
        Me.TimeStartMinLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TimeHourLbl
        '
        Me.TimeHourLbl.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.TimeHourLbl.ForeColor = System.Drawing.Color.Silver
        Me.TimeHourLbl.Location = New System.Drawing.Point(50, 103)
        Me.TimeHourLbl.Name = "TimeHourLbl"
        Me.TimeHourLbl.Size = New System.Drawing.Size(28, 11)
        Me.TimeHourLbl.Tag = "Hour"
        Me.TimeHourLbl.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'WeekEndPic
        '
        Me.WeekEndPic.Image = CType(resources.GetObject("WeekEndPic.Image"), System.Drawing.Image)
        Me.WeekEndPic.Location = New System.Drawing.Point(175, 28)
        Me.WeekEndPic.Name = "WeekEndPic"
        Me.WeekEndPic.Size = New System.Drawing.Size(62, 62)
        Me.WeekEndPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'WeekPic
        '
        Me.WeekPic.Image = CType(resources.GetObject("WeekPic.Image"), System.Drawing.Image)
        Me.WeekPic.Location = New System.Drawing.Point(111, 28)
        Me.WeekPic.Name = "WeekPic"
        Me.WeekPic.Size = New System.Drawing.Size(62, 62)
        Me.WeekPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'AllDaysPic
        '
        Me.AllDaysPic.Image = CType(resources.GetObject("AllDaysPic.Image"), System.Drawing.Image)
        Me.AllDaysPic.Location = New System.Drawing.Point(47, 28)
        Me.AllDaysPic.Name = "AllDaysPic"
        Me.AllDaysPic.Size = New System.Drawing.Size(62, 62)
        Me.AllDaysPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'HourDownStart
        '
        Me.HourDownStart.Image = CType(resources.GetObject("HourDownStart.Image"), System.Drawing.Image)
        Me.HourDownStart.Location = New System.Drawing.Point(82, 134)
        Me.HourDownStart.Name = "HourDownStart"
        Me.HourDownStart.Size = New System.Drawing.Size(30, 37)
        '
        'HourDownEnd
        '
        Me.HourDownEnd.Image = CType(resources.GetObject("HourDownEnd.Image"), System.Drawing.Image)
        Me.HourDownEnd.Location = New System.Drawing.Point(82, 221)
        Me.HourDownEnd.Name = "HourDownEnd"
        Me.HourDownEnd.Size = New System.Drawing.Size(30, 37)
        '
        'HourUpEnd
        '
        Me.HourUpEnd.Image = CType(resources.GetObject("HourUpEnd.Image"), System.Drawing.Image)
        Me.HourUpEnd.Location = New System.Drawing.Point(82, 186)
        Me.HourUpEnd.Name = "HourUpEnd"
        Me.HourUpEnd.Size = New System.Drawing.Size(30, 37)
        '
        'HourUpStart
        '
        Me.HourUpStart.Image = CType(resources.GetObject("HourUpStart.Image"), System.Drawing.Image)
        Me.HourUpStart.Location = New System.Drawing.Point(82, 99)
        Me.HourUpStart.Name = "HourUpStart"
        Me.HourUpStart.Size = New System.Drawing.Size(30, 37)
        '
        'StartLbl
        '
        Me.StartLbl.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.StartLbl.ForeColor = System.Drawing.Color.Silver
        Me.StartLbl.Location = New System.Drawing.Point(14, 103)
        Me.StartLbl.Name = "StartLbl"
        Me.StartLbl.Size = New System.Drawing.Size(30, 12)
        Me.StartLbl.Tag = "Start"
        '
        'MinDownEnd
        '
        Me.MinDownEnd.Image = CType(resources.GetObject("MinDownEnd.Image"), System.Drawing.Image)
        Me.MinDownEnd.Location = New System.Drawing.Point(201, 221)
        Me.MinDownEnd.Name = "MinDownEnd"
        Me.MinDownEnd.Size = New System.Drawing.Size(30, 37)
        '
        'MinUpEnd
        '
        Me.MinUpEnd.Image = CType(resources.GetObject("MinUpEnd.Image"), System.Drawing.Image)
        Me.MinUpEnd.Location = New System.Drawing.Point(201, 186)
        Me.MinUpEnd.Name = "MinUpEnd"
        Me.MinUpEnd.Size = New System.Drawing.Size(30, 37)
        '
        'MEndLbl
        '
        Me.MEndLbl.Font = New System.Drawing.Font("Arial", 28.0!, System.Drawing.FontStyle.Bold)
        Me.MEndLbl.Location = New System.Drawing.Point(138, 200)
        Me.MEndLbl.Name = "MEndLbl"
        Me.MEndLbl.Size = New System.Drawing.Size(57, 45)
        Me.MEndLbl.Text = "59"
        '
        'MStartLbl
        '
        Me.MStartLbl.Font = New System.Drawing.Font("Arial", 28.0!, System.Drawing.FontStyle.Bold)
        Me.MStartLbl.Location = New System.Drawing.Point(138, 114)
        Me.MStartLbl.Name = "MStartLbl"
        Me.MStartLbl.Size = New System.Drawing.Size(57, 44)
        Me.MStartLbl.Text = "00"
        '
        'HEndLbl
        '
        Me.HEndLbl.Font = New System.Drawing.Font("Arial", 28.0!, System.Drawing.FontStyle.Bold)
        Me.HEndLbl.Location = New System.Drawing.Point(18, 200)
        Me.HEndLbl.Name = "HEndLbl"
        Me.HEndLbl.Size = New System.Drawing.Size(57, 45)
        Me.HEndLbl.Text = "23"
        '
        'HStartLbl
        '
        Me.HStartLbl.Font = New System.Drawing.Font("Arial", 28.0!, System.Drawing.FontStyle.Bold)
        Me.HStartLbl.Location = New System.Drawing.Point(17, 115)
        Me.HStartLbl.Name = "HStartLbl"
        Me.HStartLbl.Size = New System.Drawing.Size(59, 44)
        Me.HStartLbl.Text = "00"
        Me.HStartLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MinDownStart
        '
        Me.MinDownStart.Image = CType(resources.GetObject("MinDownStart.Image"), System.Drawing.Image)
        Me.MinDownStart.Location = New System.Drawing.Point(201, 134)
        Me.MinDownStart.Name = "MinDownStart"
        Me.MinDownStart.Size = New System.Drawing.Size(30, 37)
        '
        'MinStartUp
        '
        Me.MinStartUp.Image = CType(resources.GetObject("MinStartUp.Image"), System.Drawing.Image)
        Me.MinStartUp.Location = New System.Drawing.Point(201, 99)
        Me.MinStartUp.Name = "MinStartUp"
        Me.MinStartUp.Size = New System.Drawing.Size(30, 37)
        '
        'EndLbl
        '
        Me.EndLbl.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular)
        Me.EndLbl.ForeColor = System.Drawing.Color.Silver
        Me.EndLbl.Location = New System.Drawing.Point(14, 191)
        Me.EndLbl.Name = "EndLbl"
        Me.EndLbl.Size = New System.Drawing.Size(28, 11)
        Me.EndLbl.Tag = "End"
        '
        'EndHourPic
        '
        Me.EndHourPic.Image = CType(resources.GetObject("EndHourPic.Image"), System.Drawing.Image)
        Me.EndHourPic.Location = New System.Drawing.Point(4, 181)
        Me.EndHourPic.Name = "EndHourPic"
        Me.EndHourPic.Size = New System.Drawing.Size(113, 83)
        Me.EndHourPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'EndMinutePic
        '
        Me.EndMinutePic.Image = CType(resources.GetObject("EndMinutePic.Image"), System.Drawing.Image)
        Me.EndMinutePic.Location = New System.Drawing.Point(124, 181)
        Me.EndMinutePic.Name = "EndMinutePic"
        Me.EndMinutePic.Size = New System.Drawing.Size(113, 83)
        Me.EndMinutePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'StartHourPic
        '
        Me.StartHourPic.Image = CType(resources.GetObject("StartHourPic.Image"), System.Drawing.Image)
        Me.StartHourPic.Location = New System.Drawing.Point(4, 94)
        Me.StartHourPic.Name = "StartHourPic"
        Me.StartHourPic.Size = New System.Drawing.Size(113, 83)
        Me.StartHourPic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'StartMinutePic
        '
        Me.StartMinutePic.Image = CType(resources.GetObject("StartMinutePic.Image"), System.Drawing.Image)
        Me.StartMinutePic.Location = New System.Drawing.Point(124, 94)
        Me.StartMinutePic.Name = "StartMinutePic"
        Me.StartMinutePic.Size = New System.Drawing.Size(113, 83)
        Me.StartMinutePic.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'ImgUpDown
        '
        Me.ImgUpDown.ImageSize = New System.Drawing.Size(30, 37)
        Me.ImgUpDown.Images.Clear()
        Me.ImgUpDown.Images.Add(CType(resources.GetObject("resource11"), System.Drawing.Image))
        Me.ImgUpDown.Images.Add(CType(resources.GetObject("resource12"), System.Drawing.Image))
        Me.ImgUpDown.Images.Add(CType(resources.GetObject("resource13"), System.Drawing.Image))
        Me.ImgUpDown.Images.Add(CType(resources.GetObject("resource14"), System.Drawing.Image))
        '
        'HeadButton
        '
        Me.HeadButton.ImageSize = New System.Drawing.Size(87, 40)
        Me.HeadButton.Images.Clear()
        Me.HeadButton.Images.Add(CType(resources.GetObject("resource15"), System.Drawing.Image))
        Me.HeadButton.Images.Add(CType(resources.GetObject("resource16"), System.Drawing.Image))
        '
        'InfoAndDonatePanel
        '
        Me.InfoAndDonatePanel.BackColor = System.Drawing.Color.White
        Me.InfoAndDonatePanel.Controls.Add(Me.LinkSiteLbl)
        Me.InfoAndDonatePanel.Controls.Add(Me.LinkLabel1)
        Me.InfoAndDonatePanel.Controls.Add(Me.PictureBox2)
        Me.InfoAndDonatePanel.Controls.Add(Me.Label3)
        Me.InfoAndDonatePanel.Controls.Add(Me.PictureBox1)
        Me.InfoAndDonatePanel.Location = New System.Drawing.Point(-400, 0)
        Me.InfoAndDonatePanel.Name = "InfoAndDonatePanel"
        Me.InfoAndDonatePanel.Size = New System.Drawing.Size(240, 268)
        Me.InfoAndDonatePanel.Tag = "4"
        '
        'LinkSiteLbl
        '
        Me.LinkSiteLbl.Location = New System.Drawing.Point(4, 156)
        Me.LinkSiteLbl.Name = "LinkSiteLbl"
        Me.LinkSiteLbl.Size = New System.Drawing.Size(232, 20)
        Me.LinkSiteLbl.TabIndex = 15
        Me.LinkSiteLbl.Text = "http://www.contoso-apps.example"
        Me.LinkSiteLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(15, 247)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(209, 15)
        Me.LinkLabel1.TabIndex = 7
        Me.LinkLabel1.Text = "click here"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(55, 176)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(129, 66)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(4, 137)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(232, 17)
        Me.Label3.Text = "Copyright © Contoso Apps 2010"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 35)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(235, 97)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'WaitPanel
        '
        Me.WaitPanel.BackColor = System.Drawing.Color.Black
        Me.WaitPanel.Controls.Add(Me.WaitLbl)
        Me.WaitPanel.Controls.Add(Me.ProgressBar1)
        Me.WaitPanel.Controls.Add(Me.Label4)
        Me.WaitPanel.Location = New System.Drawing.Point(48, 102)
        Me.WaitPanel.Name = "WaitPanel"
        Me.WaitPanel.Size = New System.Drawing.Size(147, 48)
        Me.WaitPanel.Visible = False
        '
        'WaitLbl
        '
        Me.WaitLbl.ForeColor = System.Drawing.Color.White
        Me.WaitLbl.Location = New System.Drawing.Point(2, 2)
        Me.WaitLbl.Name = "WaitLbl"
        Me.WaitLbl.Size = New System.Drawing.Size(142, 14)
        Me.WaitLbl.Tag = "Please Wait..."
        Me.WaitLbl.Text = "Please Wait..."
        Me.WaitLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(20, 26)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(102, 11)
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(2, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(143, 28)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MainPanel
        '
        Me.MainPanel.Controls.Add(Me.SignalLbl)
        Me.MainPanel.Controls.Add(Me.PictureSignal)
        Me.MainPanel.Controls.Add(Me.PictureBox7)
        Me.MainPanel.Controls.Add(Me.PictureBox6)
        Me.MainPanel.Controls.Add(Me.PictureBox5)
        Me.MainPanel.Controls.Add(Me.PictureBox4)
        Me.MainPanel.Controls.Add(Me.PictureBox3)
        Me.MainPanel.Location = New System.Drawing.Point(-400, 0)
        Me.MainPanel.Name = "MainPanel"
        Me.MainPanel.Size = New System.Drawing.Size(240, 268)
        Me.MainPanel.Tag = "Main Menu"
        '
        'SignalLbl
        '
        Me.SignalLbl.BackColor = System.Drawing.Color.White
        Me.SignalLbl.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold)
        Me.SignalLbl.Location = New System.Drawing.Point(6, 6)
        Me.SignalLbl.Name = "SignalLbl"
        Me.SignalLbl.Size = New System.Drawing.Size(183, 41)
        '
        'PictureSignal
        '
        Me.PictureSignal.BackColor = System.Drawing.Color.White
        Me.PictureSignal.Location = New System.Drawing.Point(195, 10)
        Me.PictureSignal.Name = "PictureSignal"
        Me.PictureSignal.Size = New System.Drawing.Size(32, 32)
        Me.PictureSignal.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(17, 220)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(210, 36)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox7.Tag = ""
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(17, 179)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(210, 36)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox6.Tag = ""
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(17, 138)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(210, 36)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox5.Tag = ""
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(17, 97)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(210, 36)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox4.Tag = ""
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(17, 55)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(210, 36)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox3.Tag = ""
        '
        'SettingsBtnImg
        '
        Me.SettingsBtnImg.ImageSize = New System.Drawing.Size(210, 34)
        Me.SettingsBtnImg.Images.Clear()
        Me.SettingsBtnImg.Images.Add(CType(resources.GetObject("resource17"), System.Drawing.Image))
        Me.SettingsBtnImg.Images.Add(CType(resources.GetObject("resource18"), System.Drawing.Image))
        Me.SettingsBtnImg.Images.Add(CType(resources.GetObject("resource19"), System.Drawing.Image))
        Me.SettingsBtnImg.Images.Add(CType(resources.GetObject("resource20"), System.Drawing.Image))
        '
        'SlideTimer
        '
        Me.SlideTimer.Interval = 1
        '
        'SlideTimer2
        '
        Me.SlideTimer2.Interval = 1
        '
        'Main_Settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.ControlBox = False
        Me.Controls.Add(Me.WaitPanel)
        Me.Controls.Add(Me.MainPanel)
        Me.Controls.Add(Me.InfoAndDonatePanel)
        Me.Controls.Add(Me.ListPanel)
        Me.Controls.Add(Me.OptionsPanel)
        Me.Controls.Add(Me.GeneralPanel)
        Me.Controls.Add(Me.ScheduledPanel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.MenuMain
        Me.MinimizeBox = False
        Me.Name = "Main_Settings"
        Me.Text = "Blacklist Set"
        Me.GeneralPanel.ResumeLayout(False)
        Me.OptionsPanel.ResumeLayout(False)
        Me.ListPanel.ResumeLayout(False)
        Me.ScheduledPanel.ResumeLayout(False)
        Me.InfoAndDonatePanel.ResumeLayout(False)
        Me.WaitPanel.ResumeLayout(False)
        Me.MainPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
