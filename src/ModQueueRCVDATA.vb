' Holds received messages as strings in one module-level FIFO queue. Producers add to it and a
' consumer takes from it. Enqueue and Dequeue lock the queue object, while count reads and Clear
' do not. The capped add discards everything once the count exceeds GC_MAX_QUEUE, so after an
' overflow the queue restarts with only the new message.
Option Strict On
Option Explicit On

'System.Collections.Generic.Queue<string> Loc_QueueRCVDATA　を使う
'2017.05.08

Imports System
Imports System.XML
Imports System.Xml.XPath
Module ModQueueRCVDATA
    Dim Loc_QueueRCVDATA As New System.Collections.Generic.Queue(Of String)

    'MAX以上ある場合,最初にからにする
    '================================================================
    Sub DoSetQueueRCVDATA_CheckMax(sMsg As String)
        ' The strict comparison lets the count reach GC_MAX_QUEUE + 1. The next add then clears
        ' the queue and leaves a count of 1.
        If DoRetQueueRCVDATACnt() > GC_MAX_QUEUE Then
            DoClearQueueRCVDATA()
        End If
        DoSetQueueRCVDATA(sMsg)
    End Sub

    'MAX以上あるかを返す
    '================================================================
    Function DoIfMAXQueueRCVDATA() As Boolean
        If DoRetQueueRCVDATACnt() > GC_MAX_QUEUE Then
            Return True
        Else
            Return False
        End If
    End Function

    'キューデータ　書き込み
    '================================================================
    Sub DoSetQueueRCVDATA(sMsg As String)
        Try
            ' Each TCP client's thread and the UDP callback add here while the UI takes items out.
            SyncLock Loc_QueueRCVDATA
                Loc_QueueRCVDATA.Enqueue(sMsg)
            End SyncLock
        Catch ex As Exception
        End Try
    End Sub

    'キューデータ　現在数を返す
    '================================================================
    Function DoRetQueueRCVDATACnt() As Integer
        ' Read without the lock, so the value may already be stale when the caller uses it.
        Return Loc_QueueRCVDATA.Count
    End Function

    'キューデータ　読み込み
    '================================================================
    Function DoGetQueueRCVDATA() As String
        Dim sRet As String
        Try
            ' The empty check is outside the lock. If another reader empties the queue in between,
            ' Dequeue throws and the catch returns "", the same as for an empty queue.
            If DoRetQueueRCVDATACnt() < 1 Then
                Return ""
            End If
            SyncLock Loc_QueueRCVDATA
                sRet = Loc_QueueRCVDATA.Dequeue()
            End SyncLock
            Return sRet
        Catch ex As Exception
            Return ""
        End Try
    End Function

    'キューデータ　クリア
    '================================================================
    Sub DoClearQueueRCVDATA()
        ' Repeats Clear until the unlocked count reads zero, so items added between iterations are
        ' also discarded.
        Do Until DoRetQueueRCVDATACnt() <= 0
            Loc_QueueRCVDATA.Clear()
        Loop
    End Sub

End Module
