Imports Microsoft.Win32
Imports DualViewer
Imports DualViewer.My

Partial Public Class AccountTests
    'Mono caches a key under each spelling of its path, and saves it 3 s after a change:
    'the test reads and writes under the spellings that trial uses.
    Const Stamped As String = "Software\\Microsoft\\Windows\\CurrentVersion\\Wireless"
    Const Checked As String = "Software\\Microsoft\\Windows\\\CurrentVersion\\Wireless"

    Shared Sub RemoveTrial()
        Registry.LocalMachine.DeleteSubKeyTree(Checked, False)
    End Sub

    <Fact> Sub TrialStampsTheRegistryAndLastsOneDay()
        Dim trials As New trial
        Dim now As Long = DateTimeOffset.UtcNow.ToUnixTimeSeconds()
        RemoveTrial()
        Net.ServicePointManager.DefaultConnectionLimit = 10 'each stamp leaves one response open
        MyProject.Forms.Form2.Show()
        MyProject.Forms.Form2.Button2.PerformClick()
        Dim wireless As RegistryKey = Registry.LocalMachine.OpenSubKey(Stamped)
        Assert.Equal("0094556633", wireless.GetValue("008x"))
        Assert.InRange(CLng(wireless.GetValue("009x")), now - 60, now + 60)
        Assert.True(MyProject.Forms.Mainfrm.Visible)
        Assert.False(MyProject.Forms.Form2.Visible)

        wireless.Flush()
        Assert.True(trials.TrialPeriod())
        Registry.LocalMachine.OpenSubKey(Checked, True).SetValue("009x", (now - 2 * 86400).ToString())
        Assert.False(trials.TrialPeriod())
    End Sub
End Class
