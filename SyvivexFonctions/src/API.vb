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
        QueryValue = &H1 'Query the values of a registry key
        SetValue = &H2 'Create or delete a value in the registry
        CreateSubKey = &H4 'Create a subkey of the registry
        EnumerateSubKeys = &H8 'Enumerate the subkeys of the registry
        Notify = &H10 'Receive notification when the contents of the key change and, with EnumerateSubKeys or QueryValue, when the list of subkeys changes
        CreateLink = &H20 'Create a symbolic link in the registry
        WOW64_32Key = &H200 'On a 64-bit system, access the 32-bit portion of the registry
        WOW64_64Key = &H100 'On a 64-bit system, access the 64-bit portion of the registry from a 32-bit process; a 64-bit process sees it without either flag
        WOW64_Res = &H300 'Not defined by the Win32 API: for internal use only
        Read = &H20019 'Permission to enumerate subkeys, be notified and query the values, whatever the platform architecture
        Write = &H20006 'Permission to create subkeys in the registry, whatever the platform architecture
        Execute = &H20019 'Same as Read
        AllAccess = &HF003F 'Permission for all access, whatever the platform architecture
    End Enum

    ''' <summary>
    ''' Reads one value from a key under HKLM or HKCU. Returns Nothing when the key cannot be
    ''' opened or the value cannot be read.
    ''' </summary>
    Public Shared Function LireRegistre(ByVal Ruche As EnumRuche, ByVal Cle As String, ByVal Propriete As String) As String
        Dim handleRuche As UIntPtr = Nothing
        Dim handleCle As IntPtr = Nothing
        ' nSize is in bytes. The query updates it to the size it actually wrote.
        Dim nSize As UInteger = 1024
        Dim valeur As New Text.StringBuilder(1024)
        Try
            'Conversion de la ruche vers la ruche Windows
            Select Case Ruche
                Case EnumRuche.HKEY_LOCAL_MACHINE
                    ' These are the predefined Win32 handle values for the two hives. Any other
                    ' Ruche leaves handleRuche at zero.
                    handleRuche = New UIntPtr(2147483650UI)
                Case EnumRuche.HKEY_CURRENT_USER
                    handleRuche = New UIntPtr(2147483649UI)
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
            If RegOpenKeyEx(handleRuche, Cle, 0, Droit, handleCle) <> 0 Then Return Nothing

            'Récupération de la propriété
            If RegQueryValueEx(handleCle, Propriete, 0, Nothing, valeur, nSize) <> 0 Then Return Nothing
            Return valeur.ToString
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
