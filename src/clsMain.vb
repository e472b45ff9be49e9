''' <summary>
''' Starts the application by refusing a second running instance through a named mutex, showing a
''' splash screen and then choosing the first form from a per-user registry key. With no key, or
''' with neither a Date nor a Key value, the license form runs, and a Key without a Date opens the
''' menu. With a Date, it reads the current time from a web server's Date header and allows ten days
''' after the stored date; when none remain, the license form runs with its sample button disabled,
''' otherwise the remaining days are shown and the menu opens. Every branch resets the cursor and
''' closes the splash first.
''' </summary>
Public Class clsMain

    Public Shared Sub Main()

        Dim boolNew As Boolean
        Dim objMutex As System.Threading.Mutex

        ' boolNew comes back False when another process has already created a mutex of this name,
        ' which stops a second instance.
        objMutex = New System.Threading.Mutex(True, "ProVariousReportCreator", boolNew)
        If boolNew = False Then
            MessageBox.Show("多重起動はできません。")
            Exit Sub
        End If

        objMutex.ReleaseMutex()

        Dim splash As New frmSplash
        splash.Show()
        splash.lblMessage.Text = "只今、アプリケーションを起動中です...しばらくお待ちください。"
        splash.Update()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim regkey As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Miradex\ProVariousReportCreator\License", False)

        If regkey Is Nothing Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            splash.Close()
            Application.Run(New frmLicense())
        Else
            ' A missing value yields "default", which is handled the same as an empty string.
            Dim reg_date As String = DirectCast(regkey.GetValue("Date", "default"), String)

            If reg_date = "default" Or reg_date = String.Empty Then '値を取得する
                Dim reg_KEY As String = DirectCast(regkey.GetValue("Key", "default"), String)

                If reg_KEY = "default" Or reg_KEY = String.Empty Then '値を取得する
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    splash.Close()
                    Application.Run(New frmLicense())
                Else
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    splash.Close()
                    Application.Run(New frmMenu)
                End If
            Else
                If System.Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable() = False Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    splash.Close()
                    MessageBox.Show("ネットワークに接続できません。接続状況を確認してください。", "ガイドメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If

                Dim httpReq As System.Net.WebRequest = _
                System.Net.WebRequest.Create("http://timecheck.example/")
                Dim httpRes As System.Net.WebResponse = httpReq.GetResponse()

                ' The HTTP Date header is in GMT; ToLocalTime converts it so the day count uses
                ' local calendar days.
                Dim dtmNTP As DateTime = DateTime.Parse(httpRes.Headers("Date")).ToLocalTime()

                Dim dtmReg As DateTime = DateTime.Parse(reg_date)
                dtmReg = dtmReg.AddDays(10)
                ' DateDiff counts calendar days from today to the stored date plus 10. For
                ' example, a date stored 3 days ago gives 7 days remaining, and one stored 10 days
                ' ago gives 0, which means the trial has expired.
                Dim days_interval As Integer = _
                   CInt(DateDiff("d", dtmNTP.ToString("yyyy/MM/dd"), dtmReg.ToString("yyyy/MM/dd")))
                If days_interval <= 0 Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    splash.Close()
                    MessageBox.Show("試用期間が経過しました。ライセンスを取得してください。", "ガイドメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Dim objLicense As New frmLicense
                    objLicense.btnSample.Enabled = False
                    Application.Run(objLicense)
                Else
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    splash.Close()
                    MessageBox.Show("あと、試用期間は" & days_interval.ToString & "日間です。", "ガイドメッセージ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Application.Run(New frmMenu)
                End If
            End If

        End If

        ' Keeps the mutex object reachable until Main returns, so it is not collected while the
        ' application runs.
        GC.KeepAlive(objMutex)

    End Sub


End Class
