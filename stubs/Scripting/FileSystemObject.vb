' Stand-in for the COM library Scripting (scrrun.dll): FileSystemObject.Drives, Drive.DriveType / Path,
' DriveTypeConst, the members that 081_ITZP ClsITZ015 calls. The drives come from System.IO.DriveInfo.
Imports System.IO

Public Enum DriveTypeConst
    UnknownType = 0
    Removable = 1
    Fixed = 2
    Remote = 3
    CDRom = 4
    RamDisk = 5
End Enum

Public Class Drive
    Private ReadOnly m_info As DriveInfo

    Friend Sub New(ByVal info As DriveInfo)
        m_info = info
    End Sub

    ' "C:" の形(末尾の区切りなし)。呼び出し側が & "\" でルートにするので、"/" のルートは空文字
    Public ReadOnly Property Path As String
        Get
            Return m_info.Name.TrimEnd("\"c, "/"c)
        End Get
    End Property

    Public ReadOnly Property DriveType As DriveTypeConst
        Get
            Select Case m_info.DriveType
                Case IO.DriveType.Removable : Return DriveTypeConst.Removable
                Case IO.DriveType.Fixed : Return DriveTypeConst.Fixed
                Case IO.DriveType.Network : Return DriveTypeConst.Remote
                Case IO.DriveType.CDRom : Return DriveTypeConst.CDRom
                Case IO.DriveType.Ram : Return DriveTypeConst.RamDisk
                Case Else : Return DriveTypeConst.UnknownType
            End Select
        End Get
    End Property
End Class

<System.Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject
    ''' <summary>
    ''' Scripting's FileSystemObject.Drives is a Drives collection with Count and Item; this stub
    ''' returns a new List of Drive on every read.
    ''' </summary>
    Public ReadOnly Property Drives As IEnumerable(Of Drive)
        Get
            Dim lst As New List(Of Drive)
            For Each d As DriveInfo In DriveInfo.GetDrives()
                lst.Add(New Drive(d))
            Next
            Return lst
        End Get
    End Property
End Class
