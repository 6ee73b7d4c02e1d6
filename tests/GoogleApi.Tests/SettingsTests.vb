''' <summary>
''' Checks that the main window saves its fields to the settings file on close and reads them back
''' on the next start, that neither password appears there as typed, and how the proxy boxes and the
''' ID box react to input.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SettingsTypedInAreThereOnTheNextStart()
        Ui.ForgetSettings()
        ' Without a settings file the first window starts empty, and opening it alone must create
        ' the file.
        File.Delete(IniPathName)
        Dim first = Ui.ShowMain()
        Assert.True(File.Exists(IniPathName))
        first.txtID.Text = "taro"
        first.txtPWD.Text = "himitsu"
        first.txtCSVPath.Text = "C:\予定\schedule.csv"
        first.ckUseProxy.Checked = True
        first.txtProxyUri.Text = "proxy.example"
        first.txtProxyPort.Text = "8080"
        first.ckUseAuthProxy.Checked = True
        first.txtProxyAuthId.Text = "pid"
        first.txtProxyAuthPwd.Text = "ppwd"
        ' Closing the window is what saves the typed values to the file.
        first.Close()
        Dim ini = File.ReadAllText(IniPathName)
        Assert.DoesNotContain("himitsu", ini)
        Assert.DoesNotContain("ppwd", ini)

        ' Clearing memory again means the second window can get its values only from the file,
        ' turning both passwords back into their typed text.
        Ui.ForgetSettings()
        Dim second = Ui.ShowMain()
        Assert.Equal({"taro", "himitsu", "C:\予定\schedule.csv", "proxy.example", "8080", "pid", "ppwd"},
                     {second.txtID.Text, second.txtPWD.Text, second.txtCSVPath.Text, second.txtProxyUri.Text,
                      second.txtProxyPort.Text, second.txtProxyAuthId.Text, second.txtProxyAuthPwd.Text})
        Assert.True(second.ckUseProxy.Checked)
        Assert.True(second.ckUseAuthProxy.Checked)
        second.Close()

        ' A file written before the passwords were encrypted holds them as typed.
        File.WriteAllLines(IniPathName, {"PWD:old", "PROXYPWD:oldp"})
        Ui.ForgetSettings()
        Dim third = Ui.ShowMain()
        Assert.Equal({"old", "oldp"}, {third.txtPWD.Text, third.txtProxyAuthPwd.Text})
        third.Close()
    End Sub

    <Fact>
    Public Sub ProxyCheckBoxesEnableAndDisableTheirFields()
        Ui.ForgetSettings()
        File.Delete(IniPathName)
        Dim main = Ui.ShowMain()
        ' Read afresh on each call, so every assert sees the state right after the last checkbox
        ' change.
        Dim enabled = Function() {main.txtProxyUri.Enabled, main.txtProxyPort.Enabled, main.ckUseAuthProxy.Enabled,
                                  main.txtProxyAuthId.Enabled, main.txtProxyAuthPwd.Enabled}
        Assert.Equal({False, False, False, False, False}, enabled())
        main.ckUseProxy.Checked = True
        Assert.Equal({True, True, True, False, False}, enabled())
        main.ckUseAuthProxy.Checked = True
        Assert.Equal({True, True, True, True, True}, enabled())
        ' Unchecking the proxy box disables the auth box and the auth fields even though the auth
        ' box stays checked.
        main.ckUseProxy.Checked = False
        Assert.Equal({False, False, False, False, False}, enabled())
        ' Rechecking restores the auth fields at once, because the auth box kept its check.
        main.ckUseProxy.Checked = True
        Assert.Equal({True, True, True, True, True}, enabled())
        main.ckUseAuthProxy.Checked = False
        Assert.Equal({True, True, True, False, False}, enabled())
        main.Close()
    End Sub

    <Fact>
    Public Sub AnIdWithAnAtSignIsWarnedAbout()
        Dim main = Ui.ShowMain()
        ' Moving the active control off txtID makes it lose focus, which is when its check runs
        ' and may show a message box.
        Dim leaveId = Function(id As String) Ui.Answering(Sub()
                                                             main.ActiveControl = main.txtID
                                                             main.txtID.Text = id
                                                             main.ActiveControl = main.txtPWD
                                                         End Sub)
        Assert.Empty(leaveId("taro"))
        Assert.Equal({"@以降は入力不要です。"}, leaveId("taro@gmail.com"))
        ' Closing validates the box again.
        main.txtID.Text = "taro"
        main.Close()
    End Sub
End Class
