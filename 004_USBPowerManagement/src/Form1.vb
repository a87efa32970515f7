' A Windows Forms window that reads, sets and restores the DisableSelectiveSuspend value under the
' usb service key in HKEY_LOCAL_MACHINE. The form records the value once, when it is created, in
' StockUSB. Read reports the current state in the list box, Disable writes 1 and Enable writes 0.
' Cancel compares the live value against StockUSB and writes back only on a mismatch before
' closing, while Okay closes and keeps whatever was written.
Imports Microsoft.Win32
Imports System.Media


Public Class Form1

    ''' <summary>
    ''' Captured during construction, before any button can write, so it holds the value as it stood
    ''' at startup. A DWORD 1 becomes the string "1", and a missing value leaves Nothing.
    ''' </summary>
    Public StockUSB As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb", "DisableSelectiveSuspend", Nothing)

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub

    Private Sub ToolTipHelp_Popup(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles ToolTipRead.Popup

    End Sub

    Private Sub ButtonRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRead.Click
        ' A missing value makes GetValue return Nothing. That fails this test and is caught by the
        ' second one.
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb", "DisableSelectiveSuspend", Nothing) = 1 Then
            ListBoxRead.Items.Clear()
            ListBoxRead.Items.Add("USB Selective Suspend is")
            ListBoxRead.Items.Add("currently disabled.")
            ListBoxRead.Items.Add("No further action is necessary.")
            ListBoxRead.Items.Add(System.Environment.MachineName)
            ListBoxRead.Items.Add(Date.Now.ToString("yyyy-MM-dd hh:mm:ss tt"))
        ElseIf My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb", "DisableSelectiveSuspend", Nothing) = Nothing Then
            ListBoxRead.Items.Clear()
            ListBoxRead.Items.Add("USB Selective Suspend is")
            ListBoxRead.Items.Add("currently enabled.")
            ListBoxRead.Items.Add("You may disable it below.")
            ListBoxRead.Items.Add(System.Environment.MachineName)
            ListBoxRead.Items.Add(Date.Now.ToString("yyyy-MM-dd hh:mm:ss tt"))
        End If
        ' Plays after either branch, even when neither branch has changed the list.
        My.Computer.Audio.PlaySystemSound(SystemSounds.Exclamation)
    End Sub

    Private Sub ListBoxRead_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxRead.SelectedIndexChanged
    End Sub

    Private Sub ButtonDisable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDisable.Click
        ' Writing under HKEY_LOCAL_MACHINE usually needs administrator rights, and without them
        ' SetValue throws. Read will then take its first branch.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb", "DisableSelectiveSuspend", 1)
        MessageBox.Show("Power Management has been disabled.", "Disabled", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEnable.Click
        ' Writes 0 rather than deleting the value, so the value stays present afterwards.
        My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb", "DisableSelectiveSuspend", 0)
        MessageBox.Show("Power Management has been Enabled.", "Enabled", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        ' Writes only where a button has changed the value: a missing original value is then written back as 0, not deleted.
        Dim current As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb", "DisableSelectiveSuspend", Nothing)
        If StockUSB = Nothing Then
            If current IsNot Nothing Then My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb", "DisableSelectiveSuspend", 0)
        ElseIf CStr(current) <> StockUSB Then
            ' The stock value is held as a string, and the explicit kind stores it as a DWORD, not
            ' a string value.
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\usb", "DisableSelectiveSuspend", StockUSB, RegistryValueKind.DWord)
        End If
        Beep()
        Me.Close()
    End Sub

    Private Sub ButtonQuestion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonQuestion.Click
        Dialog1.Show()
    End Sub

    Private Sub ButtonOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOkay.Click
        ' Closes without the restore step that Cancel performs, so any value written by Disable or
        ' Enable stays in the registry.
        Me.Close()
    End Sub


End Class
