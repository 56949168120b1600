' Reads the phone's subscriber number through TAPI. GetIMSINumber opens a monitor line on device 0
' and hands it to GetGeneralInfo, which has lineGetGeneralInfo fill a 512-byte buffer and decodes
' the number from it. The line is then disposed and TAPI shut down, and any exception yields an
' empty string.
Imports System.Runtime.InteropServices
Imports System.Text

Public Structure GeneralInfo
    Public Manufacturer As String
    Public Model As String
    Public Revision As String
    Public SerialNumber As String
    Public SubscriberNumber As String
End Structure

Friend Class ImsiNum

    Private Declare Function lineGetGeneralInfo Lib "cellcore.dll" _
    (ByVal hLine As IntPtr, ByVal lpLineGeneralInfo() As Byte) As Integer


    Public Shared Function GetGeneralInfo(ByVal l As OpenNETCF.Tapi.Line) As GeneralInfo

        Dim f As New GeneralInfo
        Dim B(511) As Byte

        ' The first four bytes carry the buffer size, 512, so the native call knows how much room
        ' it has.
        BitConverter.GetBytes(512).CopyTo(B, 0)

        If lineGetGeneralInfo(l.hLine, B) <> 0 Then
            Throw New System.ComponentModel.Win32Exception(Marshal.GetLastWin32Error(), "TAPI Error: " & Marshal.GetLastWin32Error().ToString("X"))
        End If
        Dim SubscriberNumberLen As Integer
        Dim SubscriberNumberPtr As Integer
        ' Bytes 44 and 48 give the string's byte length and its offset in the buffer, so length 20
        ' at offset 100 decodes bytes 100 to 119 as 10 UTF-16 characters.
        SubscriberNumberLen = BitConverter.ToInt32(B, 44)
        SubscriberNumberPtr = BitConverter.ToInt32(B, 48)
        f.SubscriberNumber = System.Text.Encoding.Unicode.GetString(B, SubscriberNumberPtr, SubscriberNumberLen)
        ' Removes every null character, not only a trailing terminator.
        f.SubscriberNumber = f.SubscriberNumber.Replace(Chr(0), "")


        Return f
    End Function

    Public Shared Function GetIMSINumber() As String
        Dim result As String = ""
        Try
            Dim gi As GeneralInfo
            Dim tapiObj As New OpenNETCF.Tapi.Tapi
            tapiObj.Initialize()
            Dim liLine As OpenNETCF.Tapi.Line
            liLine = tapiObj.CreateLine(0, OpenNETCF.Tapi.LINEMEDIAMODE.LINEMEDIAMODE_INTERACTIVEVOICE, OpenNETCF.Tapi.LINECALLPRIVILEGE.LINECALLPRIVILEGE_MONITOR)

            gi = ImsiNum.GetGeneralInfo(liLine)
            result = gi.SubscriberNumber
            liLine.Dispose()
            tapiObj.Shutdown()
        Catch
            result = ""
        End Try
        Return result
    End Function

End Class
