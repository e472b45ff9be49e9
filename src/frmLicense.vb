''' <summary>
''' Licence screen whose trial button stores today as the trial start in the current user's
''' registry, then shows the menu modally and closes afterwards.
''' </summary>
Public Class frmLicense

    ''' <summary>
    ''' 試用開始：試用を始めた日を登録し、メニューを開く
    ''' </summary>
    Private Sub btnSample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSample.Click

        Dim regkey As Microsoft.Win32.RegistryKey = _
            Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Miradex\ProVariousReportCreator\License")
        ' Invariant culture keeps the slash separators whatever the user's locale.
        regkey.SetValue("Date", DateTime.Today.ToString("yyyy/MM/dd", System.Globalization.CultureInfo.InvariantCulture))
        regkey.Close()

        Me.Hide()
        Dim objMenu As New frmMenu
        objMenu.ShowDialog()
        Me.Close()

    End Sub

End Class
