''' <summary>
''' Opens frmMain as the program does, drives its dialogs, and starts the unit stand-in. The test
''' command runs with HOME set to a new folder, so the settings written here stay out of the
''' user's own.
''' </summary>
Friend Module Helpers
    Friend Const APP_KEY As String = "Software\\SolleZo\\pRex Configuration Manager\\1.0"
    Private unitStarted As PrexUnit.Unit
    Private sUnitAddress As String

    ''' <summary>A shown main window on COM1; the startup choice defaults to a new blank configuration.</summary>
    Friend Function OpenForm(Optional ByVal nAtStartup As Integer = 3) As frmMain
        Dim rkOptions As RegistryKey = Registry.CurrentUser.CreateSubKey(APP_KEY & "\\Options")
        rkOptions.SetValue("At Startup", nAtStartup)
        rkOptions.SetValue("COM Port", 1)
        Dim f As New frmMain
        f.Show()
        Return f
    End Function

    ''' <summary>Answers the next modal dialog of type T once it is open.</summary>
    Friend Sub OnDialog(Of T As Form)(ByVal answer As Action(Of T))
        Dim tmrWait As New Timer With {.Interval = 50}
        AddHandler tmrWait.Tick, Sub()
                                     Dim dlg As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                     If dlg Is Nothing Then Return
                                     tmrWait.Stop()
                                     answer(dlg)
                                 End Sub
        tmrWait.Start()
    End Sub

    ''' <summary>Raises a control's event as a user's click or key would (OnClick, OnKeyPress, ...).</summary>
    Friend Sub Raise(ByVal ctl As Control, ByVal sOnEvent As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(sOnEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    Friend Sub PressEnter(ByVal txt As TextBox, ByVal sText As String)
        txt.Text = sText
        Raise(txt, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    ''' <summary>Calls a Private method that a file dialog stands in front of.</summary>
    Friend Function CallPrivate(ByVal f As frmMain, ByVal sName As String, ByVal ParamArray args As Object()) As Object
        Return GetType(frmMain).GetMethod(sName, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
    End Function

    Friend Function PrivateField(ByVal f As frmMain, ByVal sName As String) As Object
        Return GetType(frmMain).GetField(sName, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
    End Function

    ''' <summary>A field of relay n (0-based) as the form keeps it.</summary>
    Friend Function RelayField(ByVal f As frmMain, ByVal nRelay As Integer, ByVal sField As String) As Object
        Dim relay As Object = CType(PrivateField(f, "relRelays"), Array).GetValue(nRelay)
        Return relay.GetType().GetField(sField).GetValue(relay)
    End Function

    ''' <summary>The unit stand-in on a free loopback port, with NETCOMM_COM1 pointing at it.</summary>
    Friend Function Unit() As PrexUnit.Unit
        If unitStarted Is Nothing Then
            Dim nPort As Integer = FreePort()
            unitStarted = New PrexUnit.Unit(nPort)
            Dim thUnit As New Threading.Thread(AddressOf unitStarted.Run) With {.IsBackground = True}
            thUnit.Start()
            sUnitAddress = "127.0.0.1:" & nPort
        End If
        Environment.SetEnvironmentVariable("NETCOMM_COM1", sUnitAddress)
        Return unitStarted
    End Function

    Friend Function FreePort() As Integer
        Dim listener As New TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        FreePort = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
    End Function

    ''' <summary>The unit works on after the program closes the port; waits for what it does.</summary>
    Friend Function WaitFor(ByVal condition As Func(Of Boolean)) As Boolean
        Dim swWait As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Do Until condition() OrElse swWait.ElapsedMilliseconds > 3000
            Threading.Thread.Sleep(10)
        Loop
        Return condition()
    End Function
End Module
