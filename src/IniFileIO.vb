' Reads and writes string settings in an INI file through the Win32 private-profile functions,
' with section and key names for serial port settings kept under the COMSET section. Callers read
' with one of the two GetINIValue overloads, passing the key before the section, and write with
' SetINIValue, which takes the value first.
Option Strict Off
Option Explicit On

Module IniFileIO

    ''' <summary>
    ''' A bare file name with no path, so the Win32 profile functions resolve it against the Windows
    ''' directory rather than the working folder.
    ''' </summary>
    Public Const APP_INIFILE As String = "1861Wedge.ini"

    'INIFILE 각종 변수에 주는 Section
    Public Const INI_SECTION_COMSET As String = "COMSET"


    'INIFILE 각종 변수에 주는 Key - COMSET
    Public Const INI_KEY_PORTNUM As String = "PORTNUM" 'COMM포트변수에 주어지는 KEY값
    Public Const INI_KEY_BAUD As String = "BAUD"
    Public Const INI_KEY_DATABITS As String = "DATABITS"
    Public Const INI_KEY_PARITY As String = "PARITY"
    Public Const INI_KEY_STOPBITS As String = "STOPBITS"
    Public Const INI_KEY_HANDSHAKE As String = "HANDSHAKE"

    'Win32 INI File중 대표적인 Function
    Public Declare Function GetPrivateProfileString Lib "KERNEL32.DLL" _
                            Alias "GetPrivateProfileStringA" _
                            (ByVal lpAppName As String, _
                            ByVal lpKeyName As String, _
                            ByVal lpDefault As String, _
                            ByVal lpReturnedString As String, _
                            ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Declare Function WritePrivateProfileString Lib "KERNEL32.DLL" _
                            Alias "WritePrivateProfileStringA" _
                            (ByVal lpAppName As String, _
                            ByVal lpKeyName As String, _
                            ByVal lpString As String, _
                            ByVal lpFileName As String) As Integer


    Public Function GetINIValue(ByRef strKey As String, ByRef strSection As String, ByVal strININame As String) As String
        '구성 : strini = 조회하고자 하는 Key값, strsection = 조회하고자 하는 Section값
        '        strININame = 찾아가만 하는 INI파일 이름

        Dim stringbuffer As String

        ' The 255-space buffer caps a returned value at 254 characters, leaving room for the
        ' terminating null the API writes after the text.
        stringbuffer = Space(255)

        GetPrivateProfileString(strSection, strKey, "", stringbuffer, Len(stringbuffer), strININame)

        ' Cuts the text at the first null. A missing key yields the empty default, so the null
        ' sits at position 1 and the result is an empty string.
        GetINIValue = Left(stringbuffer, InStr(1, stringbuffer, vbNullChar) - 1)

    End Function


    Public Function GetINIValue(ByVal strKey As String, ByVal strSection As String, ByVal strININame As String, ByVal strDefault As String) As String

        Dim strstringbuffer As String
        Dim strTmp_val As String

        strstringbuffer = Space(255)

        GetPrivateProfileString(strSection, strKey, "", strstringbuffer, strstringbuffer.Length, strININame)

        strTmp_val = GblComFunc.NullTrim(strstringbuffer, True)
        'null문자 제거

        If strTmp_val = String.Empty Or strTmp_val = "" Then
            ' An empty result, from a missing key (the API default is empty) or a blank value,
            ' falls back to the caller's default.
            strTmp_val = strDefault
        End If

        GetINIValue = strTmp_val

    End Function

    Public Function SetINIValue(ByVal strValue As String, ByRef strKey As String, ByRef strSection As String, ByVal strININame As String) As Boolean

        ' A nonzero return from the API becomes True, and zero (a failed write) becomes False.
        SetINIValue = CBool(WritePrivateProfileString(strSection, strKey, strValue, strININame))

    End Function

End Module
