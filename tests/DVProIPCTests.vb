Imports Xunit

Public Class DVProIPCTests
    ' The add-ins' sender (the cross-process send itself is followed): with no client window to
    ' find (user32 is not to be had here) both checks say the client is not running, and a send
    ' returns without reaching anyone and without throwing into the add-in.
    <Fact>
    Public Sub ChecksAndSendWithNoClientWindow()
        Using ipc As New DVProIPC.clsDVIPC
            Assert.False(ipc.MELRANEX_exists("MELRANEX_IDENTITY_PROF"))
            Assert.False(ipc.DOCSVAULT_exists("MELRANEX_IDENTITY_PROF"))
            ipc.setAndSendMessage(" ADSV?/tmp/a.docx?12?SV?ZENVAVAN_TO_WORD ", "MELRANEX_IDENTITY_PROF")
        End Using
    End Sub
End Class
