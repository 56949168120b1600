' Stand-in for the phone's registry as one live store that every program shares. Mono keeps, in
' each process, one copy of a key's values (a Microsoft.Win32.KeyHandler, one per key folder, in its
' static table dir_to_handler) for as long as any handle to the key is open, and reads the key's
' values.xml into it once. The programs never close the keys they open, so a running screener
' would see neither the next call rung in nor the settings program's Apply. Before each read of
' the phone's state (SystemState), every key whose values file has been written since this process
' last read it is read again through KeyHandler's own Load. A key that holds this process's own
' unsaved changes (its dirty flag; Mono saves them within seconds) is left as it is. The members
' used are those of Mono 6.8's KeyHandler, which Mono locks on its type around its table.
Imports System.Reflection

Friend Module LiveRegistry
    Private ReadOnly Handler As Type = GetType(Object).Assembly.GetType("Microsoft.Win32.KeyHandler")
    Private ReadOnly HandlerTable As FieldInfo = Handler.GetField("dir_to_handler", BindingFlags.NonPublic Or BindingFlags.Static)
    Private ReadOnly HandlerFile As FieldInfo = Handler.GetField("file", BindingFlags.NonPublic Or BindingFlags.Instance)
    Private ReadOnly HandlerDirty As FieldInfo = Handler.GetField("dirty", BindingFlags.NonPublic Or BindingFlags.Instance)
    Private ReadOnly HandlerLoad As MethodInfo = Handler.GetMethod("Load", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
    Private ReadOnly Loaded As New Dictionary(Of Object, Date)

    ''' <summary>Reads again each key that another process has written since it was read here.</summary>
    Sub Refresh()
        SyncLock Handler
            Dim written As New Dictionary(Of Object, Date)
            For Each key As Object In CType(HandlerTable.GetValue(Nothing), Collections.Hashtable).Values
                Dim values As New IO.FileInfo(CStr(HandlerFile.GetValue(key)))
                If CBool(HandlerDirty.GetValue(key)) OrElse Not values.Exists Then Continue For
                If Not Loaded.ContainsKey(key) OrElse Loaded(key) <> values.LastWriteTimeUtc Then written(key) = values.LastWriteTimeUtc
            Next
            ' A program saves the keys it changed within milliseconds of each other, and a file is
            ' empty while it is written: they are read together once the last has been still a while.
            If written.Values.Any(Function(time) Date.UtcNow - time < TimeSpan.FromMilliseconds(100)) Then Return
            For Each key As Object In written.Keys
                Loaded(key) = written(key)
                HandlerLoad.Invoke(key, Nothing)
            Next
        End SyncLock
    End Sub
End Module
