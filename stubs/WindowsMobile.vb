' Stand-in for the phone: the Windows Mobile and Windows CE types the two programs call. The
' phone's state is the registry, as on the phone; contacts come from the files named by the
' environment variables PHONE_CONTACTS and PHONE_SIM_CONTACTS.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Microsoft.Win32

Namespace Microsoft.WindowsMobile.Status

    ''' <summary>
    ''' Each property is the value of the same name under HKEY_CURRENT_USER\System\State, read
    ''' after the registry is brought up to date with what other processes wrote (LiveRegistry).
    ''' </summary>
    Public NotInheritable Class SystemState

        Private Shared Function Read(ByVal name As String, ByVal missing As Object) As Object
            LiveRegistry.Refresh()
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey("System\State")
                If key Is Nothing Then Return missing
                Return key.GetValue(name, missing)
            End Using
        End Function

        Public Shared ReadOnly Property PhoneRadioOff() As Boolean
            Get
                Return CBool(Read("PhoneRadioOff", False))
            End Get
        End Property

        Public Shared ReadOnly Property PhoneIncomingCall() As Boolean
            Get
                Return CBool(Read("PhoneIncomingCall", False))
            End Get
        End Property

        Public Shared ReadOnly Property PhoneCallTalking() As Boolean
            Get
                Return CBool(Read("PhoneCallTalking", False))
            End Get
        End Property

        Public Shared ReadOnly Property CarKitPresent() As Boolean
            Get
                Return CBool(Read("CarKitPresent", False))
            End Get
        End Property

        Public Shared ReadOnly Property HeadsetPresent() As Boolean
            Get
                Return CBool(Read("HeadsetPresent", False))
            End Get
        End Property

        Public Shared ReadOnly Property BluetoothStateHandsFreeAudio() As Boolean
            Get
                Return CBool(Read("BluetoothStateHandsFreeAudio", False))
            End Get
        End Property

        Public Shared ReadOnly Property PhoneIncomingCallerNumber() As String
            Get
                Return CStr(Read("PhoneIncomingCallerNumber", ""))
            End Get
        End Property

        Public Shared ReadOnly Property PhoneIncomingCallerName() As String
            Get
                Return CStr(Read("PhoneIncomingCallerName", ""))
            End Get
        End Property

        Public Shared ReadOnly Property PhoneLastIncomingCallerNumber() As String
            Get
                Return CStr(Read("PhoneLastIncomingCallerNumber", ""))
            End Get
        End Property

        Public Shared ReadOnly Property PhoneOperatorName() As String
            Get
                Return CStr(Read("PhoneOperatorName", ""))
            End Get
        End Property

        Public Shared ReadOnly Property PhoneSignalStrength() As Integer
            Get
                Return CInt(Read("PhoneSignalStrength", 0))
            End Get
        End Property

    End Class

End Namespace

Namespace Microsoft.WindowsCE.Forms

    Public Class ResponseSubmittedEventArgs
        Inherits EventArgs

        Public ReadOnly Response As String

        Public Sub New(ByVal response As String)
            Me.Response = response
        End Sub
    End Class

    ''' <summary>
    ''' While Visible, a small window titled with the Caption shows one button per
    ''' &lt;input type=button name='N' value='V'&gt; in Text, labelled V. A click raises
    ''' ResponseSubmitted with Response N.
    ''' </summary>
    Public Class Notification
        Inherits Component

        Public Caption As String = ""
        Public Text As String = ""
        Public Icon As Icon
        Public InitialDuration As Integer
        Public Event ResponseSubmitted(ByVal sender As Object, ByVal e As ResponseSubmittedEventArgs)
        Private _window As Form

        Public Property Visible() As Boolean
            Get
                Return _window IsNot Nothing AndAlso _window.Visible
            End Get
            Set(ByVal value As Boolean)
                If _window IsNot Nothing Then _window.Dispose()
                _window = Nothing
                If Not value Then Return
                _window = New Form With {.Text = Caption, .Icon = Icon, .TopMost = True, .ShowInTaskbar = False, _
                    .AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .MinimizeBox = False, .MaximizeBox = False}
                Dim buttons As New FlowLayoutPanel With {.AutoSize = True}
                For Each found As Match In Regex.Matches(Text, "<input type=button name='([^']*)'[^>]*value='([^']*)'")
                    Dim button As New Button With {.Name = found.Groups(1).Value, .Text = found.Groups(2).Value, .AutoSize = True}
                    AddHandler button.Click, Sub(sender, e) RaiseEvent ResponseSubmitted(Me, New ResponseSubmittedEventArgs(button.Name))
                    buttons.Controls.Add(button)
                Next
                _window.Controls.Add(buttons)
                _window.Show()
            End Set
        End Property
    End Class

    ''' <summary>The soft keyboard: there is none here, Enabled is only kept.</summary>
    Public Class InputPanel
        Inherits Component

        Public Enabled As Boolean

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub
    End Class

