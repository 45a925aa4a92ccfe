' Reads, writes and removes string values under subkeys of HKEY_LOCAL_MACHINE. Each function opens
' its key, acts on it and closes it, so no registry handle is kept between calls.
Option Strict On
Option Explicit On 
Module RegAccess

    Public Function GetReg(ByRef key As String, ByRef nm As String) As String
        Dim moduleKey As Microsoft.Win32.RegistryKey
        Dim databuf As String

        moduleKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key, False)
        ' Stays empty when the key or the value is missing.
        GetReg = ""
        If moduleKey Is Nothing Then
            Exit Function
        End If

        databuf = CStr(moduleKey.GetValue(nm))

        if databuf <> Nothing then
            GetReg = databuf
        end if

        moduleKey.Close()

    End Function

    Public Function SetReg(ByRef key As String, ByRef nm As String, ByRef data As String) As Boolean

        Dim moduleKey As Microsoft.Win32.RegistryKey

        ' Creates the key when it is missing, so a write needs no earlier setup.
        moduleKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
            moduleKey.SetValue(nm, data)

        SetReg = True

        moduleKey.Close()

    End Function

    Public Function DeleteReg(ByRef key As String, ByRef nm As String) As Boolean

        Dim moduleKey As Microsoft.Win32.RegistryKey

        moduleKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(key, True)
        ' Passing False means no error is raised when the value, or a subkey with the same name,
        ' is absent.
        moduleKey.DeleteValue(nm, False)
        moduleKey.DeleteSubKey(nm, False)
        DeleteReg = True
        moduleKey.Close()

    End Function
End Module
