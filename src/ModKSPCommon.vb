Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Common helpers: the program's folder, the current directory, date and time as digits,
''' centring a form, the command line, INI files and the error log.
''' </summary>
Module ModKSPCommon
    ''' <summary>
    ''' The command-line arguments from index 1, filled by KSPGetCommandLine.
    ''' </summary>
    Public G_CmdLineArgs() As String

    ''' <summary>
    ''' The log level that is always written.
    ''' </summary>
    Public Const G_MyLOGLevelAlways As Integer = 0

    ''' <summary>
    ''' The folder that holds the program.
    ''' </summary>
    Public Function KSPMyAppDir() As String
        Return AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)
    End Function

    Public Function KSPGetCurrentDir() As String
        Return Directory.GetCurrentDirectory()
    End Function

    Public Sub KSpSetCurrentDir(ByVal sPath As String)
        Directory.SetCurrentDirectory(sPath)
    End Sub

    ''' <summary>
    ''' Today as yyyyMMdd.
    ''' </summary>
    Public Function KSPToday2() As String
        Return Date.Now.ToString("yyyyMMdd")
    End Function

    ''' <summary>
    ''' The time as HHmmss.
    ''' </summary>
    Public Function KSPTime() As String
        Return Date.Now.ToString("HHmmss")
    End Function

    Public Sub KSPCenterForm(ByVal objForm As Form)
        Dim rArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        objForm.StartPosition = FormStartPosition.Manual
        objForm.Location = New Point(rArea.Left + (rArea.Width - objForm.Width) \ 2, rArea.Top + (rArea.Height - objForm.Height) \ 2)
    End Sub

    ''' <summary>
    ''' Returns the count of command-line arguments and puts them in G_CmdLineArgs from index 1.
    ''' </summary>
    Public Function KSPGetCommandLine() As Integer
        G_CmdLineArgs = Environment.GetCommandLineArgs()
        Return G_CmdLineArgs.Length - 1
    End Function

    ''' <summary>
    ''' Reads KEY=VALUE from [SECTION] of an INI file, both matched whatever their case. The default
    ''' is returned when the file, the section or the key is missing.
    ''' </summary>
    Public Function KSPDoGetIniString(ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String, ByVal sFile As String) As String
        Dim iInsert As Integer
        Dim iLine As Integer
        If Not File.Exists(sFile) Then
            Return sDefault
        End If
        Dim sLines() As String = File.ReadAllLines(sFile)
        iLine = KSPIniFindKey(sLines, sSection, sKey, iInsert)
        If iLine < 0 Then
            Return sDefault
        End If
        Return sLines(iLine).Substring(sLines(iLine).IndexOf("="c) + 1)
    End Function

    ''' <summary>
    ''' KSPDoGetIniString with the value trimmed.
    ''' </summary>
    Public Function KSPDoGetIniString2(ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String, ByVal sFile As String) As String
        Return KSPDoGetIniString(sSection, sKey, sDefault, sFile).Trim()
    End Function

    ''' <summary>
    ''' Writes KEY=VALUE into [SECTION] of an INI file: the key's line is replaced, or added at the
    ''' end of the section; the file and the section are made where they are missing.
    ''' </summary>
    Public Sub KSPDoSetIniString(ByVal sSection As String, ByVal sKey As String, ByVal sValue As String, ByVal sFile As String)
        Dim iInsert As Integer
        Dim iLine As Integer
        Dim sLines As New List(Of String)
        If File.Exists(sFile) Then
            sLines.AddRange(File.ReadAllLines(sFile))
        End If
        iLine = KSPIniFindKey(sLines, sSection, sKey, iInsert)
        If iLine >= 0 Then
            sLines(iLine) = sKey & "=" & sValue
        Else
            If iInsert < 0 Then
                sLines.Add("[" & sSection & "]")
                iInsert = sLines.Count
            End If
            sLines.Insert(iInsert, sKey & "=" & sValue)
        End If
        File.WriteAllLines(sFile, sLines)
    End Sub

    ''' <summary>
    ''' Returns the line of the key in the section, or -1. iInsert is the line after the section's
    ''' last entry, or -1 when there is no such section.
    ''' </summary>
    Private Function KSPIniFindKey(ByVal sLines As IList(Of String), ByVal sSection As String, ByVal sKey As String, ByRef iInsert As Integer) As Integer
        Dim bInSection As Boolean = False
        Dim s1 As String
        Dim iEq As Integer
        iInsert = -1
        For i As Integer = 0 To sLines.Count - 1
            s1 = sLines(i).Trim()
            If s1.StartsWith("[") AndAlso s1.EndsWith("]") Then
                bInSection = String.Equals(s1.Substring(1, s1.Length - 2).Trim(), sSection, StringComparison.OrdinalIgnoreCase)
                If bInSection Then
                    iInsert = i + 1
                End If
            ElseIf bInSection AndAlso s1 <> "" Then
                iEq = s1.IndexOf("="c)
                If iEq > 0 AndAlso String.Equals(s1.Substring(0, iEq).Trim(), sKey, StringComparison.OrdinalIgnoreCase) Then
                    Return i
                End If
                iInsert = i + 1
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Sets the name that the log files start with.
    ''' </summary>
    Public Sub KSPLoggingInit_WithMainName(ByVal sMainName As String)
        G_LOGMainName = sMainName
    End Sub

    ''' <summary>
    ''' Writes "kind:message" to the day-of-month log.
    ''' </summary>
    Public Sub KSPWrite_Logging(ByVal iLevel As Integer, ByVal iKind As Integer, ByVal sMsg As String)
        Call DoLog1_DayOfMonth(iKind.ToString & ":" & sMsg)
    End Sub
End Module
