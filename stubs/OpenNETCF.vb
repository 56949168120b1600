' Stand-in for the phone: the OpenNETCF types the two programs call (SIM phonebook, process list,
' TAPI). The radio and operator are the phone's state in HKEY_CURRENT_USER\System\State; the SIM
' phonebook is the file named by the environment variable PHONE_SIM_CONTACTS.
Imports Microsoft.Win32
Imports Microsoft.WindowsMobile.Status

Namespace OpenNETCF.Phone.Sim

    Public Class Sim
        Public ReadOnly Phonebook As New Phonebook
    End Class

    ''' <summary>One entry a line, "Name|Number". No file, no entries.</summary>
    Public Class Phonebook
        Inherits List(Of PhonebookEntry)

        Public Sub New()
            For Each fields As String() In PhoneFile.Records("PHONE_SIM_CONTACTS")
                If fields.Length > 1 Then Add(New PhonebookEntry With {.Text = fields(0).Trim, .Address = fields(1).Trim})
            Next
        End Sub
    End Class

    Public Class PhonebookEntry
        Public Text As String
        Public Address As String
    End Class

End Namespace

Namespace OpenNETCF.ToolHelp

    ''' <summary>
    ''' The phone's programs: the processes that Mono runs from an .exe. ExeFile is the program
    ''' file's name, the .exe on the process's command line.
    ''' </summary>
    Public Class ProcessEntry
        Public ExeFile As String

        Public Shared Function GetProcesses() As ProcessEntry()
            Return Diagnostics.Process.GetProcesses().Select(AddressOf ExeOf).Where(Function(exe) exe IsNot Nothing).Select(Function(exe) New ProcessEntry With {.ExeFile = exe}).ToArray
        End Function

        ''' <summary>Nothing for a process that is no program, or that ended while it was read.</summary>
        Private Shared Function ExeOf(ByVal running As Diagnostics.Process) As String
            Try
                For Each argument As String In IO.File.ReadAllText("/proc/" & running.Id & "/cmdline").Split(ChrW(0))
                    If argument.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then Return argument.Split("/"c, "\"c).Last
                Next
            Catch
            End Try
            Return Nothing
        End Function
    End Class

End Namespace

Namespace OpenNETCF.Tapi

    Public Enum LINEMEDIAMODE
        LINEMEDIAMODE_INTERACTIVEVOICE = &H4
        DATAMODEM = &H10
    End Enum

    Public Enum LINECALLPRIVILEGE
        LINECALLPRIVILEGE_MONITOR = &H2
        OWNER = &H4
    End Enum

    Public Class Tapi
        Public hLineApp As IntPtr

        ''' <summary>
        ''' Starts TAPI. The phone's own registry keys that the programs read are laid down here
        ''' when missing, as a phone has them.
        ''' </summary>
        Public Function Initialize() As Integer
            LayDown(Registry.LocalMachine, "MUI", "SysLang", 1033)
            LayDown(Registry.CurrentUser, "ControlPanel\Sounds\RingTone0", "Script", "apw3r")
            LayDown(Registry.CurrentUser, "ControlPanel\Phone", "CallIDMatch", 8)
            LayDown(Registry.CurrentUser, "System\State\Phone", "Missed Call Count", 0)
            hLineApp = New IntPtr(1)
            Return 1
        End Function

        ''' <summary>Opened and closed here: Mono would keep an open key's values from other processes.</summary>
        Private Shared Sub LayDown(ByVal hive As RegistryKey, ByVal key As String, ByVal name As String, ByVal value As Object)
            Using phone As RegistryKey = hive.CreateSubKey(key)
                If phone.GetValue(name) Is Nothing Then phone.SetValue(name, value)
            End Using
        End Sub

        Public Sub Shutdown()
            hLineApp = IntPtr.Zero
        End Sub

        Public Function NegotiateVersion(ByVal deviceId As Integer) As Integer
            Return &H20000
        End Function

        Public Function CreateLine(ByVal deviceId As Integer, ByVal mode As LINEMEDIAMODE, ByVal privilege As LINECALLPRIVILEGE) As Line
            Return New Line With {.hLine = New IntPtr(deviceId + 1)}
        End Function
    End Class

    Public Class Line
        Implements IDisposable

        Public hLine As IntPtr

        Public Sub Dispose() Implements IDisposable.Dispose
            hLine = IntPtr.Zero
        End Sub
    End Class

    ''' <summary>A buffer whose first four bytes hold its total size once stored.</summary>
    Public Class LINEDEVCAPS
        Public ReadOnly Data As Byte()

        Public Sub New(ByVal size As Integer)
            Data = New Byte(size - 1) {}
        End Sub

        Public Sub Store()
            BitConverter.GetBytes(Data.Length).CopyTo(Data, 0)
        End Sub
    End Class

    Public Class NativeTapi
        ''' <summary>Fills the needed and used sizes of the capabilities buffer.</summary>
        Public Shared Function lineGetDevCaps(ByVal hLineApp As IntPtr, ByVal deviceId As Integer, ByVal apiVersion As Integer, ByVal extVersion As Integer, ByVal data As Byte()) As Integer
            BitConverter.GetBytes(12).CopyTo(data, 4)
            BitConverter.GetBytes(12).CopyTo(data, 8)
            Return 0
        End Function
    End Class

    ''' <summary>The operator's long name, UTF-16 at byte 16 of a buffer of SizeOf bytes.</summary>
    Public Class LINEOPERATOR
        Public LongName As String = ""

        Public ReadOnly Property SizeOf() As Integer
            Get
                Return 16 + 64
            End Get
        End Property
    End Class

    Public Class ByteCopy
        Public Shared Sub ByteArrayToStruct(ByVal data As Byte(), ByVal [operator] As LINEOPERATOR)
            [operator].LongName = Text.Encoding.Unicode.GetString(data, 16, 64).Split(ChrW(0))(0)
        End Sub
    End Class

    Public Class CellTSP
        Public Shared Function lineGetCurrentOperator(ByVal hLine As IntPtr, ByVal data As Byte()) As Integer
            Dim name As Byte() = Text.Encoding.Unicode.GetBytes(SystemState.PhoneOperatorName)
            Array.Copy(name, 0, data, 16, Math.Min(name.Length, 62))
            Return 0
        End Function

        ''' <summary>State 4 (no transmit, no receive) turns the radio off, 5 (full) on.</summary>
        Public Shared Function lineSetEquipmentState(ByVal hLine As IntPtr, ByVal state As Integer) As Integer
            If state <> 4 And state <> 5 Then Return 0
            Using phone As RegistryKey = Registry.CurrentUser.CreateSubKey("System\State")
                phone.SetValue("PhoneRadioOff", If(state = 4, 1, 0))
            End Using
            Return 0
        End Function

        Public Shared Function lineRegister(ByVal hLine As IntPtr, ByVal mode As Integer, ByVal operatorName As String, ByVal format As Integer) As Integer
            Return 0
        End Function
    End Class

End Namespace
