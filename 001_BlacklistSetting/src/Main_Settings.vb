' Defines the settings form for a Windows Mobile program: designer-declared controls, an
' AnimateWindow import from coredll.dll, and fields holding schedule strings, registry subkey
' names, localized text slots and on/off flags. Main passes the form to Application.Run, which
' runs the message loop until the form closes. When the form is constructed, the field
' initializers run first, including the IMEI lookup. InitializeComponent then builds the controls,
' and assigning them to WithEvents fields attaches their handlers. Dispose releases the designer
' container only when disposal is explicit, then always defers to the base form.
Imports System.ComponentModel
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsCE.Forms
Imports Microsoft.WindowsMobile.PocketOutlook
Imports System.Media
Imports Microsoft.Win32
Imports System.IO.Ports
Imports System.ComponentModel.Design
Imports System.Threading.Thread

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Main_Settings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the disposable components the designer creates; it can stay Nothing, which is why
    ''' Dispose tests it before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#Region "Form Designer Code"
    ''' <summary>
    ''' Unlike the fields after it, this menu is not WithEvents, so no Handles clause can bind to
    ''' it; each WithEvents field attaches its handlers at the moment InitializeComponent assigns
    ''' it.
    ''' </summary>
    Friend MenuMain As System.Windows.Forms.MainMenu
    Friend WithEvents MinDownStart As System.Windows.Forms.PictureBox
    Friend WithEvents MinStartUp As System.Windows.Forms.PictureBox
    Friend WithEvents HourDownStart As System.Windows.Forms.PictureBox
    Friend WithEvents HourUpStart As System.Windows.Forms.PictureBox
    Friend WithEvents MinDownEnd As System.Windows.Forms.PictureBox
    Friend WithEvents MinUpEnd As System.Windows.Forms.PictureBox
    Friend WithEvents HourDownEnd As System.Windows.Forms.PictureBox
    Friend WithEvents HourUpEnd As System.Windows.Forms.PictureBox
    Friend WithEvents MEndLbl As System.Windows.Forms.Label
    Friend WithEvents MStartLbl As System.Windows.Forms.Label
    Friend WithEvents HEndLbl As System.Windows.Forms.Label
    Friend WithEvents HStartLbl As System.Windows.Forms.Label
    Friend WithEvents WeekEndPic As System.Windows.Forms.PictureBox
    Friend WithEvents WeekPic As System.Windows.Forms.PictureBox
    Friend WithEvents AllDaysPic As System.Windows.Forms.PictureBox
    Friend WithEvents TimeStartMinLbl As System.Windows.Forms.Label
    Friend WithEvents TimeHourLbl As System.Windows.Forms.Label
    Friend WithEvents TimeMinEndLbl As System.Windows.Forms.Label
    Friend WithEvents TimeHourEndLbl As System.Windows.Forms.Label
    Friend WithEvents HeadButton As System.Windows.Forms.ImageList
    Friend WithEvents InfoAndDonatePanel As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents WaitPanel As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents WaitLbl As System.Windows.Forms.Label
    Friend WithEvents CandidateTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MainPanel As System.Windows.Forms.Panel
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents SettingsBtnImg As System.Windows.Forms.ImageList
    Friend WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents SignalLbl As System.Windows.Forms.Label
    Friend WithEvents PictureSignal As System.Windows.Forms.PictureBox
    Friend WithEvents CarKitLabel As System.Windows.Forms.Label
    Friend WithEvents CarKitBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents ColorIconLbl As System.Windows.Forms.Label
    Friend WithEvents ColorizedIcon As System.Windows.Forms.PictureBox
    Friend WithEvents BlockPrefixLbl As System.Windows.Forms.Label
    Friend WithEvents BlockPrefixPic As System.Windows.Forms.PictureBox
    Friend WithEvents AutoPowerPicBtn As System.Windows.Forms.PictureBox
    Friend WithEvents BluetoothCarKitLbl As System.Windows.Forms.Label
    Friend WithEvents AutoPowerBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents TitlePic As System.Windows.Forms.PictureBox
    Friend WithEvents AreaCodeTxt As System.Windows.Forms.TextBox
    Friend WithEvents AreaCodeLbl As System.Windows.Forms.Label
    Friend WithEvents LinkSiteLbl As System.Windows.Forms.LinkLabel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BlockAnonymousBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BlockUnknownBtnPic As System.Windows.Forms.PictureBox
    Friend WithEvents LanguageMnu As System.Windows.Forms.MenuItem
    Friend WithEvents DefaultMnu As System.Windows.Forms.MenuItem
    Friend WithEvents ItalianoMnu As System.Windows.Forms.MenuItem
    Friend WithEvents DeutschMnu As System.Windows.Forms.MenuItem
    Friend WithEvents FrancaiseMnu As System.Windows.Forms.MenuItem
    Friend WithEvents EspanolMnu As System.Windows.Forms.MenuItem
    Friend WithEvents EnglishMnu As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents ApplyMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' Both timers raise Tick on the UI thread, so their handlers can touch controls directly; they
    ''' tick only while Enabled is True.
    ''' </summary>
    Friend WithEvents SlideTimer As System.Windows.Forms.Timer
    Friend WithEvents SlideTimer2 As System.Windows.Forms.Timer
#End Region

