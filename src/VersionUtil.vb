' Reads version numbers from the running program, or from an assembly file given by path, and
' formats them as text. GetBuild formats the assembly version. GetVersionInfo pairs that build
' number with the informational version attribute when one exists. The label functions then show
' the release number, and they add the build only when the two differ. When a path is given, the
' file is loaded separately by each of GetBuild and GetVersionInfo.
Imports System.IO
Imports System.Reflection
Imports System.Text

Public Class VersionUtil

    Public Class VersionInfo
        Public ReleaseNumber As String
        Public BuildNumber As String

        ''' <summary>
        ''' The two numbers differ only when the informational version attribute exists and does not
        ''' match the formatted build.
        ''' </summary>
        Public Function IsRelease() As Boolean
            Return ReleaseNumber <> BuildNumber
        End Function
    End Class

    ' Return build only
    Public Shared Function GetBuild(Optional ByVal assemblyPath As String = Nothing) As String
        Dim a As Assembly = If(assemblyPath Is Nothing, GetRunningAssembly(), Assembly.Load(File.ReadAllBytes(assemblyPath)))

        If a Is Nothing Then
            a = Assembly.GetExecutingAssembly()
        End If

        ' A version of 5.3.1200.7 formats as "5.03.1200.7". Minor is padded to two digits, and
        ' MinorRevision is the low 16 bits of the revision.
        Return String.Format("{0}.{1:00}.{2}.{3}", a.GetName().Version.Major, a.GetName().Version.Minor, a.GetName().Version.Build, a.GetName().Version.MinorRevision)
    End Function

    Public Shared Function GetVersionInfo(Optional ByVal assemblyPath As String = Nothing) As VersionInfo
        Dim a As Assembly = If(assemblyPath Is Nothing, GetRunningAssembly(), Assembly.Load(File.ReadAllBytes(assemblyPath)))
        Dim build As String = VersionUtil.GetBuild(assemblyPath)

        Dim releaseNumber As String = build
        Dim attributes = a.GetCustomAttributes(GetType(AssemblyInformationalVersionAttribute), False)

        ' If the attribute text equals the build string, releaseNumber stays the build and
        ' IsRelease returns False.
        If attributes.Length > 0 AndAlso releaseNumber <> DirectCast(attributes(0), AssemblyInformationalVersionAttribute).InformationalVersion Then
            releaseNumber = DirectCast(attributes(0), AssemblyInformationalVersionAttribute).InformationalVersion
        End If

        Return New VersionInfo() With {.ReleaseNumber = releaseNumber, .BuildNumber = build}
    End Function

    Private Shared Function GetRunningAssembly() As Assembly
        ' GetEntryAssembly returns Nothing in some hosts, so the assembly holding this code is
        ' used instead.
        Dim a As Assembly = Assembly.GetEntryAssembly()

        If a Is Nothing Then
            a = Assembly.GetExecutingAssembly()
        End If

        Return a
    End Function

    Public Shared Function GetAppVersion(Optional ByVal assemblyPath As String = Nothing) As String
        Dim info = GetVersionInfo(assemblyPath)
        Dim sb As New StringBuilder()
        sb.AppendFormat("The Retail Operating System" & vbCrLf & "by ObleTia Pty Ltd  Copyright (C) 2000-{0:yyyy}" & vbCrLf, Date.Now)
        sb.Append(GetVersionLabel(info))
        Return sb.ToString()
    End Function

    Public Shared Function GetVersionLabel(ByVal vi As VersionInfo) As String
        Dim sb As New StringBuilder()
        sb.AppendFormat("Version: {0}", vi.ReleaseNumber)

        ' For release 5.3 and build 5.03.1200.7, this gives "Version: 5.3  Build: 5.03.1200.7".
        If vi.IsRelease() Then
            sb.AppendFormat("  Build: {0}", vi.BuildNumber)
        End If

        Return sb.ToString()
    End Function

    Public Shared Function GetVersionLabel(Optional ByVal assemblyPath As String = Nothing) As String
        Return GetVersionLabel(GetVersionInfo(assemblyPath))
    End Function
End Class
