' Stand-in for Windows, which keeps the user's locale in HKCU\Control Panel\International\LocaleName
' (read by RegistryCountry). Mono's registry has no such value, so this writes it there from the
' machine's locale: LANG de_DE.UTF-8 gives de-DE; en-US when LANG is unset, C or POSIX.
Public Module LocaleName
    Sub Main()
        Write(Environment.GetEnvironmentVariable("LANG"))
    End Sub

    Public Sub Write(ByVal lang As String)
        Dim name As String = Split(lang & "", ".")(0).Replace("_", "-")
        If Len(name) < 2 Or name = "POSIX" Then name = "en-US"
        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Control Panel\International")
            key.SetValue("LocaleName", name)
        End Using
    End Sub
End Module
