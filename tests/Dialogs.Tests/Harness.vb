Imports System.Net.Sockets
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the stand-in server with a data folder of their own, the settings
''' store, the message pump, real mouse input through xdotool and answers to modal dialogs.
''' </summary>
Friend Module Harness

    Friend ReadOnly Property AppName As String
        Get
            Return Global.Dialogs.My.MyProject.Application.Info.AssemblyName
        End Get
    End Property

    ''' <summary>
    ''' The notice URL's version, as MainForm builds it.
    ''' </summary>
    Friend ReadOnly Property AppVersion As String
        Get
            Dim v As Version = Global.Dialogs.My.MyProject.Application.Info.Version
            Return v.Major.ToString() & "." & v.Minor.ToString("00")
        End Get
    End Property

    ''' <summary>
    ''' Answers that no dialog took yet; a new test drops them.
    ''' </summary>
    Private ReadOnly PendingAnswers As New List(Of Timer)

    ''' <summary>
    ''' Empties the program's settings store and the notice answer of an earlier test.
    ''' </summary>
    Friend Sub ResetState()
        For Each timer As Timer In PendingAnswers
            timer.Dispose()
        Next
        PendingAnswers.Clear()
        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
            open.Close()
        Next
        PumpFor(0.5)
        ' A window that closes on a press (the close button) never sees the release, and Mono then
        ' takes the left button as held in every later move; the test process goes on, so clear it.
        GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("MouseState", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, MouseButtons.None)
        Try
            DeleteSetting(AppName)
        Catch ex As ArgumentException
        End Try
        Global.Dialogs.AppGlobals.FeedInfo = New Global.Dialogs.AppGlobals.FeedInfo2()
        Global.Dialogs.AppGlobals.IsDialogOpen = False
    End Sub

    ''' <summary>
    ''' Stores a feed as MainForm.OnFormClosing writes it; the count is that of the slots, the
    ''' notice feed's included.
    ''' </summary>
    Friend Sub StoreFeed(ByVal index As Integer, ByVal url As String, Optional ByVal bold As String = "", Optional ByVal hide As String = "", Optional ByVal onlyBold As Boolean = False, Optional ByVal maxCount As Integer = 10, Optional ByVal noCache As Boolean = False)
        Dim section As String = "feed\" & index.ToString()
        SaveSetting(AppName, "feed", "count", (index + 1).ToString())
        SaveSetting(AppName, section, "Url", url)
        SaveSetting(AppName, section, "Timer", "10")
        SaveSetting(AppName, section, "MaxCount", maxCount.ToString())
        SaveSetting(AppName, section, "BoldString", bold)
        SaveSetting(AppName, section, "HideString", hide)
        SaveSetting(AppName, section, "OnlyBold", If(onlyBold, "1", "0"))
        SaveSetting(AppName, section, "ExParam", If(noCache, "1", "0"))
    End Sub

    ''' <summary>
    ''' Runs the message loop until the condition holds; False when the time runs out.
    ''' </summary>
    Friend Function Pump(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 20) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            Application.DoEvents()
            If condition() Then Return True
            Threading.Thread.Sleep(20)
        Loop While DateTime.Now < until
        Return condition()
    End Function

    Friend Sub PumpFor(ByVal seconds As Double)
        Pump(Function() False, seconds)
    End Sub

    ''' <summary>
    ''' Sends real X input (xdotool) and lets the program handle it.
    ''' </summary>
    Friend Sub XInput(ByVal arguments As String)
        Using p As Process = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False})
            Do Until p.HasExited
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            Loop
        End Using
        PumpFor(0.3)
    End Sub

    Friend Sub Click(ByVal target As Control, Optional ByVal x As Integer = -1, Optional ByVal y As Integer = -1)
        ' A window just shown may not take input yet; the click is sent again until the control
        ' or a control inside it has seen the press.
        Dim seen As Boolean = False
        Dim watch As MouseEventHandler = Sub(sender, e) seen = True
        Dim watched As List(Of Control) = Descendants(Of Control)(target)
        watched.Add(target)
        For Each c As Control In watched
            AddHandler c.MouseDown, watch
        Next
        For attempt As Integer = 1 To 5
            Dim p As Point = target.PointToScreen(New Point(If(x < 0, target.Width \ 2, x), If(y < 0, target.Height \ 2, y)))
            XInput("mousemove " & p.X & " " & p.Y & " click 1")
            If Pump(Function() seen, 2) Then Exit For
        Next
        For Each c As Control In watched
            RemoveHandler c.MouseDown, watch
        Next
    End Sub

    Friend Function FindControl(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    Friend Function Feeds(ByVal form As Form) As Global.Dialogs.FeedPanel()
        Return Descendants(Of Global.Dialogs.FeedPanel)(form).OrderBy(Function(f) Integer.Parse(f.Name)).ToArray()
    End Function

    Friend Function Descendants(Of T As Control)(ByVal parent As Control) As List(Of T)
        Dim found As New List(Of T)
        For Each child As Control In parent.Controls
            If TypeOf child Is T Then found.Add(DirectCast(child, T))
            found.AddRange(Descendants(Of T)(child))
        Next
        Return found
    End Function

    ''' <summary>
    ''' The texts of a feed panel's items, top to bottom.
    ''' </summary>
    Friend Function ItemTexts(ByVal feed As Global.Dialogs.FeedPanel) As String()
        Return Descendants(Of Global.Dialogs.FeedItemControl)(feed).OrderBy(Function(i) i.Top).Select(Function(i) i.GetItemText()).ToArray()
    End Function

    ''' <summary>
    ''' A private field, or a private WithEvents member (a property over a field), by name.
    ''' </summary>
    Friend Function GetField(ByVal target As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim prop As PropertyInfo = target.GetType().GetProperty(name, flags)
        If prop IsNot Nothing Then Return prop.GetValue(target, Nothing)
        Return target.GetType().GetField(name, flags).GetValue(target)
    End Function

    ''' <summary>
    ''' Shows the main window as the start does and waits until every feed's first fetch is done.
    ''' </summary>
    Friend Function StartApp(ByVal feedCount As Integer) As Global.Dialogs.MainForm
        Dim form As Global.Dialogs.MainForm = Global.Dialogs.My.MyProject.Forms.MainForm
        form.Show()
        Assert.True(Pump(Function() Feeds(form).Length = feedCount AndAlso Feeds(form).All(AddressOf Fetched), 40), "the feeds were not fetched")
        Return form
    End Function

    Friend Sub CloseApp(ByVal form As Form)
        ' A fetch that still runs when the window closes completes on a disposed panel, whose timer
        ' then starts again and ticks into a later test; the close waits for it.
        Pump(Function() Not Descendants(Of Global.Dialogs.FeedPanel)(form).Any(AddressOf Fetching))
        If Not form.IsDisposed Then form.Close()
        Pump(Function() form.IsDisposed)
    End Sub

    Friend Function Fetched(ByVal feed As Global.Dialogs.FeedPanel) As Boolean
        Return feed._session.Status.LastFetch <> Date.MinValue AndAlso Not Fetching(feed)
    End Function

    ''' <summary>
    ''' Whether the feed's fetch worker runs.
    ''' </summary>
    Friend Function Fetching(ByVal feed As Global.Dialogs.FeedPanel) As Boolean
        Return DirectCast(GetField(feed, "bgwGet"), ComponentModel.BackgroundWorker).IsBusy
    End Function

    ''' <summary>
    ''' Makes the feed's refresh timer tick at once and waits for the fetch it starts to end.
    ''' </summary>
    Friend Sub TickNow(ByVal feed As Global.Dialogs.FeedPanel)
        Dim timer As Timer = DirectCast(GetField(feed, "timGet"), Timer)
        Dim before As Date = feed._session.Status.LastFetch
        timer.Interval = 10
        timer.Enabled = True
        Pump(Function() feed._session.Status.LastFetch <> before AndAlso Fetched(feed), 30)
    End Sub

    ''' <summary>
    ''' Acts on the next open form that fits, from a timer that runs inside its modal loop.
    ''' </summary>
    Friend Sub WhenShown(ByVal fits As Func(Of Form, Boolean), ByVal action As Action(Of Form))
        Dim timer As New Timer With {.Interval = 100}
        PendingAnswers.Add(timer)
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.Visible AndAlso fits(f) Then
                                           timer.Stop()
                                           timer.Dispose()
                                           PendingAnswers.Remove(timer)
                                           action(f)
                                           Return
                                       End If
                                   Next
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Answers the next plain message box (MsgBox) and hands back its text.
    ''' </summary>
    Friend Function AnswerMsgBox(ByVal answer As DialogResult) As Func(Of String)
        Dim text As String = Nothing
        WhenShown(Function(f) f.GetType().FullName.EndsWith("MessageBoxForm") AndAlso f.GetType().Assembly Is GetType(Form).Assembly,
                  Sub(f)
                      text = CStr(GetField(f, "msgbox_text"))
                      f.DialogResult = answer
                  End Sub)
        Return Function() text
    End Function

    Friend Function Rss2(ByVal title As String, ByVal link As String, ByVal ParamArray items As String()) As String
        Dim body As New Text.StringBuilder()
        body.Append("<?xml version=""1.0"" encoding=""utf-8""?><rss version=""2.0""><channel><title>").Append(title).Append("</title><link>").Append(link).Append("</link>")
        For Each item As String In items
            body.Append(item)
        Next
        Return body.Append("</channel></rss>").ToString()
    End Function

    Friend Function Rss2Item(ByVal title As String, ByVal link As String, ByVal pubDate As String) As String
        Return "<item><title>" & title & "</title><link>" & link & "</link>" & If(pubDate = "", "", "<pubDate>" & pubDate & "</pubDate>") & "</item>"
    End Function

