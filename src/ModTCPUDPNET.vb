' Holds the settings of a TCP/UDP send-and-listen tool: the send address and port, the listen
' port, the send interval and display flags. They are loaded from and saved to an INI file in the
' application folder. The module also provides file dialogs and helpers that convert between text,
' bytes and hex strings. DoInit must run first, because it sets the INI path that every read and
' save uses. Loading and both save routines pass through DoNormalizeSettingValue, so the flags
' stay 0 or 1 and the interval stays at least 1.
Option Strict On
Option Explicit On
Imports System
Imports System.Text

Module ModTCPUDPNET
    Public G_MyPath As String
    ''' <summary>
    ''' Built by DoInit as "&lt;app folder&gt;\&lt;sMe&gt;.INI" and Nothing until then, so reads and
    ''' saves need DoInit to have run.
    ''' </summary>
    Public G_MyIniFile As String
    Public G_Debug0 As Integer = 0
    Public G_TCP_UDP As Integer = 0         '0:TCP 1:UDP
    Public G_ScreenShotFlag As Integer = 1  'SAVE REPORT
    Public G_DispType As Integer = 0        'Listen Information
    Public G_bBackColor As Color
    Public G_MyIcon As Icon
    Public GC_DEDFAULTSNDTEXT As String = "30303136574743533232303030303030"
    ''' <summary>
    ''' Starts as the built-in text and is replaced by DEFAULT/SENDTEXT from the INI when that key
    ''' is present.
    ''' </summary>
    Public G_DefaultSndText As String = GC_DEDFAULTSNDTEXT

    Public G_ListenPortNo As Integer = 50000   'LISTEN PORT No
    Public G_SendIP As String = "localhost"     'Send Address
    Public G_SendPortNo As Integer = 50000     'SEND PORT No 
    Public G_SendInterval As Integer = 3   

    'SEND Queue
    Public GC_MAX_QUEUE As Integer = 500

    'Data Exchange
    Private encUni As Encoding = Encoding.GetEncoding("utf-16")
    ''' <summary>
    ''' Shift-JIS turns a string into bytes in DoRetHex_ByStr, so a full-width character gives two
    ''' bytes and four hex digits.
    ''' </summary>
    Private encSjis As Encoding = Encoding.GetEncoding("shift-jis")

    ''' <summary>
    ''' Sets the INI path before anything reads it, then loads the parameters and then the response
    ''' words, in that order.
    ''' </summary>
    Public Sub DoInit(ByVal sMe As String)
        '***********************************************
        '初期化
        '***********************************************
        G_MyPath = KSPMyAppDir()
        G_MyIniFile = G_MyPath & "\" & sMe & ".INI"
        Call DoReadParameter()
        Call ModReponseWord.DoReadResponseWords()
    End Sub


    ''' <summary>
    ''' Each key is read with the current in-memory value as its default, so a missing key keeps the
    ''' field's initializer.
    ''' </summary>
    Public Sub DoReadParameter()
        Dim s1 As String
        s1 = "SYSTEM"
        ' Val reads the leading number and gives 0 for non-numeric text, so "3x" gives 3 and "abc"
        ' gives 0.
        G_ScreenShotFlag = CInt(Val(KSPDoGetIniString2(s1, "SCREENSAVE", G_ScreenShotFlag.ToString, G_MyIniFile)))
        G_DispType = CInt(Val(KSPDoGetIniString2(s1, "DISPTYPE", G_DispType.ToString, G_MyIniFile)))

        s1 = "TCPUDP"
        G_TCP_UDP = CInt(Val(KSPDoGetIniString2(s1, "SELECT", G_TCP_UDP.ToString, G_MyIniFile)))

        s1 = "DEFAULT"
        G_DefaultSndText = KSPDoGetIniString(s1, "SENDTEXT", G_DefaultSndText, G_MyIniFile)

        s1 = "SEND"
        G_SendIP = KSPDoGetIniString2(s1, "IP", G_SendIP, G_MyIniFile)
        G_SendPortNo = CInt(Val(KSPDoGetIniString2(s1, "PORT", G_SendPortNo.ToString, G_MyIniFile)))
        G_SendInterval = CInt(Val(KSPDoGetIniString2(s1, "INTERVAL", G_SendInterval.ToString, G_MyIniFile)))

        s1 = "RECV"
        G_ListenPortNo = CInt(Val(KSPDoGetIniString2(s1, "PORT", G_ListenPortNo.ToString, G_MyIniFile)))

        s1 = "DEBUG"
        G_Debug0 = CInt(Val(KSPDoGetIniString(s1, "DEBUG0", G_Debug0.ToString, G_MyIniFile)))

        ' Clamps values read from the INI, so DISPTYPE=5 becomes 1 in memory; the file keeps 5
        ' until the next save.
        Call DoNormalizeSettingValue()
    End Sub

    ''' <summary>
    ''' Writes only the SYSTEM, SEND and RECV sections. The TCP/UDP choice is saved by
    ''' DoSaveParameter2, and DEFAULT and DEBUG are not written here.
    ''' </summary>
    Public Sub DoSaveParameter()
        Dim s1 As String
        Call DoNormalizeSettingValue()

        s1 = "SYSTEM"
        KSPDoSetIniString(s1, "SCREENSAVE", G_ScreenShotFlag.ToString, G_MyIniFile)
        KSPDoSetIniString(s1, "DISPTYPE", G_DispType.ToString, G_MyIniFile)

        s1 = "SEND"
        KSPDoSetIniString(s1, "IP", G_SendIP, G_MyIniFile)
        KSPDoSetIniString(s1, "PORT", G_SendPortNo.ToString, G_MyIniFile)
        KSPDoSetIniString(s1, "INTERVAL", G_SendInterval.ToString, G_MyIniFile)

        s1 = "RECV"
        KSPDoSetIniString(s1, "PORT", G_ListenPortNo.ToString, G_MyIniFile)

    End Sub

    ''' <summary>
    ''' Saves the TCP/UDP selection on its own, after the same normalization as the other save.
    ''' </summary>
    Public Sub DoSaveParameter2()
        Dim s1 As String
        Call DoNormalizeSettingValue()

        s1 = "TCPUDP"
        KSPDoSetIniString(s1, "SELECT", G_TCP_UDP.ToString, G_MyIniFile)
    End Sub

    ''' <summary>
    ''' Any nonzero flag becomes 1, so 2 or -1 means on; an interval of 0 or less becomes 1.
    ''' </summary>
    Public Sub DoNormalizeSettingValue()
        If G_ScreenShotFlag <> 0 Then
            G_ScreenShotFlag = 1
        End If
        If G_DispType <> 0 Then
            G_DispType = 1
        End If
        If G_TCP_UDP <> 0 Then
            G_TCP_UDP = 1
        End If
        If G_SendInterval < 1 Then
            G_SendInterval = 1
        End If
    End Sub

    ''' <summary>
    ''' Returns the chosen path, or "" on cancel. FilterIndex is 1-based, so 2 preselects the second
    ''' filter pair in sDefaultFilter.
    ''' </summary>
    Public Function DoShowOpenDialog(ByVal sDefaultDir As String, ByVal sDefaultFileName As String, ByVal SExtName As String, ByVal sDefaultFilter As String) As String
        Dim MainPath As String

        Dim dialog1 As OpenFileDialog
        Dim sRet As String = ""

        ' Records the current directory before the dialog and puts it back before showing it.
        MainPath = KSPGetCurrentDir()
        dialog1 = New OpenFileDialog

        dialog1.FileName = sDefaultFileName & SExtName
        dialog1.InitialDirectory = sDefaultDir
        dialog1.Filter = sDefaultFilter
        dialog1.FilterIndex = 2
        dialog1.Title = "開くファイルを選択してください"
        dialog1.RestoreDirectory = True
        dialog1.CheckFileExists = True
        dialog1.CheckPathExists = True

        KSpSetCurrentDir(MainPath)
        If dialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sRet = dialog1.FileName
        Else
            sRet = ""
        End If
        Return sRet
    End Function
    ''' <summary>
    ''' Returns the chosen path, or "" on cancel, and asks before overwriting an existing file.
    ''' </summary>
    Public Function DoShowSaveDialog(ByVal sDefaultDir As String, ByVal sDefaultFileName As String, ByVal SExtName As String, ByVal sDefaultFilter As String) As String
        Dim MainPath As String

        Dim dialog1 As SaveFileDialog
        Dim sRet As String = ""
        MainPath = KSPGetCurrentDir()
        dialog1 = New SaveFileDialog()

        dialog1.FileName = sDefaultFileName & SExtName
        dialog1.InitialDirectory = sDefaultDir
        dialog1.Filter = sDefaultFilter
        dialog1.FilterIndex = 2
        dialog1.Title = "保存先のファイルを選択してください"
        dialog1.RestoreDirectory = True
        dialog1.OverwritePrompt = True
        dialog1.CheckPathExists = True

        If dialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            sRet = dialog1.FileName
        Else
            sRet = ""
        End If

        ' Puts back the current directory recorded before the dialog, after it closes.
        KSpSetCurrentDir(MainPath)

        Return sRet
    End Function


    ''' <summary>
    ''' Decodes each pair of hex digits into one character, so "41420D" gives "AB&lt;0D&gt;". An odd
    ''' trailing digit is ignored, and a non-hex pair makes Convert.ToInt32 throw, uncaught here.
    ''' </summary>
    Public Function DoRetChrFromHex(ByVal sHex As String) As String
        Dim iLn As Integer
        Dim sRet As String
        Dim iChar As Integer
        iLn = sHex.Length \ 2
        sRet = ""

        For jj = 1 To iLn
            iChar = Convert.ToInt32(sHex.Substring((jj - 1) * 2, 2), 16)

            ' Only 0x20 to 0x7A are shown as characters, so "{" (0x7B) and anything higher appear
            ' as "<7B>" style tags.
            If iChar < &H20 Or iChar > &H7A Then
                sRet = sRet & "<" & iChar.ToString("X2") & ">"
            Else
                sRet = sRet & Chr(iChar)
            End If
        Next jj
        Return sRet
    End Function
    Public Function DoRetNowTime4LogEtc() As String
        ' "ddd" is the abbreviated day name of the current culture, so the text varies with the
        ' machine's locale.
        Return Date.Now.ToString("yyyy/MM/dd (ddd) HH:mm:ss")
    End Function

    ''' <summary>
    ''' Only 0-9, A-F and their full-width forms are digits here; any other character, lower-case
    ''' a-f among them, is skipped. An empty string gives 0.
    ''' </summary>
    Public Function DoRetValHex(ByVal strVal As String) As Integer
        '******************************************************************
        'int文字変数から数字のみを取り出して数字に変換する
        '******************************************************************
        Dim i1 As Integer = 0
        Dim x1 As Integer
        Dim x2 As Integer

        Try
            ' A Nothing argument throws on Length and is caught, returning 0. Skipped characters
            ' still let later digits through, so "1G2" gives 1*16+2 = 18.
            For x1 = 1 To strVal.Length
                x2 = DoRetStrNumHex(strVal.Substring(x1 - 1, 1))
                If x2 >= 0 Then i1 = i1 * 16 + x2
            Next x1
        Catch ex As Exception
        End Try
        DoRetValHex = i1
    End Function
    Public Function DoRetValDec(ByVal strVal As String) As Integer
        '******************************************************************
        'int文字変数から数字のみを取り出して数字に変換する
        '******************************************************************
        Dim i1 As Integer = 0
        Dim x1 As Integer
        Dim x2 As Integer

        ' Any exception, including Length on Nothing, is caught and leaves i1 at the value built
        ' so far, 0 for Nothing.
        Try
            For x1 = 1 To strVal.Length
                x2 = DoRetStrNum(strVal.Substring(x1 - 1, 1))
                ' "123" gives 123, and the full-width "１２３" gives the same; "-1 2" gives 12.
                If x2 >= 0 Then i1 = i1 * 10 + x2
            Next x1
        Catch ex As Exception
        End Try
        DoRetValDec = i1
    End Function


    Public Function DoRetStrNumHex(ByVal sCHAR1 As String) As Integer
        ' Tries the decimal digits first and maps A to F, half- or full-width, only when that
        ' fails; anything else stays -1.
        DoRetStrNumHex = DoRetStrNum(sCHAR1)
        If DoRetStrNumHex < 0 Then
            Select Case sCHAR1
                Case "A" : DoRetStrNumHex = 10
                Case "B" : DoRetStrNumHex = 11
                Case "C" : DoRetStrNumHex = 12
                Case "D" : DoRetStrNumHex = 13
                Case "E" : DoRetStrNumHex = 14
                Case "F" : DoRetStrNumHex = 15
                Case "Ａ"
                    DoRetStrNumHex = 10
                Case "Ｂ"
                    DoRetStrNumHex = 11
                Case "Ｃ"
                    DoRetStrNumHex = 12
                Case "Ｄ"
                    DoRetStrNumHex = 13
                Case "Ｅ"
                    DoRetStrNumHex = 14
                Case "Ｆ"
                    DoRetStrNumHex = 15
                Case Else
                    DoRetStrNumHex = -1
            End Select
        End If
    End Function

    Public Function DoRetStrNum(ByVal sCHAR1 As String) As Integer
        ' Compares the whole string, so an argument longer than one character, like "12", gives
        ' -1.
        Select Case sCHAR1
            Case "0" : DoRetStrNum = 0
            Case "1" : DoRetStrNum = 1
            Case "2" : DoRetStrNum = 2
            Case "3" : DoRetStrNum = 3
            Case "4" : DoRetStrNum = 4
            Case "5" : DoRetStrNum = 5
            Case "6" : DoRetStrNum = 6
            Case "7" : DoRetStrNum = 7
            Case "8" : DoRetStrNum = 8
            Case "9" : DoRetStrNum = 9
            Case "０" : DoRetStrNum = 0
            Case "１" : DoRetStrNum = 1
            Case "２" : DoRetStrNum = 2
            Case "３" : DoRetStrNum = 3
            Case "４" : DoRetStrNum = 4
            Case "５" : DoRetStrNum = 5
            Case "６" : DoRetStrNum = 6
            Case "７" : DoRetStrNum = 7
            Case "８" : DoRetStrNum = 8
            Case "９" : DoRetStrNum = 9
            Case Else : DoRetStrNum = -1
        End Select
    End Function

    Public Function DoRetHex_ByStr(ByVal sMsg As String) As String

        '対象文字列をLEN*2の16進に
        Dim bytContents As Byte()

        Try
            ' Returns "" when encoding fails, for example when sMsg is Nothing.
            bytContents = encSjis.GetBytes(sMsg)
            DoRetHex_ByStr = DoRetHex_ByByte(bytContents, bytContents.Length)
        Catch ex As Exception
            Return ""
        End Try

    End Function

    Public Function DoRetHex_ByInt(ByVal intVal As Integer(), ByVal intLen As Integer) As String
        Dim jj As Integer
        DoRetHex_ByInt = ""
        ' DoRetHex2 keeps only the low two hex digits, so 0x1AB gives "AB" and -1 gives "FF".
        ' intLen must not exceed the array length.
        For jj = 1 To intLen
            DoRetHex_ByInt = DoRetHex_ByInt & DoRetHex2(intVal(jj - 1))
        Next jj
    End Function
    Public Function DoRetHex_ByByte(ByVal bytVal As Byte(), ByVal intLen As Integer) As String
        Dim jj As Integer
        DoRetHex_ByByte = ""
        ' Only the first intLen bytes are used: {&H0A, &HFF} with intLen 2 gives "0AFF".
        For jj = 1 To intLen
            DoRetHex_ByByte = DoRetHex_ByByte & DoRetHex2byByte(bytVal(jj - 1))
        Next jj
    End Function
    Public Function DoRetChr_ByByte(ByVal bytVal As Byte(), ByVal intLen As Integer) As String
        Dim jj As Integer
        DoRetChr_ByByte = ""
        For jj = 1 To intLen
            DoRetChr_ByByte = DoRetChr_ByByte & Chr(bytVal(jj - 1))
        Next jj
    End Function
    Public Function DoRetStr_ByByte(ByVal bytVal As Byte(), ByVal intLen As Integer) As String
        Dim bytTmp() As Byte
        DoRetStr_ByByte = ""
        ' intLen 0 gives an empty array and so "". The copy limits decoding to the first intLen
        ' bytes, using the platform default encoding.
        ReDim bytTmp(intLen - 1)

        For jj = 0 To intLen - 1
            bytTmp(jj) = bytVal(jj)
        Next jj
        DoRetStr_ByByte = System.Text.Encoding.Default.GetString(bytTmp)
    End Function
    Public Function DoRetStr_ByByte2(ByVal bytVal As Byte(), ByVal intLen As Integer) As String
        DoRetStr_ByByte2 = ""
        For jj = 0 To intLen - 1
            ' Control bytes below 0x20 become tags, so CR LF gives "<0D><0A>". Unlike
            ' DoRetChrFromHex, there is no upper bound here.
            If bytVal(jj) < &H20 Then
                DoRetStr_ByByte2 = DoRetStr_ByByte2 & "<" & bytVal(jj).ToString("X2") & ">"
            Else
                DoRetStr_ByByte2 = DoRetStr_ByByte2 & Chr(bytVal(jj))
            End If
        Next jj
    End Function

    Public Function DoRetHex2byByte(ByVal bbytesVal As Byte) As String
        Dim strTmp As String
        ' Left-pads with zeros and keeps the last two digits: 5 gives "005", then "05".
        strTmp = "00" & Hex(bbytesVal)
        DoRetHex2byByte = strTmp.Substring(strTmp.Length - 2, 2)
    End Function

    Public Function DoRetHex2(ByVal int2bytesVal As Integer) As String
        Dim strTmp As String
        strTmp = "00" & Hex(int2bytesVal)
        DoRetHex2 = strTmp.Substring(strTmp.Length - 2, 2)
    End Function

    Public Function DoRetHex4(ByVal int2bytesVal As Integer) As String
        Dim strTmp As String
        ' Keeps the last four digits: 255 gives "00FF", and 0x1ABCD gives "ABCD".
        strTmp = "0000" & Hex(int2bytesVal)
        DoRetHex4 = strTmp.Substring(strTmp.Length - 4, 4)
    End Function
    Public Function DoRetInt2Str(ByVal intVal As Integer, ByVal intLen As Integer) As String
        Dim strTmp As String
        ' Over eight digits returns "0". Otherwise the last intLen digits are kept: (42, 5) gives
        ' "00042" and (12345, 3) gives "345".
        If intLen > 8 Then
            Return "0"
        End If
        strTmp = "00000000" & intVal.ToString
        Return strTmp.Substring(strTmp.Length - intLen, intLen)
    End Function

    Public Function DoRetStr2Str(ByVal sVal As String, ByVal intLen As Integer) As String
        Dim tmpInt As Integer
        Dim strTmp As String

        If intLen > 8 Then
            Return "0"
        End If
        ' Text that Integer.Parse rejects becomes zeros, so ("abc", 4) gives "0000" and ("7", 3)
        ' gives "007".
        Try
            tmpInt = Integer.Parse(sVal)
            strTmp = "00000000" & tmpInt.ToString
        Catch ex As Exception
            strTmp = "00000000"
        End Try

        Return strTmp.Substring(strTmp.Length - intLen, intLen)
    End Function
    ''' <summary>
    ''' Fits sVal to exactly intLen characters, cutting on the right or padding with spaces: ("AB",
    ''' 4) gives "AB  ".
    ''' </summary>
    Public Function DoRetStr_ByStrAndLen(ByVal sVal As String, ByVal intLen As Integer) As String
        If sVal.Length = intLen Then
            Return sVal
        End If
        If sVal.Length > intLen Then
            Return sVal.Substring(0, intLen)
        End If

        Return sVal.PadRight(intLen, " "c)
    End Function
    ''' <summary>
    ''' Keeps the rightmost characters or pads with zeros on the left: ("12345", 3) gives "345" and
    ''' ("123", 5) gives "00123".
    ''' </summary>
    Public Function DoRetStr_ByStrAndLenZero(ByVal sVal As String, ByVal intLen As Integer) As String
        If sVal.Length = intLen Then
            Return sVal
        End If
        If sVal.Length > intLen Then
            Return sVal.Substring(sVal.Length - intLen, intLen)
        End If

        Return sVal.PadLeft(intLen, "0"c)
    End Function
End Module