End Namespace

Namespace Microsoft.WindowsMobile.PocketOutlook

    Public Class OutlookSession
        Public ReadOnly Contacts As New ContactFolder
    End Class

    Public Class ContactFolder
        Public ReadOnly Items As New ContactCollection
    End Class

    ''' <summary>
    ''' The phone's contacts: one a line in the file named by PHONE_CONTACTS, fields separated by
    ''' "|" in the order FirstName, LastName, then the eight telephone numbers as declared below.
    ''' No file, no contacts.
    ''' </summary>
    Public Class ContactCollection
        Inherits List(Of Contact)

        Public Sub New()
            For Each fields As String() In PhoneFile.Records("PHONE_CONTACTS")
                Add(New Contact(fields))
            Next
        End Sub

        Public Sub ApplySort(ByVal [property] As PropertyDescriptor, ByVal direction As ListSortDirection)
            Dim order As Integer = If(direction = ListSortDirection.Descending, -1, 1)
            Sort(Function(a, b) order * String.Compare(CStr([property].GetValue(a)), CStr([property].GetValue(b))))
        End Sub
    End Class

    Public Class Contact
        Public Property FirstName As String = ""
        Public Property LastName As String = ""
        Public Property MobileTelephoneNumber As String = ""
        Public Property HomeTelephoneNumber As String = ""
        Public Property Home2TelephoneNumber As String = ""
        Public Property BusinessTelephoneNumber As String = ""
        Public Property Business2TelephoneNumber As String = ""
        Public Property RadioTelephoneNumber As String = ""
        Public Property CarTelephoneNumber As String = ""
        Public Property CompanyTelephoneNumber As String = ""

        Friend Sub New(ByVal fields As String())
            Dim names As String() = {"FirstName", "LastName", "MobileTelephoneNumber", "HomeTelephoneNumber", _
                "Home2TelephoneNumber", "BusinessTelephoneNumber", "Business2TelephoneNumber", _
                "RadioTelephoneNumber", "CarTelephoneNumber", "CompanyTelephoneNumber"}
            For i As Integer = 0 To Math.Min(fields.Length, names.Length) - 1
                GetType(Contact).GetProperty(names(i)).SetValue(Me, fields(i).Trim, Nothing)
            Next
        End Sub
    End Class

End Namespace

''' <summary>
''' The records of the file named by an environment variable: one a line, fields separated by
''' "|". No file, no records.
''' </summary>
Friend Module PhoneFile
    Function Records(ByVal variable As String) As String()()
        Dim file As String = Environment.GetEnvironmentVariable(variable)
        If String.IsNullOrEmpty(file) OrElse Not IO.File.Exists(file) Then Return {}
        Return IO.File.ReadAllLines(file).Where(Function(line) line.Trim <> "").Select(Function(line) line.Split("|"c)).ToArray
    End Function
End Module
