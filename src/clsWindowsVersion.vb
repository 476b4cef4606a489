' Classifies the running OS from Environment.OSVersion, either as a display name or as a
' WindowsTypeEnum value. Both methods test the platform first, then the version numbers, and fall
' back to a default for anything they do not list, e.g. version 6.x.
Option Explicit On

Public Class clsWindowsVersion

    Public Function WindowsVersion() As String
        Dim OSInfo As System.OperatingSystem

        OSInfo = System.Environment.OSVersion

        ' Stays "error" for any platform or version no case matches, such as NT major 6 or a 9x
        ' minor other than 0, 10 or 90.
        WindowsVersion = "error"

        With OSInfo
            Select Case .Platform
                Case PlatformID.Win32Windows
                    ' On the 9x platform the major version is ignored; only the minor number picks
                    ' the release.
                    Select Case .Version.Minor
                        Case 0
                            WindowsVersion = "Windows 95"
                        Case 10
                            If .Version.Revision.ToString = "2222A" Then
                                WindowsVersion = "Windows 98 Second Edition"
                            Else
                                WindowsVersion = "Windows 98"
                            End If
                        Case 90
                            WindowsVersion = "Windows Me"
                    End Select
                Case PlatformID.Win32NT
                    ' E.g. version 5.1 gives Windows XP and 5.2 gives Windows Server 2003; every
                    ' major 3 is reported as NT 3.51.
                    Select Case .Version.Major
                        Case 3
                            WindowsVersion = "Windows NT 3.51"
                        Case 4
                            WindowsVersion = "Windows NT 4.0"
                        Case 5
                            If .Version.Minor = 0 Then
                                WindowsVersion = "Windows 2000"
                            ElseIf .Version.Minor = 1 Then
                                WindowsVersion = "Windows XP"
                            ElseIf .Version.Minor = 2 Then
                                WindowsVersion = "Windows Server 2003"
                            Else
                                WindowsVersion = "Unknown Windows Version"
                            End If
                    End Select
            End Select
        End With
    End Function

    Public Enum WindowsTypeEnum
        XP
        NTor2000
        Server2003
        Other
    End Enum

    ''' <summary>
    ''' Uses the same version tests as WindowsVersion, but every 9x platform and every unlisted NT
    ''' version lands on Other, and NT 3, NT 4 and 2000 share NTor2000.
    ''' </summary>
    Public Function WindowsType() As WindowsTypeEnum


        Dim OSInfo As System.OperatingSystem

        OSInfo = System.Environment.OSVersion

        With OSInfo
            Select Case .Platform
                Case PlatformID.Win32NT
                    Select Case .Version.Major
                        Case 3
                            Return WindowsTypeEnum.NTor2000
                        Case 4
                            Return WindowsTypeEnum.NTor2000
                        Case 5
                            If .Version.Minor = 0 Then
                                Return WindowsTypeEnum.NTor2000
                            ElseIf .Version.Minor = 1 Then
                                Return WindowsTypeEnum.XP
                            ElseIf .Version.Minor = 2 Then
                                Return WindowsTypeEnum.Server2003
                            End If
                    End Select
            End Select
        End With

        Return WindowsTypeEnum.Other
    End Function


End Class
