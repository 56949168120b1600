Imports System.Reflection
Imports System.Threading
Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The phone the tests run on: a registry of their own (MONO_REGISTRY_PATH here, HOME given fresh
''' by the test command), a SIM, contact files and the programs installed in the phone's \Windows folder.
''' </summary>
Public Module TestPhone
    Public Const Imsi As String = "222015550001234"
    Public Const Imei As String = "356938035643809"
    Public ReadOnly Home As String = Boot()
    Public ReadOnly Profile As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist\" & Imsi & "\"

    Private Function Boot() As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "blacklist-tests-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", IO.Path.Combine(dir, "registry"))
        Environment.SetEnvironmentVariable("PHONE_IMEI", Imei)
        Environment.SetEnvironmentVariable("PHONE_IMSI", Imsi)
        IO.File.WriteAllText(IO.Path.Combine(dir, "contacts"), "Mario|Rossi|+393471234567|||||||" & vbLf & "Anna|Bianchi|3339876543|||||||" & vbLf)
        IO.File.WriteAllText(IO.Path.Combine(dir, "sim"), "Ufficio|021234567" & vbLf & "Luca|+393401112223" & vbLf)
        Environment.SetEnvironmentVariable("PHONE_CONTACTS", IO.Path.Combine(dir, "contacts"))
        Environment.SetEnvironmentVariable("PHONE_SIM_CONTACTS", IO.Path.Combine(dir, "sim"))
        IO.Directory.CreateDirectory("/windows")
        For Each file As String In IO.Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If Not IO.Path.GetFileName(file).StartsWith("Blacklist.Tests") Then IO.File.Copy(file, "/windows/" & IO.Path.GetFileName(file), True)
        Next
        Return dir
    End Function

    ''' <summary>A fresh phone: no profile, no call, the screener past its first run.</summary>
    Public Sub Reset()
        Registry.LocalMachine.OpenSubKey("SOFTWARE", True).DeleteSubKeyTree("Blacklist", False)
        Registry.CurrentUser.DeleteSubKeyTree("System\State", False)
        Registry.SetValue("HKEY_LOCAL_MACHINE\MUI", "SysLang", 1033)
        Registry.SetValue("HKEY_CURRENT_USER\ControlPanel\Sounds\RingTone0", "Script", "apw3r")
        Registry.SetValue("HKEY_CURRENT_USER\ControlPanel\Phone", "CallIDMatch", 8)
        Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Blacklist", "First Run", "False")
        Environment.SetEnvironmentVariable("PHONE_IMSI", Imsi)
    End Sub

    Public Sub SetState(ByVal name As String, ByVal value As Object)
        Using state As RegistryKey = Registry.CurrentUser.CreateSubKey("System\State")
            state.SetValue(name, value)
            state.Flush()
        End Using
    End Sub

    ''' <summary>
    ''' Runs the test on a thread of its own, so that it gets its own default form instances and
    ''' message queue, closes the windows it left and rethrows what failed there.
    ''' </summary>
    Public Sub OnOwnThread(ByVal test As Action)
        Dim failure As Exception = Nothing
        Dim runner As New Thread(Sub()
                                     Try
                                         test()
                                     Catch ex As Exception
                                         failure = ex
                                     Finally
                                         For Each open As Form In Application.OpenForms.Cast(Of Form).ToList
                                             If Not open.InvokeRequired Then open.Dispose()
                                         Next
                                     End Try
                                 End Sub)
        runner.SetApartmentState(ApartmentState.STA)
        runner.Start()
        runner.Join()
        If failure IsNot Nothing Then Throw New Exception(failure.Message, failure)
    End Sub

    Public Function Run(ByVal target As Object, ByVal name As String, ParamArray args As Object()) As Object
        Dim method As MethodInfo = target.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If args.Length = 0 AndAlso method.GetParameters.Length = 2 Then args = {target, EventArgs.Empty}
        Return method.Invoke(target, args)
    End Function

    Public Function Field(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    Public Function Member(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType.GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(target)
    End Function

    ''' <summary>Writes the keys' values to disk now, for another process to read.</summary>
    Public Sub Flush(ParamArray keys As String())
        For Each key As String In keys
            Registry.LocalMachine.OpenSubKey(key, True).Flush()
        Next
    End Sub

    Public Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        target.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(target, value)
    End Sub

    ''' <summary>Asks every 100 ms, at most tries + 1 times, until the condition holds; says whether it did.</summary>
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal tries As Integer = 100) As Boolean
        For waited As Integer = 0 To tries
            If condition() Then Return True
            Thread.Sleep(100)
        Next
        Return False
    End Function

    ''' <summary>Runs the action, closing each message box it shows; returns their captions.</summary>
    Public Function Answering(ByVal action As Action) As String
        Dim captions As String = ""
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each open As Form In Application.OpenForms.Cast(Of Form).ToList
                                        If open.GetType.Name.Contains("MessageBox") Then
                                            captions &= open.Text & ";"
                                            open.Close()
                                        End If
                                    Next
                                End Sub
        closer.Start()
        action()
        closer.Stop()
        Return captions
    End Function
End Module
