Public Class clsMainTests

    Private Const LicenseKey As String = "Software\Miradex\ProVariousReportCreator\License"

    Shared Sub New()
        ' The stand-in for the time server, on a free port, as the proxy that reaches
        ' http://timecheck.example/; ready once it answers.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 lets the system pick a free port, which is read and released for the server to
        ' bind.
        probe.Start()
        Dim port As Integer = DirectCast(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim server As New Thread(Sub() Global.TimeServer.TimeServer.Main({port.ToString()}))
        ' Background, so the endless accept loop does not keep the test process alive.
        server.IsBackground = True
        server.Start()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
        ' Retries a request until the server answers or 30 seconds pass.
        SpinWait.SpinUntil(
            Function()
                Try
                    Net.WebRequest.Create("http://timecheck.example/").GetResponse().Close()
                    Return True
                Catch ex As Net.WebException
                    Return False
                End Try
            End Function, TimeSpan.FromSeconds(30))
    End Sub

    Public Sub New()
        ' Each test gets a fresh instance, so each starts with no Software\Miradex key.
        Reset()
    End Sub

    Private Shared Sub WriteTrialStart(ByVal daysBack As Integer)
        Using regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(LicenseKey)
            ' Same invariant yyyy/MM/dd text as the trial button writes, dated daysBack days ago.
            regkey.SetValue("Date", DateTime.Today.AddDays(-daysBack).ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture))
        End Using
    End Sub

    ''' <summary>Whether btnSample was enabled when the licence screen opened.</summary>
    Private trialEnabled As Boolean?

    Private Sub CloseNotingTheTrialButton(ByVal f As Form)
        ' Captured before closing, since the assertions read it after the form is gone.
        If TypeOf f Is frmLicense Then trialEnabled = DirectCast(f, frmLicense).btnSample.Enabled
        f.Close()
    End Sub

    <Fact>
    Public Sub NoKeyShowsTheSplashThenTheLicenceScreenWithTheTrialButton()
        Dim keyHandler As Type = GetType(Registry).Assembly.GetType("Microsoft.Win32.KeyHandler")
        Dim splash As frmSplash = Nothing
        Dim run As Task(Of List(Of String))
        ' Mono's registry takes this lock on each key lookup: while it is held here, Main waits at
        ' its licence check with the splash shown.
        Monitor.Enter(keyHandler)
        Try
            run = Task.Run(Function() RunMain(AddressOf CloseNotingTheTrialButton))
            ' Waits until the splash has set its message while the licence check is held on the
            ' lock.
            Assert.True(SpinWait.SpinUntil(
                Function()
                    splash = Application.OpenForms.OfType(Of frmSplash)().FirstOrDefault()
                    Return splash IsNot Nothing AndAlso splash.lblMessage.Text <> ""
                End Function, TimeSpan.FromSeconds(30)))
            Assert.Equal("只今、アプリケーションを起動中です...しばらくお待ちください。", splash.lblMessage.Text)
        Finally
            Monitor.Exit(keyHandler)
        End Try

        ' Result waits for Main to finish once the lock is released.
        Assert.Equal({"frmLicense"}, run.Result)
        Assert.True(trialEnabled.Value)
        Assert.True(splash.IsDisposed)
    End Sub

    <Fact>
    Public Sub KeyWithEmptyDateAndKeyOpensTheLicenceScreen()
        ' Empty Date and Key values lead to the licence screen just as a missing key does.
        Using regkey As RegistryKey = Registry.CurrentUser.CreateSubKey(LicenseKey)
            regkey.SetValue("Date", "")
            regkey.SetValue("Key", "")
        End Using

        Assert.Equal({"frmLicense"}, RunMain(AddressOf CloseForm))
    End Sub

    <Fact>
    Public Sub SecondStartShowsAMessageAndEnds()
        Dim created As Boolean
        ' Holding the named mutex makes Main see another instance running; it shows only the
        ' message and ends.
        Using running As New Mutex(True, "ProVariousReportCreator", created)
            Assert.True(created)
            Assert.Equal({"MessageBox: 多重起動はできません。"}, RunMain(AddressOf CloseForm))
            running.ReleaseMutex()
        End Using
    End Sub

    <Fact>
    Public Sub TrialButtonWritesTodayAndOpensTheMenu()
        Dim seen As List(Of String) = RunMain(
            Sub(f)
                If TypeOf f Is frmLicense Then
                    DirectCast(f, frmLicense).btnSample.PerformClick()
                Else
                    f.Close()
                End If
            End Sub)

        Assert.Equal({"frmLicense", "frmMenu"}, seen)
        Using regkey As RegistryKey = Registry.CurrentUser.OpenSubKey(LicenseKey)
            Assert.Equal(DateTime.Today.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture), regkey.GetValue("Date"))
            ' The trial button leaves Key unset.
            Assert.Null(regkey.GetValue("Key"))
        End Using
    End Sub

    <Fact>
    Public Sub TrialWithDaysLeftShowsThemAndOpensTheMenu()
        ' Started nine days ago, one trial day remains; ten days back, as in the next test, ends
        ' the trial.
        WriteTrialStart(9)

        Assert.Equal({"MessageBox: あと、試用期間は1日間です。", "frmMenu"}, RunMain(AddressOf CloseForm))
    End Sub

    <Fact>
    Public Sub TrialOverOpensTheLicenceScreenWithTheTrialButtonDisabled()
        WriteTrialStart(10)

        Dim seen As List(Of String) = RunMain(AddressOf CloseNotingTheTrialButton)

        Assert.Equal({"MessageBox: 試用期間が経過しました。ライセンスを取得してください。", "frmLicense"}, seen)
        Assert.False(trialEnabled.Value)
    End Sub

End Class
