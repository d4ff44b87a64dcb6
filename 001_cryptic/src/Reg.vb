Imports System
Imports Microsoft.Win32

Module Reg

    ''' <summary>
    ''' Every routine in this module clears err_regstr first and sets it to the exception message on
    ''' failure. Callers therefore check it right after the call they care about.
    ''' </summary>
    Public err_regstr As String

    ''' <summary>
    ''' Reads the string value f_parm under the application's CRYPTIC key in
    ''' HKEY_CURRENT_USER\SOFTWARE, or under its subkey f_folder when f_folder is non-empty. DefVal
    ''' is returned when the value is absent or on error.
    ''' </summary>
    Public Function GetKey(ByVal f_folder As String, ByVal f_parm As String, Optional ByVal DefVal As String = "") As String
        Dim S As String = ""
        Dim pRL As RegistryKey
        err_regstr = ""
        Try
            ' CreateSubKey opens each level or creates it, so even a read creates the key path.
            If f_folder.Length > 0 Then
                pRL = Registry.CurrentUser.CreateSubKey("SOFTWARE").CreateSubKey("JalreLix").CreateSubKey("CRYPTIC").CreateSubKey(f_folder)
            Else
                pRL = Registry.CurrentUser.CreateSubKey("SOFTWARE").CreateSubKey("JalreLix").CreateSubKey("CRYPTIC")
            End If
            ' GetValue returns Object, which is converted to String on assignment. A value that
            ' cannot convert lands in the catch, which returns DefVal.
            S = pRL.GetValue(f_parm, DefVal)
            pRL.Close()
        Catch e As Exception
            err_regstr = e.Message.ToString
            S = DefVal
        End Try
        Return S
    End Function

    ''' <summary>
    ''' Writes f_value as a string value at the same location GetKey reads, creating the keys if
    ''' needed.
    ''' </summary>
    Public Sub SaveKey(ByVal f_folder As String, ByVal f_parm As String, ByVal f_value As String)
        Dim pRL As RegistryKey
        err_regstr = ""
        Try
            If f_folder.Length > 0 Then
                pRL = Registry.CurrentUser.CreateSubKey("SOFTWARE").CreateSubKey("JalreLix").CreateSubKey("CRYPTIC").CreateSubKey(f_folder)
            Else
                pRL = Registry.CurrentUser.CreateSubKey("SOFTWARE").CreateSubKey("JalreLix").CreateSubKey("CRYPTIC")
            End If
            pRL.SetValue(f_parm, f_value)
            pRL.Close()
        Catch e As Exception
            err_regstr = e.Message.ToString
        End Try
    End Sub

    Public Function GetBinaryKey(ByVal f_folder As String, ByVal f_parm As String) As Byte()
        ' The fallback is 16 spaces encoded with textConverter. It is returned when the value is
        ' missing or on error.
        Dim S() As Byte = textConverter.GetBytes("                ")
        Dim pRL As RegistryKey
        err_regstr = ""
        Try
            If f_folder.Length > 0 Then
                pRL = Registry.CurrentUser.CreateSubKey("SOFTWARE").CreateSubKey("JalreLix").CreateSubKey("CRYPTIC").CreateSubKey(f_folder)
            Else
                pRL = Registry.CurrentUser.CreateSubKey("SOFTWARE").CreateSubKey("JalreLix").CreateSubKey("CRYPTIC")
            End If
            GetBinaryKey = pRL.GetValue(f_parm, S)
            pRL.Close()
        Catch e As Exception
            err_regstr = e.Message.ToString
            GetBinaryKey = S
        End Try
    End Function

    ''' <summary>
    ''' The value kind is set explicitly to Binary so GetBinaryKey reads it back as a byte array.
    ''' </summary>
    Public Sub SaveBinaryKey(ByVal f_folder As String, ByVal f_parm As String, ByVal f_value() As Byte)
        Dim pRL As RegistryKey
        err_regstr = ""
        Try
            If f_folder.Length > 0 Then
                pRL = Registry.CurrentUser.CreateSubKey("SOFTWARE").CreateSubKey("JalreLix").CreateSubKey("CRYPTIC").CreateSubKey(f_folder)
            Else
                pRL = Registry.CurrentUser.CreateSubKey("SOFTWARE").CreateSubKey("JalreLix").CreateSubKey("CRYPTIC")
            End If
            pRL.SetValue(f_parm, f_value, RegistryValueKind.Binary)
            pRL.Close()
        Catch e As Exception
            err_regstr = e.Message.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Deletes subkey f_folder with all its subkeys and values. A folder that does not exist
    ''' throws, which only sets err_regstr.
    ''' </summary>
    Public Sub RemoveKeyFolder(ByVal f_folder As String)
        err_regstr = ""
        Try
            Dim pRK As RegistryKey = Registry.CurrentUser.CreateSubKey("SOFTWARE").CreateSubKey("JalreLix").CreateSubKey("CRYPTIC")
            pRK.DeleteSubKeyTree(f_folder)
            pRK.Close()
        Catch e As Exception
            err_regstr = e.Message.ToString
        End Try
    End Sub

    ''' <summary>
    ''' OpenSubKey returns Nothing for an absent key instead of creating it. The key is opened
    ''' writable, so a denied write access falls into the catch and yields False.
    ''' </summary>
    Public Function ExistKeyFolder(ByVal f_folder As String) As Boolean
        Dim pRK As RegistryKey
        Dim rtn As Boolean = False
        err_regstr = ""
        Try
            pRK = Registry.CurrentUser.OpenSubKey("SOFTWARE\\JalreLix\\CRYPTIC\\" & f_folder, True)
            If Not pRK Is Nothing Then
                rtn = True
                pRK.Close()
            End If
        Catch e As Exception
            err_regstr = e.Message.ToString
        End Try
        Return rtn
    End Function

End Module
