/*
 * Restarts or starts a Windows service from a small console window. It checks the service's
 * registry key first, and if the key is missing it shows a message box and exits without touching
 * the service. A running service is stopped and then started again, and a stopped one is started.
 * Any other status, such as pending or paused, matches neither branch and nothing changes.
 */
namespace RestartNetService402Status
{
    using Microsoft.VisualBasic;
    using Microsoft.VisualBasic.CompilerServices;
    using RestartNetService402Status.My;
    using System;
    using System.ServiceProcess;
    using System.Threading;
    using System.Windows.Forms;

    [StandardModule]
    internal sealed class Module1
    {
        [STAThread]
        public static void Main()
        {
            // Five rows fit the three banner lines plus one status line.
            Console.WindowHeight = 5;
            // 29 columns, the exact width of the banner lines below.
            Console.WindowWidth = 29;
            Console.Title = "Sample Vendor";
            Console.ForegroundColor = ConsoleColor.Green;
            Console.BackgroundColor = ConsoleColor.Black;
            Console.WriteLine("*****************************");
            Console.WriteLine("* Standalone - Button Reset *");
            Console.WriteLine("*****************************");
            ServiceController controller = new ServiceController("NET Service 4.02");
            // The registry check comes before any Status read, so a missing service is reported in
            // the message box instead of failing on the controller; a missing key and a missing
            // DisplayName value both give null here.
            if (MyProject.Computer.Registry.GetValue(@"HKEY_LOCAL_MACHINE\SYSTEM\CurrentControlSet\Services\NET Service 4.02", "DisplayName", null) == null)
            {
                Console.WriteLine("No Service found on system...");
                MessageBox.Show("Capture service does not appear to be installed." + Environment.NewLine + "Please reinstall the service or contact support." + Environment.NewLine + "NO/detection NET Service 4.02 > YES/Standalone Install" + Environment.NewLine + "This utility will now exit. No changes have been made.", "Sample Vendor, LLC", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly);
            }
            else if (controller.Status.Equals(ServiceControllerStatus.Running))
            {
                controller.Stop();
                // Start runs only once Stopped is reached; if that takes longer than 30 seconds,
                // WaitForStatus throws and Start is never called.
                controller.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds(30));
                // Start does not wait for Running, so the message only means a start was
                // requested.
                controller.Start();
                Console.WriteLine("The service has restarted...");
            }
            else if (controller.Status.Equals(ServiceControllerStatus.Stopped))
            {
                controller.Start();
                Console.WriteLine("The service has started...");
            }
            // Keeps the result on screen for a second before exit.
            Thread.Sleep(1000);
        }
    }
}
