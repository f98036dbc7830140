' Keeps up to GC_PROTOCOL_MAXNUM pairs of received text and response text. The pairs are loaded
' from and saved to RESPONSE.INI in G_MyPath under section RECVANDRESP, with keys RECV01 to RECV10
' and RESP01 to RESP10. DoSearchResponseWord returns the response of the first matching entry, or
' "" when nothing matches.
Option Strict On
Option Explicit On

Imports System
Imports System.XML
Imports System.Xml.XPath
Module ModReponseWord
    '受信電文と応答電文の定義
    '
    '===============================================================
    Public Const GC_PROTOCOL_MAXNUM As Integer = 10
    ''' <summary>
    ''' Declared with upper bound GC_PROTOCOL_MAXNUM, giving indices 0 to 10. Only 1 to 10 are used.
    ''' </summary>
    Public G_PROTOCOL_RECV(GC_PROTOCOL_MAXNUM) As String
    Public G_PROTOCOL_RESP(GC_PROTOCOL_MAXNUM) As String

    Private G_DefaultRespText As String = "30313233343536373839414243444546" '文字列「0123456789ABCDEF」をhex化

    '受信電文を調べて対応する応答電文を返す
    '
    '================================================================
    Function DoSearchResponseWord(ByVal sRECV As String) As String
        Dim iLoc1 As Integer
        Dim sRet As String
        sRet = ""
        ' The first match wins, so a duplicate RECV in a later slot is never returned. Searching
        ' for "" matches an empty slot and returns its empty response.
        For iLoc1 = 1 To GC_PROTOCOL_MAXNUM
            If G_PROTOCOL_RECV(iLoc1) = sRECV Then '値が一致したら
                sRet = G_PROTOCOL_RESP(iLoc1)
                Exit For
            End If
        Next
        Return sRet
    End Function

    '応答電文をiniから読み込む
    '
    '================================================================
    Sub DoReadResponseWords()

        Dim sFile As String
        Dim sSection As String
        Dim iLoc1 As Integer
        '
        sFile = G_MyPath & "\RESPONSE.INI"
        sSection = "RECVANDRESP"
        '
        '====初期化
        For iLoc1 = 1 To GC_PROTOCOL_MAXNUM
            G_PROTOCOL_RECV(iLoc1) = ""
            G_PROTOCOL_RESP(iLoc1) = ""
        Next
        For iLoc1 = 1 To GC_PROTOCOL_MAXNUM
            ' The number is formatted with two digits, so 1 gives "RECV01" and 10 gives "RECV10".
            ' The cleared "" value is passed as the default.
            G_PROTOCOL_RECV(iLoc1) = KSPDoGetIniString(sSection, "RECV" & iLoc1.ToString("00"), G_PROTOCOL_RECV(iLoc1), sFile)
            G_PROTOCOL_RESP(iLoc1) = KSPDoGetIniString(sSection, "RESP" & iLoc1.ToString("00"), G_PROTOCOL_RESP(iLoc1), sFile)
            ' Stops at the first pair with either part missing. Later slots stay "" even if the
            ' INI has them, and the stopping slot keeps any half it did read.
            If G_PROTOCOL_RECV(iLoc1) = "" Or G_PROTOCOL_RESP(iLoc1) = "" Then
                Exit For
            End If
        Next

        '
    End Sub

    '応答電文をiniに書き込む
    '
    '================================================================
    Sub DoSaveResponseWords()

        Dim sFile As String
        Dim sSection As String
        Dim iLoc1 As Integer
        '
        sFile = G_MyPath & "\RESPONSE.INI"
        ' Writes all ten slots, including blank ones, so on the next load any blank pair ends
        ' reading at that slot.
        sSection = "RECVANDRESP"
        '
        For iLoc1 = 1 To GC_PROTOCOL_MAXNUM
            '====受信電文定義
            KSPDoSetIniString(sSection, "RECV" & iLoc1.ToString("00"), G_PROTOCOL_RECV(iLoc1), sFile)
            '====応答電文定義
            KSPDoSetIniString(sSection, "RESP" & iLoc1.ToString("00"), G_PROTOCOL_RESP(iLoc1), sFile)
        Next

        '
    End Sub
    '
End Module
