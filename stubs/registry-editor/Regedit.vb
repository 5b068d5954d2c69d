' Stand-in for the Windows registry editor, which this machine lacks; stubs/regedit starts it. Like
' regedit, it opens at the key named by LastKey under
' HKCU\Software\Microsoft\Windows\CurrentVersion\Applets\RegEdit: it prints that key of
' HKEY_LOCAL_MACHINE and its values, then stays open until it is ended.
Imports Microsoft.Win32

Module Regedit
    Sub Main()
        Dim lastKey = CStr(Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\RegEdit")?.GetValue("LastKey"))
        Console.WriteLine("regedit: " & lastKey)
        Dim key = Registry.LocalMachine.OpenSubKey(If(lastKey, "").Replace("HKEY_LOCAL_MACHINE\", ""))
        For Each name In If(key?.GetValueNames(), {})
            Console.WriteLine("  {0} = {1}", name, key.GetValue(name))
        Next
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module
