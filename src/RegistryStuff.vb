Option Strict Off
Option Explicit On

Imports Microsoft.Win32

''' <summary>
''' Windows registry helpers. A root key is given as its Win32 handle value (&amp;H80000000
''' classes root, &amp;H80000001 current user, &amp;H80000002 local machine ...), which is also the
''' RegistryHive value. The Reg... functions answer with Win32 codes: 0 done, 2 not found,
''' 5 access denied, 6 invalid root key.
''' </summary>
Module RegistryStuff

    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Const REG_DWORD As Integer = 4
    Const ERROR_SUCCESS As Integer = 0
    Const ERROR_FILE_NOT_FOUND As Integer = 2
    Const ERROR_ACCESS_DENIED As Integer = 5
    Const ERROR_INVALID_HANDLE As Integer = 6

    ' Keys opened by RegOpenKey; the handle handed back is the position here plus one.
    Private OpenedKeys As New List(Of RegistryKey)

    Private Function RootKey(ByVal hKey As Integer) As RegistryKey
        If Not [Enum].IsDefined(GetType(RegistryHive), hKey) Then Throw New ArgumentOutOfRangeException("hKey")
        Return RegistryKey.OpenBaseKey(CType(hKey, RegistryHive), RegistryView.Default)
    End Function

    Private Function ErrCode(ByVal ex As Exception) As Integer
        If TypeOf ex Is ArgumentOutOfRangeException Then Return ERROR_INVALID_HANDLE
        If TypeOf ex Is ArgumentException Then Return ERROR_FILE_NOT_FOUND
        Return ERROR_ACCESS_DENIED
    End Function

    ''' <summary>
    ''' Returns the value sValueName of key sKeyName under root hKey as text, or pDefault when the
    ''' key or value is not there or cannot be read. Unless pSilent, a failure is traced.
    ''' </summary>
    Public Function regQuery_A_Key(ByVal hKey As Integer, ByVal sKeyName As String, ByVal sValueName As String _
                                   , Optional ByVal pSilent As Boolean = False, Optional ByVal pDefault As Object = Nothing _
                                   , Optional ByRef pOutReason As String = "") As String
        pOutReason = ""
        Try
            Using Root As RegistryKey = RootKey(hKey), Key As RegistryKey = Root.OpenSubKey(sKeyName.TrimEnd("\"c))
                If Key Is Nothing Then
                    pOutReason = "Registry key not found " & sKeyName
                    Return pDefault
                End If
                Return Key.GetValue(sValueName, pDefault)
            End Using
        Catch ex As Exception
            pOutReason = "Registry read " & sKeyName & "\" & sValueName & " failed " & ex.Message
            If Not pSilent Then fnDebug(pOutReason)
            Return pDefault
        End Try
    End Function

    ''' <summary>
    ''' Creates key sKeyName under root hKey if needed and sets its value sValueName to vValue
    ''' (lType 4 a DWORD, otherwise text). Returns 0 when written, else the Win32 code.
    ''' </summary>
    Public Function regCreate_Key_Value(ByVal hKey As Integer, ByVal sKeyName As String, ByVal sValueName As String _
                                        , ByVal vValue As Object, ByVal lType As Integer) As Integer
        Try
            Using Root As RegistryKey = RootKey(hKey), Key As RegistryKey = Root.CreateSubKey(sKeyName)
                Key.SetValue(sValueName, vValue, If(lType = REG_DWORD, RegistryValueKind.DWord, RegistryValueKind.String))
            End Using
            Return ERROR_SUCCESS
        Catch ex As Exception
            fnDebug("Registry write " & sKeyName & "\" & sValueName & " failed " & ex.Message)
            Return ErrCode(ex)
        End Try
    End Function

    Public Function regDoes_Key_Exist(ByVal hKey As Integer, ByVal sKeyName As String) As Boolean
        Try
            Using Root As RegistryKey = RootKey(hKey), Key As RegistryKey = Root.OpenSubKey(sKeyName.TrimEnd("\"c))
                Return Key IsNot Nothing
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes the value sValueName from key sKeyName. Returns 0 when removed, else the Win32 code.
    ''' </summary>
    Public Function regDelete_Sub_Key(ByVal hKey As Integer, ByVal sKeyName As String, ByVal sValueName As String) As Integer
        Try
            Using Root As RegistryKey = RootKey(hKey), Key As RegistryKey = Root.OpenSubKey(sKeyName, True)
                If Key Is Nothing Then Return ERROR_FILE_NOT_FOUND
                Key.DeleteValue(sValueName)
            End Using
            Return ERROR_SUCCESS
        Catch ex As Exception
            Return ErrCode(ex)
        End Try
    End Function

    ''' <summary>
    ''' Removes the key sSubKeyName, which must have no subkeys, from key sKeyName.
    ''' </summary>
    Public Function regDelete_A_Key(ByVal hKey As Integer, ByVal sKeyName As String, ByVal sSubKeyName As String) As Integer
        Try
            Using Root As RegistryKey = RootKey(hKey), Key As RegistryKey = Root.OpenSubKey(sKeyName, True)
                If Key Is Nothing Then Return ERROR_FILE_NOT_FOUND
                Key.DeleteSubKey(sSubKeyName)
            End Using
            Return ERROR_SUCCESS
        Catch ex As Exception
            Return ErrCode(ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens key lpSubKey under root hKey and hands back its handle in phkResult.
    ''' </summary>
    Public Function RegOpenKey(ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
        Dim Key As RegistryKey
        phkResult = 0
        Try
            Key = RootKey(hKey).OpenSubKey(lpSubKey.TrimEnd("\"c))
            If Key Is Nothing Then Return ERROR_FILE_NOT_FOUND
            OpenedKeys.Add(Key)
            phkResult = OpenedKeys.Count
            Return ERROR_SUCCESS
        Catch ex As Exception
            Return ErrCode(ex)
        End Try
    End Function

    ''' <summary>
    ''' Removes key lpSubKey, which must have no subkeys, from root hKey.
    ''' </summary>
    Public Function RegDeleteKey(ByVal hKey As Integer, ByVal lpSubKey As String) As Integer
        Try
            Using Root As RegistryKey = RootKey(hKey)
                Root.DeleteSubKey(lpSubKey)
            End Using
            Return ERROR_SUCCESS
        Catch ex As Exception
            Return ErrCode(ex)
        End Try
    End Function

End Module
