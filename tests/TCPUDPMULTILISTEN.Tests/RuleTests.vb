''' <summary>
''' Calls the program's modules directly with no window: response-word lookup after DoInit, digit
''' parsing, the receive queue limit, and the day-of-month log.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub ResponseWordsLoadUpToTheFirstEmptyPairAndTheFirstMatchWins()
        WriteSettings(50199)
        ' Pair 3 has an empty response, so loading stops there and CC is never found, while AA
        ' returns its first pair's 01.
        WriteIni("RESPONSE.INI", "[RECVANDRESP]", "RECV01=AA", "RESP01=01", "RECV02=AA", "RESP02=02", "RECV03=BB", "RESP03=", "RECV04=CC", "RESP04=04")
        DoInit("TCPUDP_MULTI")
        Assert.Equal("01", DoSearchResponseWord("AA"))
        Assert.Equal("", DoSearchResponseWord("CC"))
    End Sub

    <Fact>
    Public Sub NumbersFromTextSkipWhatIsNotADigit()
        ' "-" is skipped and the full-width Ａ counts as A, so 1A = 26. In "-1 ２" the minus sign
        ' and the space are skipped, leaving 12.
        Assert.Equal(&H1A, DoRetValHex("1-Ａ"))
        Assert.Equal(12, DoRetValDec("-1 ２"))
    End Sub

    <Fact>
    Public Sub QueuePastItsMaximumIsEmptiedBeforeTheNextItem()
        DoClearQueueRCVDATA()
        ' Adds GC_MAX_QUEUE + 1 items, from 0 to the maximum inclusive, and none is dropped yet.
        For i As Integer = 0 To GC_MAX_QUEUE
            DoSetQueueRCVDATA_CheckMax(i.ToString)
        Next
        Assert.Equal(GC_MAX_QUEUE + 1, DoRetQueueRCVDATACnt())
        ' One more empties the queue first, so "last" is the only item, and an empty queue returns
        ' "".
        DoSetQueueRCVDATA_CheckMax("last")
        Assert.Equal("last", DoGetQueueRCVDATA())
        Assert.Equal("", DoGetQueueRCVDATA())
    End Sub

    <Fact>
    Public Sub LogHoldsTheLinesShownAndErrorsAndStartsAfreshOnANewDate()
        Dim sLog As String = Path.Combine(AppDir, "LOG", "TCPUDP_MULTI_" & Date.Now.ToString("dd") & ".LOG")
        If File.Exists(sLog) Then File.Delete(sLog)
        WriteSettings(50220)
        Dim f As frmMain = ShowMain()
        Try
            KSPWrite_Logging(G_MyLOGLevelAlways, 2, "a month ago")
            ' Dating the file a month back makes the next write begin it afresh, dropping "a month
            ' ago".
            File.SetLastWriteTime(sLog, Date.Now.AddMonths(-1))
            f.受信開始ToolStripButton.PerformClick()
            KSPWrite_Logging(G_MyLOGLevelAlways, 2, "frmMain:test error")
            Dim sLines() As String = File.ReadAllLines(sLog)
            ' An offset of 10 cuts one character less than Lines does, so each line keeps the
            ' space before "2:".
            Assert.Equal({" 2:Listen Start...", " 2:frmMain:test error"}, sLines.Select(Function(s) s.Substring(s.IndexOf(")") + 10)))
        Finally
            CloseMain(f)
        End Try
    End Sub
End Class
