' Fills an OSVERSIONINFOEX with the running OS version through the Win32 GetVersionExA call. When
' the DLL or entry point cannot be loaded, it falls back to Environment.OSVersion and returns 1,
' so callers read the same structure either way.
Imports System.Runtime.InteropServices

''' <summary>
''' FrmSupport / FrmV7Support 共通の OS バージョン取得 (Win32 API GetVersionEx)。
''' Kernel32.dll の無い環境 (Mono) では Environment.OSVersion から埋める。
''' </summary>
Module OsVersionInfo

    Public Structure OSVERSIONINFOEX
        ''' <summary>
        ''' GetVersionExA reads this size field to tell which structure layout it was given, so
        ''' callers set it before the call; the fallback leaves it as passed.
        ''' </summary>
        Dim dwOSVersionInfoSize As Int32
        Dim dwMajorVersion As Int32
        Dim dwMinorVersion As Int32
        Dim dwBuildNumber As Int32
        Dim dwPlatformId As Int32
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=128)>
        Dim szCSDVersion As String
        Dim wServicePackMajor As Int16
        Dim wServicePackMinor As Int16
        Dim wSuiteMask As Int16
        Dim wProductType As Byte
        Dim wReserved As Byte
    End Structure

    ' Win32 APIでOS情報を取得します。
    Private Declare Ansi Function GetVersionExA Lib "Kernel32.dll" (ByRef o As OSVERSIONINFOEX) As Integer

    Public Function GetVersionEx(ByRef o As OSVERSIONINFOEX) As Integer
        Try
            Return GetVersionExA(o)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            ' Only the platform id, version numbers, build and service-pack text are filled here;
            ' the suite mask, product type and service-pack numbers keep the caller's values.
            Dim v As OperatingSystem = Environment.OSVersion
            o.dwPlatformId = CInt(v.Platform)
            o.dwMajorVersion = v.Version.Major
            o.dwMinorVersion = v.Version.Minor
            o.dwBuildNumber = v.Version.Build
            o.szCSDVersion = v.ServicePack
            Return 1
        End Try
    End Function

End Module
