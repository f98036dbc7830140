<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's windows from a test: INI files in the program's folder, message pumping
''' while waiting, and answering modal dialogs from a timer.
''' </summary>
Friend Module TestHelpers
    Friend ReadOnly AppDir As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>Writes an INI file of the program afresh.</summary>
    Friend Sub WriteIni(ByVal sName As String, ParamArray sLines() As String)
        File.WriteAllLines(Path.Combine(AppDir, sName), sLines)
    End Sub

    Friend Function ReadIni(ByVal sName As String) As String()
        Return File.ReadAllLines(Path.Combine(AppDir, sName))
    End Function

    ''' <summary>
    ''' TCPUDP_MULTI.INI for a test that listens and sends on a port, TCP, hex display and JPG save
    ''' unless sMore, which comes first and so wins, says otherwise.
    ''' </summary>
    Friend Sub WriteSettings(ByVal iPort As Integer, ParamArray sMore() As String)
        WriteIni("TCPUDP_MULTI.INI", sMore.Concat({"[SYSTEM]", "SCREENSAVE=1", "DISPTYPE=0", "[TCPUDP]", "SELECT=0", "[SEND]", "IP=127.0.0.1", "PORT=" & iPort, "INTERVAL=1", "[RECV]", "PORT=" & iPort}).ToArray())
    End Sub

    Friend Function ShowMain() As frmMain
        Dim f As New frmMain
        f.Show()
        Pump(100)
        Return f
    End Function

    Friend Sub CloseMain(ByVal f As frmMain)
        If Not f.IsDisposed Then
            f.Close()
            f.Dispose()
        End If
        Pump(100)
    End Sub

    Friend Sub Pump(ByVal iMs As Integer)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < iMs
            Application.DoEvents()
            Thread.Sleep(5)
        End While
    End Sub

    ''' <summary>Pumps messages until the condition holds; False after the timeout.</summary>
    Friend Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal iMs As Integer = 5000) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew()
        While Not cond()
            If sw.ElapsedMilliseconds > iMs Then
                Return False
            End If
            Application.DoEvents()
            Thread.Sleep(5)
        End While
        Return True
    End Function

    ''' <summary>Bytes as hex text, as the program shows them.</summary>
    Friend Function Hex(ByVal b() As Byte) As String
        Return BitConverter.ToString(b).Replace("-", "")
    End Function

    ''' <summary>The lines of a list box without their time stamps.</summary>
    Friend Function Lines(ByVal lst As ListBox) As List(Of String)
        Return lst.Items.Cast(Of String).Select(Function(s) s.Substring(s.IndexOf(")") + 11)).ToList()
    End Function

    ''' <summary>
    ''' Calls answer with the first open form that fits once it shows; a modal dialog is answered
    ''' from its own message loop.
    ''' </summary>
    Friend Sub WhenShown(ByVal fits As Func(Of Form, Boolean), ByVal answer As Action(Of Form))
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 50}
        AddHandler tmr.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If f.Visible AndAlso fits(f) Then
                        tmr.Stop()
                        tmr.Dispose()
                        answer(f)
                        Exit For
                    End If
                Next
            End Sub
        tmr.Start()
    End Sub

    ''' <summary>
    ''' Answers the next message box with the button of that text; the list it returns gets the
    ''' message shown.
    ''' </summary>
    Friend Function AnswerMessage(ByVal sButton As String) As List(Of String)
        Dim shown As New List(Of String)
        WhenShown(Function(d) d.GetType().Name = "MessageBoxForm",
                  Sub(d)
                      shown.Add(CStr(d.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(d)))
                      CType(d.Controls.Cast(Of Control).First(Function(c) c.Text = sButton), Button).PerformClick()
                  End Sub)
        Return shown
    End Function

    ''' <summary>Shows a dialog of the main window through its menu item and answers it.</summary>
    Friend Sub UseDialog(Of T As Form)(ByVal item As ToolStripMenuItem, ByVal answer As Action(Of T))
        WhenShown(Function(d) TypeOf d Is T, Sub(d) answer(CType(d, T)))
        item.PerformClick()
    End Sub
End Module
