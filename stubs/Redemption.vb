' Stand-in for Redemption's MAPIUtils, made by CreateObject("SSOutlook.SSMAPIUtils"). There is no MAPI
' session here, so Cleanup has nothing to free; it says that it ran.
Namespace Redemption
    Public Interface MAPIUtils
        Sub Cleanup()
    End Interface

    <System.Runtime.InteropServices.ProgId("SSOutlook.SSMAPIUtils")> Public Class SSMAPIUtils
        Implements MAPIUtils

        Public Sub Cleanup() Implements MAPIUtils.Cleanup
            Console.WriteLine("Redemption: MAPI cleanup")
        End Sub
    End Class
End Namespace
