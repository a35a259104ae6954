''' <summary>
''' What the notice feed's answer makes the program do.
''' </summary>
Public Class NoticeTests

    <Fact>
    Public Sub WithoutInfoSuccessTheProgramSaysSoAndCloses()
        ResetState()
        ' An empty argument writes a notice channel that has no infoSuccess element.
        Using server As New StandInServer("")
            ' The answer has to be set up before Show. The message box opens modally during
            ' startup, and only a timer that is already running can close it.
            Dim message As Func(Of String) = AnswerMsgBox(DialogResult.OK)
            Dim form As Form = Global.Dialogs.My.MyProject.Forms.MainForm
            form.Show()
            ' The program disposes its own main form. Pump gives up after its default 20 seconds,
            ' which makes the assertion fail.
            Assert.True(Pump(Function() form.IsDisposed))
            ' message() returns the text the answer captured, or Nothing if no plain message box
            ' appeared.
            Assert.Contains("お知らせサーバーにアクセスできません。", message())
        End Using
    End Sub

    <Fact>
    Public Sub AStopVersionAtOrAboveThisOneShowsTheStopMessageAndCloses()
        ResetState()
        ' stopVer is set to AppVersion, in the same major.minor form, so this tests the boundary
        ' case where the versions are equal.
        Using server As New StandInServer("<infoSuccess>1</infoSuccess><stopVer>" & AppVersion & "</stopVer><stopMsg>This version has ended.</stopMsg>")
            Dim message As Func(Of String) = AnswerMsgBox(DialogResult.OK)
            Dim form As Form = Global.Dialogs.My.MyProject.Forms.MainForm
            form.Show()
            Assert.True(Pump(Function() form.IsDisposed))
            Assert.Contains("This version has ended.", message())
        End Using
    End Sub

    <Fact>
    Public Sub AnOlderStopVersionAnInfoMessageAndAnInfoPageLetTheProgramRun()
        ResetState()
        ' A stopVer of 0.5 lies below this version. infoWebHeight of 80 should become the height
        ' of the bottom browser.
        Using server As New StandInServer("<infoSuccess>1</infoSuccess><stopVer>0.5</stopVer><infoMsg>Hello from the notice server</infoMsg><infoWebUrl>http://www.feedsoft.example/info.html</infoWebUrl><infoWebHeight>80</infoWebHeight>")
            Dim message As Func(Of String) = AnswerMsgBox(DialogResult.OK)
            ' One panel is expected, the notice feed's, because ResetState removed every stored
            ' feed.
            Dim form As Global.Dialogs.MainForm = StartApp(1)
            Assert.Contains("Hello from the notice server", message())
            Dim bottom As Panel = FindControl(Of Panel)(form, "pneBottom")
            Dim add As PictureBox = FindControl(Of PictureBox)(form, "picAdd")
            Assert.True(form.BottomBrowser.Visible)
            Assert.Equal(80, form.BottomBrowser.Height)
            ' The bottom panel has to hold the add picture, then a 10-pixel gap, then the 80-pixel
            ' browser.
            Assert.Equal(add.Bottom + 10 + 80, bottom.Height)
            Assert.False(form.IsDisposed)
            CloseApp(form)
        End Using
    End Sub

    <Fact>
    Public Sub AnUpgradeAnsweredYesStartsTheBundledUpdaterWithThisExeAndTheUrlAndCloses()
        ResetState()
        ' The bundled updater writes its arguments to this file. Deleting it first stops a file
        ' left by an earlier run from passing the test.
        Dim log As String = Path.Combine(Path.GetTempPath(), "CYMENEX_Upgrade.log")
        If File.Exists(log) Then File.Delete(log)
        Using server As New StandInServer("<infoSuccess>1</infoSuccess><upgradePath>http://www.feedsoft.example/new.zip</upgradePath><upgradeIsZip>1</upgradeIsZip>")
            Dim question As Func(Of String) = AnswerMsgBox(DialogResult.Yes)
            Dim form As Form = Global.Dialogs.My.MyProject.Forms.MainForm
            form.Show()
            Assert.True(Pump(Function() form.IsDisposed))
            Assert.Contains("最新版がリリースされています。", question())
            ' The updater runs as a process of its own, so the test waits for content and not just
            ' for the file to exist.
            Assert.True(Pump(Function() File.Exists(log) AndAlso File.ReadAllText(log) <> ""))
            Dim exe As String = GetType(Global.Dialogs.MainForm).Assembly.Location
            ' The expected content is the program's path, the upgrade URL and the upgradeIsZip
            ' flag, joined by semicolons.
            Assert.Equal(exe & ";http://www.feedsoft.example/new.zip;1", File.ReadAllText(log).Trim())
        End Using
    End Sub

End Class