End Module

''' <summary>
''' Runs the notice server stand-in from stubs/ on the port that http_proxy names, with a data
''' folder of the test's own, and stops it when disposed.
''' </summary>
Friend NotInheritable Class StandInServer
    Implements IDisposable

    Friend ReadOnly DataFolder As String = Path.Combine(Path.GetTempPath(), "standin-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly _process As Process

    ' The request lines the server printed, such as "GET http://host/path?query".
    Friend ReadOnly Requests As New List(Of String)

    Friend Sub New(Optional ByVal noticeItems As String = "<infoSuccess>1</infoSuccess>")
        Directory.CreateDirectory(DataFolder)
        WriteNotice(noticeItems)
        Dim proxy As New Uri(Environment.GetEnvironmentVariable("http_proxy"))
        _process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Path.GetDirectoryName(GetType(StandInServer).Assembly.Location), "NoticeServer.exe") & """ " & proxy.Port & " """ & DataFolder & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler _process.OutputDataReceived, Sub(sender, e)
                                                    SyncLock Requests
                                                        If e.Data IsNot Nothing Then Requests.Add(e.Data)
                                                    End SyncLock
                                                End Sub
        _process.BeginOutputReadLine()
        Dim until As DateTime = DateTime.Now.AddSeconds(20)
        Do
            Try
                Using c As New TcpClient("127.0.0.1", proxy.Port)
                    Exit Do
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>
    ''' Writes the notice file: an RSS 2.0 channel with the given notice elements and one item.
    ''' </summary>
    Friend Sub WriteNotice(ByVal noticeElements As String)
        WriteFile("soft_message/superfeedreader/index.xml", Rss2("notice", "http://www.feedsoft.example/", noticeElements, Rss2Item("Notice item", "http://www.feedsoft.example/n/1.html", "Mon, 14 Dec 2026 09:00:00 +0900")))
    End Sub

    ''' <summary>
    ''' Waits until the server has printed at least count request lines that start so.
    ''' </summary>
    Friend Function Saw(ByVal start As String, Optional ByVal count As Integer = 1, Optional ByVal seconds As Double = 10) As Boolean
        Return Pump(Function()
                        SyncLock Requests
                            Return Requests.Where(Function(r) r.StartsWith(start)).Count() >= count
                        End SyncLock
                    End Function, seconds)
    End Function

    Friend Sub WriteFile(ByVal relativePath As String, ByVal content As String)
        Dim target As String = Path.Combine(DataFolder, relativePath)
        Directory.CreateDirectory(Path.GetDirectoryName(target))
        File.WriteAllText(target, content)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _process.HasExited Then _process.Kill()
        _process.WaitForExit()
        _process.Dispose()
        Directory.Delete(DataFolder, True)
    End Sub

End Class
