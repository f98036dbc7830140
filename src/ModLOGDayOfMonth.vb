Option Strict On
Option Explicit On

Imports System.IO

''' <summary>
''' Day-of-month log: one file for each day 01 to 31 in the LOG folder of the program's folder. A
''' file last written on an earlier date is begun afresh.
''' </summary>
Module ModLOGDayOfMonth
    ''' <summary>
    ''' The start of the log file names, set by KSPLoggingInit_WithMainName.
    ''' </summary>
    Public G_LOGMainName As String = ""

    Public Sub DoLog1_DayOfMonth(ByVal sMsg As String)
        Dim sFolder As String = Path.Combine(KSPMyAppDir(), "LOG")
        Dim sFile As String = Path.Combine(sFolder, G_LOGMainName & "_" & Date.Now.ToString("dd") & ".LOG")
        Dim bAppend As Boolean

        Directory.CreateDirectory(sFolder)
        bAppend = File.Exists(sFile) AndAlso File.GetLastWriteTime(sFile).Date = Date.Today
        Using sw As New StreamWriter(sFile, bAppend)
            sw.WriteLine(DoRetNowTime4LogEtc() & " " & sMsg)
        End Using
    End Sub
End Module
