using System;
using Microsoft.Win32;
using Xunit;

// 001 (Capture Reset) and 002 (Standalone Button Reset) on the service manager's stand-in, whose
// state is the service key's DWORD value Status (1 Stopped, 4 Running, 7 Paused).
public class ServiceRestartTests : IDisposable
{
    const string Services = @"SYSTEM\CurrentControlSet\Services\";
    const string Banner = "*****************************";

    public void Dispose()
    {
        Registry.LocalMachine.DeleteSubKeyTree("SYSTEM", false);
    }

    static void Install(string service, int? status)
    {
        using (var key = Registry.LocalMachine.CreateSubKey(Services + service))
        {
            key.SetValue("DisplayName", service);
            if (status != null)
            {
                key.SetValue("Status", status.Value);
            }
        }
    }

    /// <summary>
    /// Gives null when either the key or the value is absent, and otherwise the stored DWORD as a
    /// boxed int, so the checks compare it with the int 4 or 7.
    /// </summary>
    static object Status(string service)
    {
        return Registry.GetValue(@"HKEY_LOCAL_MACHINE\" + Services + service, "Status", null);
    }

    [Theory]
    [InlineData("CheckServiceExist_NetService102Restart", "NET Service 1.02", "Contoso Imaging, Inc.")]
    [InlineData("RestartNetService402Status", "NET Service 4.02", "Sample Vendor, LLC")]
    public void NotInstalledShowsTheMessageAndChangesNothing(string program, string service, string caption)
    {
        var run = ProgramRun.Start(program);

        Assert.EndsWith(Banner + Environment.NewLine + "No Service found on system..." + Environment.NewLine, run.Output);
        Assert.Equal(new[] { caption }, run.Boxes);
        // Looking for the service must not create its key.
        Assert.Null(Registry.LocalMachine.OpenSubKey(Services + service));
    }

    [Theory]
    [InlineData("CheckServiceExist_NetService102Restart", "NET Service 1.02")]
    [InlineData("RestartNetService402Status", "NET Service 4.02")]
    public void RunningServiceIsRestarted(string program, string service)
    {
        Install(service, 4);

        var run = ProgramRun.Start(program);

        Assert.EndsWith("The service has restarted..." + Environment.NewLine, run.Output);
        // After the restart the service is back at 4, Running.
        Assert.Equal(4, Status(service));
        Assert.Empty(run.Boxes);
    }

    [Theory]
    [InlineData("CheckServiceExist_NetService102Restart", "NET Service 1.02")]
    [InlineData("RestartNetService402Status", "NET Service 4.02")]
    public void StoppedServiceIsStarted(string program, string service)
    {
        Install(service, null);

        var run = ProgramRun.Start(program);

        Assert.EndsWith("The service has started..." + Environment.NewLine, run.Output);
        Assert.Equal(4, Status(service));
    }

    [Fact]
    public void ServiceInAnotherStateIsLeftAlone()
    {
        Install("NET Service 1.02", 7);

        var run = ProgramRun.Start("CheckServiceExist_NetService102Restart");

        // For Paused (7) the output ends straight after the closing banner, with no start or
        // restart message.
        Assert.EndsWith("*       Capture Reset       *" + Environment.NewLine + Banner + Environment.NewLine, run.Output);
        Assert.Equal(7, Status("NET Service 1.02"));
    }
}
