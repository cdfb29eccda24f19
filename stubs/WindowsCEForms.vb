' Stand-in for Microsoft.WindowsCE.Forms, the Windows CE forms assembly: only the event arguments
' of a notification balloon that frmContact's handler reads.
Namespace Microsoft.WindowsCE.Forms

    Public Class BalloonChangedEventArgs
        Inherits EventArgs

        Public Visible As Boolean
    End Class

End Namespace
