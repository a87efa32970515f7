/*
 * Starts or restarts one Windows service from a small console window. It first looks for the
 * service's registry key; if the key is missing it shows a warning and changes nothing. A running
 * service is stopped, awaited until fully stopped, then started; a stopped service is simply
 * started. Any other state, such as a pending one, is left alone without a message.
 */
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.ServiceProcess;
using System.Threading;
using System.Windows.Forms;
using CheckServiceExist_NetService102Restart.My;

namespace CheckServiceExist_NetService102Restart
{
    [StandardModule]
    internal sealed class Module1
    {
        [STAThread]
        public static void Main()
        {
            // Sized to the 29-character banner plus one status line.
            Console.WindowHeight = 5;
            Console.WindowWidth = 29;
            Console.Title = "Contoso Imaging";
            Console.ForegroundColor = ConsoleColor.Green;
            Console.BackgroundColor = ConsoleColor.Black;
            Console.WriteLine("*****************************");
            Console.WriteLine("*       Capture Reset       *");
            Console.WriteLine("*****************************");
            var serviceController = new ServiceController("NET Service 1.02");
            // Checked before reading Status, which throws for a service that is not installed.
            if (MyProject.Computer.Registry.GetValue(
                    "HKEY_LOCAL_MACHINE\\SYSTEM\\CurrentControlSet\\Services\\NET Service 1.02",
                    "DisplayName", null) == null)
            {
                Console.WriteLine("No Service found on system...");
                MessageBox.Show(
                    "Capture service does not appear to be installed." + Environment.NewLine +
                    "Please reinstall the service or contact support." + Environment.NewLine +
                    "This utility will now exit. No changes have been made.",
                    "Contoso Imaging, Inc.",
                    MessageBoxButtons.OK,
                    MessageBoxIcon.Exclamation,
                    MessageBoxDefaultButton.Button1,
                    MessageBoxOptions.DefaultDesktopOnly);
            }
            else if (serviceController.Status.Equals(ServiceControllerStatus.Running))
            {
                serviceController.Stop();
                // Blocks with no timeout; starting before the stop completes would fail.
                serviceController.WaitForStatus(ServiceControllerStatus.Stopped);
                serviceController.Start();
                Console.WriteLine("The service has restarted...");
            }
            else if (serviceController.Status.Equals(ServiceControllerStatus.Stopped))
            {
                serviceController.Start();
                Console.WriteLine("The service has started...");
            }

            // Keeps the last status line visible briefly before the window closes.
            Thread.Sleep(1000);
        }
    }
}
