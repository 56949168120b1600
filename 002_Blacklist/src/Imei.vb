Imports System.Runtime.InteropServices
Imports System.Text

Public Class Imei
    <DllImport("cellcore.dll")> _
    Friend Shared Function lineGetGeneralInfo(ByVal hLine As IntPtr, ByVal bCache As Byte()) As Integer
    End Function

    Public Shared Function getIMEIInfo() As String
        Dim tapiObj As New OpenNETCF.Tapi.Tapi
        tapiObj.Initialize()
        Dim liLine As OpenNETCF.Tapi.Line
        liLine = tapiObj.CreateLine(0, OpenNETCF.Tapi.LINEMEDIAMODE.LINEMEDIAMODE_INTERACTIVEVOICE, OpenNETCF.Tapi.LINECALLPRIVILEGE.LINECALLPRIVILEGE_MONITOR)
        ' The data must be contained in a byte array
        Dim bytes As Byte() = New Byte(511) {}
        ' The dwTotalSize of the LINEGENERALINFO structure is required as part of the structure
        ' (access the structure from the byte array by setting the first 4 bytes)
        BitConverter.GetBytes(512).CopyTo(bytes, 0)
        ' Now we are ready to call lineGetGeneralInfo (hLine and bytes are previously filled)
        If lineGetGeneralInfo(liLine.hLine, bytes) <> 0 Then
            Throw New System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error(), "TAPI Error: " & Marshal.GetLastWin32Error().ToString("X"))
        End If
        ' Obtain the IMEI (in unicode string representation)
        Dim imeiStringSize As Integer = BitConverter.ToInt32(bytes, 36)
        ' Size and offset are in bytes from the buffer start, so 32 bytes decode to 16 UTF-16
        ' characters.
        Dim imeiStringOffset As Integer = BitConverter.ToInt32(bytes, 40)
        Dim imei As String = System.Text.Encoding.Unicode.GetString(bytes, imeiStringOffset, imeiStringSize)
        ' Keeps only the text before the first NUL, so the decoded text must contain one.
        imei = imei.Substring(0, imei.IndexOf(Convert.ToChar(0)))
        ' Free the line handle
        liLine.Dispose()
        ' Release the line before shutting down the TAPI instance that created it.
        tapiObj.Shutdown()
        Return imei
    End Function

End Class
