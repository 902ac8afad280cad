Public Class Form1Tests
    Private ReadOnly Datei As String = Path.Combine(Application.StartupPath, "easyTBS.txt")
    Private Active As Form
    Private Names As String()
    Private Selected As Integer
    Private Focused As Control
    Private Clip As String
    Private Took As Long

    ' Mono's X input method code at times crashes on the Alt+Tab that Form1 sends (see README);
    ' no key here comes from the X server, so the tests run without it.
    Shared Sub New()
        Environment.SetEnvironmentVariable("MONO_WINFORMS_XIM_STYLE", "disabled")
    End Sub

    Public Sub New()
        File.WriteAllText(Datei, "TBS:Gruss" & vbCrLf & "Hallo" & vbCrLf & vbCrLf & "tbs:klein" & vbCrLf & "TBS:Adresse" & vbCrLf & "Weg 1" & vbCrLf)
    End Sub

    ' Starts the program through its entry point on an STA thread, as Windows does, and waits
    ' for its end.
    Private Sub Run(type As Action)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              Program(type)
                                          Catch e As Exception
                                              failure = e
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(10000), "EasyTBS did not end")
        If failure IsNot Nothing Then Throw failure
    End Sub

    Private Sub Run(keys As String)
        Run(Sub() SendKeys.Send(keys))
    End Sub

    ' Mono's SendKeys garbles {ESC}: Escape is handed to the focused control as the character
    ' message that a typed Escape becomes.
    Private Sub RunEscape()
        Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Run(Sub() wndProc.Invoke(Focused, {Message.Create(Focused.Handle, &H102, New IntPtr(27), IntPtr.Zero)}))
    End Sub

    ' Once one of the program's windows is active, it is noted and the keys are typed into it;
    ' when the program has ended, the clipboard is read.
    Private Sub Program(type As Action)
        Dim clock As New Diagnostics.Stopwatch()
        Dim wait As New Timer With {.Interval = 50, .Enabled = True}
        AddHandler wait.Tick, Sub()
                                  If Form.ActiveForm Is Nothing Then Return
                                  wait.Stop()
                                  Active = Form.ActiveForm
                                  Focused = Active.ActiveControl
                                  Dim list = TryCast(Active.Controls("ListBox1"), ListBox)
                                  If list IsNot Nothing Then Names = list.Items.Cast(Of String).ToArray() : Selected = list.SelectedIndex
                                  clock.Start()
                                  type()
                              End Sub
        Clipboard.SetText("vorher")
        GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        Took = clock.ElapsedMilliseconds
        Clip = Clipboard.GetText()
    End Sub

    <Fact>
    Public Sub StartOpensForm1WithTheListFocused()
        RunEscape()
        Assert.IsType(Of Form1)(Active)
        Assert.Equal("ListBox1", Focused.Name)
    End Sub

    <Fact>
    Public Sub ListShowsSortedNamesWithFirstSelected()
        RunEscape()
        Assert.Equal({"Adresse", "Gruss"}, Names)
        Assert.Equal(0, Selected)
    End Sub

    <Fact>
    Public Sub EnterCopiesTheChosenSnippetAndEndsAfterThePaste()
        Run("{DOWN}{ENTER}")
        Assert.Equal(vbCrLf & "Hallo" & vbCrLf & vbCrLf & "tbs:klein", Clip)
        Assert.True(Took >= 1250, Took & " ms")
    End Sub

    <Fact>
    Public Sub TheLastSnippetRunsToTheFilesEnd()
        Run("{ENTER}")
        Assert.Equal(vbCrLf & "Weg 1", Clip)
    End Sub

    <Fact>
    Public Sub EscapeEndsWithoutCopying()
        RunEscape()
        Assert.Equal("vorher", Clip)
        Assert.True(Took < 1250, Took & " ms")
    End Sub

    <Fact>
    Public Sub WithoutTheFileAnInstructionIsShownAndTheProgramEnds()
        File.Delete(Datei)
        Run("{ENTER}")
        Assert.Equal("Bedienungsanleitung für EasyTBS", Active.Text)
        Assert.Null(Names)
    End Sub

    <Fact>
    Public Sub PlayWaveAnswersForWaveFilesOnly()
        Dim wave = Path.Combine(Path.GetTempPath(), "easyTBS.wav")
        Using w As New BinaryWriter(File.Create(wave))
            w.Write("RIFF".ToCharArray()) : w.Write(36) : w.Write("WAVEfmt ".ToCharArray()) : w.Write(16)
            w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(8000) : w.Write(CShort(1)) : w.Write(CShort(8))
            w.Write("data".ToCharArray()) : w.Write(0)
        End Using
        Using f As New Form1()
            Assert.True(f.PlayWave(wave))
            Assert.False(f.PlayWave(wave & ".fehlt"))
            Assert.False(f.PlayWave(Datei))
        End Using
    End Sub
End Class
