Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Thin wrappers over user32, advapi32 and kernel32, plus a registry reader that picks the 32- or
''' 64-bit registry view.
''' </summary>
Public Class API
    Public Const SB_VERT As Integer = 1
    Public Const SB_THUMBPOSITION As Integer = 4
    Public Const SB_BOTTOM As Integer = 7
    Public Const WM_VSCROLL As Integer = 277
    ''' <summary>
    ''' With WM_SETREDRAW, wParam 0 stops the control repainting and 1 restarts it. SuspendDrawing
    ''' and ResumeDrawing rely on this.
    ''' </summary>
    Public Const WM_SETREDRAW As Integer = &HB '11

    <DllImport("user32.dll")>
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    End Function
    <DllImport("user32.dll")>
    Public Shared Function HideCaret(ByVal hWnd As IntPtr) As Boolean
    End Function
    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Public Shared Function GetScrollPos(ByVal hWnd As IntPtr, ByVal nBar As Integer) As Integer

    End Function
    <DllImport("user32.dll")>
    Public Shared Function SetScrollPos(ByVal hWnd As IntPtr, ByVal nBar As Integer, ByVal nPos As Integer, ByVal bRedraw As Boolean) As Integer
    End Function
    <Runtime.InteropServices.DllImportAttribute("user32.dll")>
    Public Shared Function PostMessageA(ByVal hWnd As IntPtr, ByVal nBar As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Boolean
    End Function

#Region "Registre windows"
    <DllImport("Advapi32.dll")>
    Public Shared Function RegOpenKeyEx(hKey As UIntPtr, lpSubKey As String, ulOptions As UInteger, samDesired As Integer, ByRef phkResult As IntPtr) As UInteger
    End Function
    <DllImport("Advapi32.dll")>
    Public Shared Function RegCloseKey(hKey As IntPtr) As UInteger
    End Function
    <DllImport("advapi32.dll")>
    Public Shared Function RegQueryValueEx(hKey As IntPtr, lpValueName As String, lpReserved As Int32, ByRef lpType As UInteger, lpData As Text.StringBuilder, ByRef lpcbData As UInteger) As Int32
    End Function

    Public Enum EnumRuche As Integer
        HKEY_LOCAL_MACHINE
        HKEY_CURRENT_USER
    End Enum
    Public Enum EnumTypeRequete As Integer
        QueryValue = &H1 'SHADER-Query-the-value-of-a-key-in-the-registry
        SetValue = &H2 'SHADER-Create-or-delete-a-value-in-the-registry
        CreateSubKey = &H4 'Create-a-subkey-of-the-registry
        EnumerateSubKeys = &H8 'Enumerate-the-subkeys-of-the-registry
        Notify = &H10 'SHADER-Receive-notification-when-the-contents-of-the-key-change-and(if-set-in-conjunction-with-the-EnumerateSubKeys-or-QueryValue-rights)-when-the-list-of-subkeys-is-changed
        CreateLink = &H20 'Create-a-symbolic-link-in-the-registry
        WOW64_32Key = &H200 'WOW64(Windows-on-Windows-64-bit)-allows-32-bit-utilities-to-access-both-the-32-bit-and-the-64-bit-portions-of-the-registry-for-64-bit-operating-systems.The-samDesired-flag-allows-access-to-a-specific-portion-of-the-registry.The-WOW64_32Key-flag-allows-access-by-32-bit-utilities-to-the-32-bit-portion-of-the-registry
        WOW64_64Key = &H100 'WOW64-allows-32-bit-utilities-to-access-both-the-32-bit-and-the-64-bit-portions-of-the-registry-for-64-bit-operating-systems.The-samDesired-flag-allows-access-to-a-specific-portion-of-the-registry.The-WOW64_64Key-flag-allows-access-by-32-bit-utilities-to-the-64-bit-portion-of-the-registry64-bit-utilities-can-access-both-the-64-bit-and-the-32-bit-portions-of-the-registry-without-using-the-WOW64_64Key-and-WOW64_32Key-flags
        WOW64_Res = &H300 'This-flag-is-not-defined-by-the-Win32-API.It-is-for-internal-use-only
        Read = &H20019 'Permission-to-enumerate-subkeys-notifications-and-query-the-values-regardless-of-the-platform-architecture
        Write = &H20006 'Permission-to-create-subkeys-in-the-registry-regardless-of-the-platform-architecture
        Execute = &H20019 'Permission-to-enumerate-subkeys-notifications-and-query-the-values-regardless-of-the-platform-architecture
        AllAccess = &HF003F 'Permission-for-all-access-regardless-of-the-platform-architecture -> idem ci-dessus - ~WOW64_Res - File-SPECIFIC_RIGHTS_ALL(&HFFFF)
    End Enum

    ''' <summary>
    ''' Reads one value from a key under HKLM or HKCU. Returns Nothing when the key cannot be
    ''' opened or the value cannot be read.
    ''' </summary>
    Public Shared Function LireRegistre(ByVal Ruche As EnumRuche, ByVal Cle As String, ByVal Propriete As String) As String
        Dim htmp As UIntPtr = Nothing
        Dim handleCle As IntPtr = Nothing
        ' nSize is in bytes. The query updates it to the size it actually wrote.
        Dim nSize As UInteger = 1024
        Dim str As New Text.StringBuilder(1024)
        Try
            'Conversion de la ruche vers la ruche Windows
            Select Case Ruche
                Case EnumRuche.HKEY_LOCAL_MACHINE
                    ' These are the predefined Win32 handle values for the two hives. Any other
                    ' Ruche leaves htmp at zero.
                    htmp = New UIntPtr(2147483650UI)
                Case EnumRuche.HKEY_CURRENT_USER
                    htmp = New UIntPtr(2147483649UI)
            End Select

            'Compatibilité 32/64bits
            Dim Droit As Integer
            ' On a 64-bit system the 64-bit view is requested, so a 32-bit process is not
            ' redirected to the 32-bit copy of the key. The flags use distinct bits, so + acts as
            ' Or.
            If API.EstSysteme64bits = True Then
                Droit = EnumTypeRequete.WOW64_64Key + EnumTypeRequete.QueryValue
            Else
                Droit = EnumTypeRequete.WOW64_32Key + EnumTypeRequete.QueryValue
            End If

            'Ouverture de la clé
            If RegOpenKeyEx(htmp, Cle, 0, Droit, handleCle) <> 0 Then Return Nothing

            'Récupération de la propriété
            If RegQueryValueEx(handleCle, Propriete, 0, Nothing, str, nSize) <> 0 Then Return Nothing
            Return str.ToString
        Finally
            'On referme la clé de registre
            If handleCle <> Nothing Then RegCloseKey(handleCle)
        End Try
    End Function

    ''' <summary>
    ''' Pointer size is 8 bytes only in a 64-bit process.
    ''' </summary>
    Public Shared Function EstProcess64bits() As Boolean
        If IntPtr.Size = 8 Then Return True Else Return False
    End Function

    'Handle the return from the DLL so we can return both
    Public Shared Function EstSysteme64bits() As Boolean
        ' IsWow64Process reports True only for a 32-bit process on a 64-bit system. A native
        ' 64-bit process is therefore added by the Or below.
        Dim retVal As Boolean = False
        'We can check to see if the OS is 64 bit
        'As long as this application is 32 bit it will be redirected if it runs on Vista x64
        'From MSDN.microsoft.com
        If Environment.OSVersion.Version.Major = 5 AndAlso (Environment.OSVersion.Version.Minor >= 1) _
        OrElse Environment.OSVersion.Version.Major >= 6 Then
            ' AndAlso binds tighter than OrElse, so the test reads (5 with minor ≥ 1) or 6 and
            ' later. A failed call counts as not WOW64.
            If Not IsWow64Process(Diagnostics.Process.GetCurrentProcess.Handle, retVal) Then retVal = False
        End If
        retVal = retVal Or EstProcess64bits() 'Au cas ou la dll tronque
        Return retVal
    End Function

    <DllImport("kernel32.dll")>
    Public Shared Function IsWow64Process(hProcess As IntPtr, ByRef wow64Process As Boolean) As Boolean
    End Function

#End Region

    ''' <summary>
    ''' Must be paired with ResumeDrawing on the same control, or the control stays frozen. Reading
    ''' Handle forces creation of the window handle.
    ''' </summary>
    Public Shared Sub SuspendDrawing(ByVal parent As Control)
        SendMessage(parent.Handle, WM_SETREDRAW, 0, 0)
    End Sub
    Public Shared Sub ResumeDrawing(ByVal parent As Control)
        SendMessage(parent.Handle, WM_SETREDRAW, 1, 0)
        ' Re-enabling redraw does not repaint by itself, hence the explicit Refresh.
        parent.Refresh()
    End Sub
End Class
