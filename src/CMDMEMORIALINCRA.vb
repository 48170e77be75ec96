Imports Autodesk.AutoCAD.Runtime
Imports Autodesk.AutoCAD.ApplicationServices

Public Class CMDMEMORIALINCRA

    ' The form reads and writes MEMREG with OpenSubKey, so the key is created first when missing.
    ' The host carries out the action recorded in VXTIPO after the dialog closes.
    <CommandMethod("MEMORIALINCRA")>
    Public Sub MEMORIALINCRA()
        K_MEMREG = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(MEMREG, Microsoft.Win32.RegistryKeyPermissionCheck.ReadWriteSubTree)
        K_MEMREG.Close()
        Dim F1 As New FormMEMORIALINCRA
        Application.ShowModalDialog(F1)
        F1.Dispose()
    End Sub

End Class
