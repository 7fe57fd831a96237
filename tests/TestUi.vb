''' <summary>
''' Test helpers: WinForms work on a thread of its own (the program's default form instances
''' belong to the thread that makes them), a wait that pumps messages, and the main window opened
''' on a port named in the program's own 1861Wedge.ini.
''' </summary>
Module TestUi

    Public Sub RunOnUiThread(ByVal work As Action)
        Dim failure As Exception = Nothing
        Dim thread As New Threading.Thread(Sub()
                                               Try
                                                   work()
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                           End Sub)
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.IsBackground = True
        thread.Start()
        ' A message box left open (the program's error path) would otherwise hold the run.
        If Not thread.Join(30000) Then Throw New TimeoutException("The window work did not finish; a message box may be open.")
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal milliseconds As Integer = 5000) As Boolean
        Dim limit As Date = Date.Now.AddMilliseconds(milliseconds)
        Do Until condition() OrElse Date.Now > limit
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    ''' <summary>Closes each message box that the program shows from now on, keeping its caption.</summary>
    Public Function CloseMessageBoxes(ByVal captions As List(Of String)) As Timer
        Dim tmrClose As New Timer
        tmrClose.Interval = 50
        AddHandler tmrClose.Tick, Sub()
                                      For Each frmOpen As Form In Application.OpenForms.Cast(Of Form).ToList()
                                          If frmOpen.GetType().Name = "MessageBoxForm" Then
                                              captions.Add(frmOpen.Text)
                                              frmOpen.Close()
                                          End If
                                      Next
                                  End Sub
        tmrClose.Start()
        Return tmrClose
    End Function

    ''' <summary>Writes [COMSET] for the port and shows frmMain, which reads it and opens the port.</summary>
    Public Function ShowMainWindow(ByVal strPortName As String) As frmMain
        Dim strIniFile As String = Application.StartupPath & "\" & APP_INIFILE
        SetINIValue(strPortName, INI_KEY_PORTNUM, INI_SECTION_COMSET, strIniFile)
        SetINIValue("19200", INI_KEY_BAUD, INI_SECTION_COMSET, strIniFile)
        SetINIValue("7", INI_KEY_DATABITS, INI_SECTION_COMSET, strIniFile)
        SetINIValue("Even", INI_KEY_PARITY, INI_SECTION_COMSET, strIniFile)
        SetINIValue("Two", INI_KEY_STOPBITS, INI_SECTION_COMSET, strIniFile)
        SetINIValue("RequestToSend", INI_KEY_HANDSHAKE, INI_SECTION_COMSET, strIniFile)

        Dim main As frmMain = Global._1861Wedge.My.MyProject.Forms.frmMain
        main.Show()
        Return main
    End Function

End Module
