' Stand-in for the phone: the power manager the screener only constructs.
Namespace PowerManager

    Public Class PowerManager

        Public Enum SystemPowerStates
            [On]
            Off
            Suspend
        End Enum

        Public Class PowerInfo
        End Class

    End Class

End Namespace
