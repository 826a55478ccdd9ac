' Stand-in for the licence library ElnetoRegistration. It has no licence server and no keys, so it
' always refuses: never in trial, no days left, no valid key.
Namespace ElnetoRegistration
    Public Class CActivation
        Public Sub New(ByVal addinName As String, ByVal addonId As Integer)
        End Sub

        Public Function IsInTrialMode() As Boolean
            Return False
        End Function

        Public Function DaysLeftInTrial() As Integer
            Return 0
        End Function

        Public Function VerifyKey() As Boolean
            Return False
        End Function
    End Class
End Namespace
