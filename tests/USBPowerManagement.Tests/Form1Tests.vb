' USB Power (004): Form1 as the program makes it, its buttons clicked on the shown form.
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Full path with hive name, as the shared Registry.GetValue and Registry.SetValue methods take
    ''' it.
    ''' </summary>
    Const Usb As String = "HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb"
    Const Value As String = "DisableSelectiveSuspend"

    Private form As USB_Power_Management.Form1

    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList copies the list first, since each disposed form leaves Application.OpenForms
        ' during the loop.
        For Each openForm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            openForm.Dispose()
        Next
        Registry.LocalMachine.DeleteSubKeyTree("SYSTEM", False)
    End Sub

    ' Shows Form1 with the value set to saved beforehand (Nothing leaves it missing).
    Private Sub Open(ByVal saved As Object)
        If saved IsNot Nothing Then
            ' An Integer is stored as a DWord.
            Registry.SetValue(Usb, Value, saved)
        End If
        form = New USB_Power_Management.Form1()
        form.Show()
    End Sub

    ' Clicks a button of Form1 and returns the captions of the message boxes it showed, each closed.
    Private Function Click(ByVal button As String) As List(Of String)
        Dim boxes As New List(Of String)
        ' A modal form runs its own message loop inside PerformClick, which still raises Tick
        ' every 100 ms.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       ' Only modal forms are closed, so Form1, shown with Show,
                                       ' stays open.
                                       For Each box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList()
                                           boxes.Add(box.Text)
                                           box.Close()
                                       Next
                                   End Sub
            timer.Start()
            ' The timer is started first because this call returns only once the click handler,
            ' and every box it opened, has finished.
            CType(form.Controls(button), Button).PerformClick()
        End Using
        Return boxes
    End Function

    <Theory>
    <InlineData(1, "currently disabled.", "No further action is necessary.")>
    <InlineData(0, "currently enabled.", "You may disable it below.")>
    Public Sub ReadShowsTheCurrentSetting(ByVal saved As Object, ByVal state As String, ByVal advice As String)
        Open(saved)

        Click("ButtonRead")

        Dim items = CType(form.Controls("ListBoxRead"), ListBox).Items.Cast(Of String)().ToList()
        ' The list needs at least five lines; the fifth is a timestamp, so only the first four are
        ' compared exactly.
        Assert.Equal({"USB Selective Suspend is", state, advice, Environment.MachineName}, items.Take(4))
        ' Date.Parse uses the current culture, and the parsed time must be under a minute old.
        Assert.True(Date.Now - Date.Parse(items(4)) < TimeSpan.FromMinutes(1))
    End Sub

    <Theory>
    <InlineData("ButtonDisable", 1, "Disabled")>
    <InlineData("ButtonEnable", 0, "Enabled")>
    Public Sub DisableAndEnableWriteTheValue(ByVal button As String, ByVal written As Integer, ByVal caption As String)
        Open(Nothing)

        Assert.Equal({caption}, Click(button))

        ' The value starts missing, so the read-back proves the button itself wrote 1 or 0.
        Assert.Equal(written, Registry.GetValue(Usb, Value, Nothing))
    End Sub

    <Theory>
    <InlineData(1, "ButtonEnable", 1)>
    <InlineData(Nothing, "ButtonDisable", 0)>
    Public Sub CancelWritesBackTheValueFoundAtStartAndCloses(ByVal saved As Object, ByVal change As String, ByVal restored As Integer)
        Open(saved)
        Click(change)

        Click("ButtonCancel")

        ' With Nothing saved, a value missing at start comes back as a DWord 0 rather than staying
        ' missing.
        Assert.Equal(restored, Registry.GetValue(Usb, Value, Nothing))
        Assert.Equal(RegistryValueKind.DWord, Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\usb").GetValueKind(Value))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub CancelWithNothingChangedWritesNothing()
        Open(Nothing)

        Click("ButtonCancel")

        Assert.Null(Registry.GetValue(Usb, Value, Nothing))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub OkClosesAndKeepsWhatWasWritten()
        Open(Nothing)
        Click("ButtonDisable")

        Click("ButtonOkay")

        Assert.Equal(1, Registry.GetValue(Usb, Value, Nothing))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub QuestionOpensDialog1AndItsOkClosesIt()
        Open(Nothing)

        Click("ButtonQuestion")

        ' Dialog1 must still be open after Click closed every modal form, so the test needs it
        ' shown modelessly.
        Dim dialog As Form = Application.OpenForms("Dialog1")
        Assert.Contains("DisableSelectiveSuspend under HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb", dialog.Controls("LabelInfo").Text)
        CType(dialog.Controls("OK_Button"), Button).PerformClick()
        ' Dialog1's handler calls Close, and a form shown modelessly is disposed when closed.
        Assert.True(dialog.IsDisposed)
    End Sub
End Class