#Region "Fields"
    ''' <summary>
    ''' Declare binds through P/Invoke on the first call, not when the form loads. On the phone the
    ''' window functions are in coredll.dll; if its AnimateWindow export is missing, that call throws.
    ''' </summary>
    Public Declare Function AnimateWindow Lib "coredll.dll" (ByVal hwnd As IntPtr, ByVal time As Integer, ByVal flags As AnimateWindowFlags) As Boolean

#End Region

#Region "Constants"

    ''' <summary>
    ''' Each schedule string packs four two-digit fields separated by pipes, for example 08, 00, 13
    ''' and 00 here. AmTime, PmTime and AutoPower start as Nothing, so indexing them before they are
    ''' assigned throws NullReferenceException.
    ''' </summary>
    Private PolicyTimeAm As String = "08|00|13|00"
    Private PolicyTimePm As String = "16|00|20|00"
    Private AutoPowerTime As String = "00|00|23|59"
    Private BlackListValue As String = ""
    Private WhiteListValue As String = ""
    Private PatternListValue As String = ""
    Private Pattern As String = ""
    Private AmTime() As String
    Private PmTime() As String
    Private AutoPower() As String
    Private MUI As String
    ''' <summary>
    ''' VB array sizes are upper bounds, so TitleLblText(4) and MuiLabel(4) each hold five entries
    ''' (0 to 4), MessageText(12) holds thirteen and CheckControl(8) holds nine.
    ''' </summary>
    Private TitleLblText(4) As String
    Public MessageText(12) As String
    ''' <summary>
    ''' These subkey path slots start as Nothing, and passing Nothing as a subkey name to a Registry
    ''' key method throws ArgumentNullException, so each must be set before use.
    ''' </summary>
    Private _SubKeySetting As String
    Private _SubKeyApplication As String
    Private _SubkeysNumbersVip As String
    Private _SubkeysNumbersBlack As String
    Private _SubkeysPatterns As String
    Private _SubkeysDays As String
    Private _SubkeysStatus As String
    Private ImsiNumber As String
    ''' <summary>
    ''' This initializer runs during construction, after MyBase.New and before InitializeComponent.
    ''' The lookup therefore happens once per form instance, and any exception it throws escapes
    ''' from New.
    ''' </summary>
    Private ImeiNumber As String = Imei.getIMEIInfo()
    Private CopyrightLabel As String
    Private MuiLabel(4) As String
#End Region

#Region "Variables"

    ''' <summary>
    ''' Booleans without an initializer start False and the Integers below start at 0, so muiIndex,
    ''' DonateShow, WeekState and SelectedLanguage all begin at 0 until code sets them.
    ''' </summary>
    Private CurrentDayLock As Boolean
    Private SwitchTest As Boolean
    Private AutoPowerEnabled As Boolean = False
    Private CheckControl(8) As Boolean
    Private RadioControl As Boolean
    Private ButtonImageUp As Image
    Private ContactAddImageUp As Image
    Private CanditateImageUp As Image
    Private DelBtnImage As Image
    Private AMPMSwitch As Boolean = False
    Private PowerOffSwitch As Boolean = False
    Private AllowAll As Boolean
    Private BlockAll As Boolean
    Private AllowVip As Boolean
    Private BlockList As Boolean
    Private Scheduled As Boolean
    Private BlacklistAlways As Boolean
    Private BlockAnonymous As Boolean
    Private BlockSMS As Boolean
    Private BlockPattern As Boolean
    Private StartOnStartup As Boolean
    Private WeekEnd As Boolean
    Private WorkingWeek As Boolean
    Private AllDays As Boolean
    Private OneDay As Boolean = False

    Public Loading As Boolean
    Private AutoPowerParam As Boolean = False
    Private CarKitEnabled As Boolean = False
    Private Icon3d As Boolean
    Private BlockUnknown As Boolean
    Private muiIndex As Integer
    Private DonateShow As Integer
    Private WeekState As Integer
    Private SelectedLanguage As Integer
    ''' <summary>
    ''' A Pocket Outlook contact reference; it stays Nothing until code assigns a contact.
    ''' </summary>
    Public ContactAddNumber As Contact
    Private AreaCode As String = ""
#End Region

#Region "Properties"

    Private _muiControl As Integer
    ''' <summary>
    ''' Starts as Nothing, so any code that reads it needs a panel assigned first.
    ''' </summary>
    Private CurrentPanel As Panel

#End Region

#Region "Methods"

    ''' <summary>
    ''' The main entry point for the application.
    ''' </summary>
    Public Shared Sub Main()

        ' Application.Run starts the message loop on this thread and returns only after the form
        ' it was given closes, which ends Main and the program.
        Application.Run(Main_Settings)

    End Sub

    ''' <summary>
    ''' Field initializers, including the IMEI lookup, run right after MyBase.New.
    ''' InitializeComponent then creates every control, so no control field is usable until it
    ''' returns.
    ''' </summary>
    Public Sub New()
        ' The base Form constructor finishes first, so the designer code has a constructed form to
        ' add its controls to.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True on an explicit Dispose call and False from the finalizer. Managed
        ' components are touched only on the True path, because during finalization they may
        ' already have been collected.
        If (disposing) Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs on both paths, so the form's own handle and resources are released
        ' whatever the value of disposing.
        MyBase.Dispose(disposing)
    End Sub


#End Region


End Class
