''' <summary>
''' Device identity strings. Each field stays Nothing until assigned.
''' </summary>
Public Structure GeneralInfo
    Dim Manufacturer As String
    Dim Model As String
    Dim Revision As String
    Dim SerialNumber As String
    Dim SubscriberNumber As String
End Structure
