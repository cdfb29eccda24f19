''' <summary>
''' Shared by the screens: the contact that frmRingtones opens in frmContact, and the contacts
''' session and items of the operation that runs.
''' </summary>
Module modGlobals
    Public ConName As String
    Public AppSession As Microsoft.WindowsMobile.PocketOutlook.OutlookSession
    Public AppContact As Microsoft.WindowsMobile.PocketOutlook.ContactCollection
End Module
