Imports System.Runtime.InteropServices

Friend Module PInvoke
    ''' <summary>
    ''' Declared Unicode so strings marshal as UTF-16, matching the LPWStr fields; the Integer
    ''' result is the call's HRESULT.
    ''' </summary>
    Public Declare Unicode Function SHOpenWithDialog Lib "shell32.dll" (ByVal hWndParent As IntPtr, ByRef oOAI As tagOPENASINFO) As Integer

    ''' <summary>
    ''' Unix only: opens a native library with the given RTLD_ flags and returns its handle.
    ''' </summary>
    Public Declare Ansi Function dlopen Lib "libdl.so.2" (ByVal fileName As String, ByVal flags As Integer) As IntPtr

    <Flags()>
    Enum tagOPEN_AS_INFO_FLAGS
        OAIF_ALLOW_REGISTRATION = &H1           '/* Show "Always" checkbox */
        OAIF_REGISTER_EXT = &H2                    '/* Perform registration when user clicks OK */
        OAIF_EXEC = &H4                              '/* Exec file after registration */
        OAIF_FORCE_REGISTRATION = &H8       '/* Force the Always check on */
        OAIF_HIDE_REGISTRATION = &H20      '/* Hide the Always check */
        OAIF_URL_PROTOCOL = &H40             '/* cszFile is actually a URI/URL */
        OAIF_FILE_IS_URI = &H80
    End Enum

    ''' <summary>
    ''' Field order and marshaling must match the native OPENASINFO layout: file, class, then a
    ''' 4-byte flags value.
    ''' </summary>
    Structure tagOPENASINFO
        <MarshalAs(UnmanagedType.LPWStr)> Public cszFile As String
        <MarshalAs(UnmanagedType.LPWStr)> Public cszClass As String
        <MarshalAs(UnmanagedType.I4)> Public oaifInFlags As tagOPEN_AS_INFO_FLAGS
    End Structure
End Module
