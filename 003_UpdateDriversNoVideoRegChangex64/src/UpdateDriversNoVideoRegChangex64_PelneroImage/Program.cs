/*
 * Console utility that refreshes a USB capture device's driver without losing its video settings.
 * Main first reads eleven values from one HKCU key into locals, then runs Devcon to update the
 * driver, then writes the saved locals back as DWORDs. The values are captured before the driver
 * update so the same values can be written back afterwards, whatever the update does to the key.
 * Console colours, beeps and sleeps only pace the progress messages; exit codes from Devcon change
 * only which message box appears.
 */
using System;
using System.Diagnostics;
using System.Threading;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace UpdateDriversNoVideoRegChangex64_PelneroImage
{
	/// <summary>
	/// StandardModule marks this as a module, so Main and everything in it is shared and the class
	/// is never instantiated.
	/// </summary>
	[StandardModule]
	internal sealed class Module1
	{
		[STAThread]
		public static void Main()
		{
			// Setting the window size throws ArgumentOutOfRangeException if the values exceed the
			// buffer or the largest window the screen allows, which would stop the run before any
			// registry work.
			Console.WindowHeight = 21;
			Console.WindowWidth = 53;
			Console.Title = "** RefreshDriversx86.exe **";
			Console.ForegroundColor = ConsoleColor.White;
			Console.BackgroundColor = ConsoleColor.DarkBlue;
			Console.WriteLine("*****************************************************");
			Console.WriteLine("*                                                   *");
			Console.WriteLine("*        CybeVex, LLC * Driver Refresh          *");
			Console.WriteLine("*                                                   *");
			Console.WriteLine("*****************************************************");
			Console.Write(Environment.NewLine);
			Console.ForegroundColor = ConsoleColor.White;
			Console.BackgroundColor = ConsoleColor.Black;
			Console.Write("Do ");
			Console.ForegroundColor = ConsoleColor.Red;
			Console.BackgroundColor = ConsoleColor.Black;
			Console.Write("NOT");
			Console.ForegroundColor = ConsoleColor.White;
			Console.BackgroundColor = ConsoleColor.Black;
			Console.Write(" close this window...");
			Console.Write(Environment.NewLine);
			Console.Write(Environment.NewLine);
			Console.ForegroundColor = ConsoleColor.White;
			Console.BackgroundColor = ConsoleColor.Black;
			Console.WriteLine("Grant permission to any resulting windows.");
			Thread.Sleep(1000);
			Console.Write(Environment.NewLine);
			Console.ForegroundColor = ConsoleColor.Green;
			Console.BackgroundColor = ConsoleColor.Black;
			Console.WriteLine("Reading existing video preferences...");
			// Registry.GetValue returns null when the key or value is missing, and
			// Conversions.ToInteger turns null into 0, so an absent setting is saved as 0 and
			// later written back as a 0 DWORD.
			int activatedHue = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "ActivatedHue", null));
			int brightness = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Brightness", null));
			int contrast = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Contrast", null));
			int saturation = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Saturation", null));
			int hue = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Hue", null));
			int sharpness = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Sharpness", null));
			int deInterlace = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "DeInterlace", null));
			int startResolution = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "StartResolution", null));
			int activated = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Activated", null));
			int hideBadFrames = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Hide Bad Frames", null));
			int hideDeviceMsg = Conversions.ToInteger(My.MyProject.Computer.Registry.GetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Hide Device Msg", null));
			Thread.Sleep(250);
			Console.WriteLine("Saved preferences to memory.");
			Interaction.Beep();
			Thread.Sleep(1000);
			Console.Write(Environment.NewLine);
			Console.ForegroundColor = ConsoleColor.Cyan;
			Console.BackgroundColor = ConsoleColor.Black;
			Console.WriteLine("Preparing to update video driver...");
			// Devcon and the .inf are named without a directory, so both must be found from the
			// working directory, or for the executable, on the usual search path.
			Process process = new Process();
			process.StartInfo.FileName = "Devcon.exe";
			// The hardware ID is passed as one argument, and its ampersand is literal text because
			// no shell parses this command line.
			process.StartInfo.Arguments = "update NET_2860_x64.inf USB\\VID_EB1A&PID_2860";
			// UseShellExecute must be false for output redirection and CreateNoWindow to apply, so
			// Devcon runs with no console of its own.
			process.StartInfo.UseShellExecute = false;
			process.StartInfo.RedirectStandardOutput = true;
			process.StartInfo.CreateNoWindow = true;
			process.Start();
			// ExitCode can only be read once the process has exited, so this wait must come before
			// the checks below.
			process.WaitForExit();
			// Only exit codes 1, 2 and 3 raise a message box; code 0 and any other value fall
			// through silently, and every branch continues to the write-back below.
			if (process.ExitCode == 1)
			{
				// Each MsgBox is modal, so the run pauses here until the user dismisses it.
				Interaction.MsgBox("It is highly recommended that" + Constants.vbCrLf + "you restart your computer after" + Constants.vbCrLf + "this application completes.", MsgBoxStyle.Information, "Refresh Drivers");
			}
			else if (process.ExitCode == 2)
			{
				Interaction.MsgBox("There was a problem updating the" + Constants.vbCrLf + "video driver for your device." + Constants.vbCrLf + "Your existing video settings" + Constants.vbCrLf + "will remain unchanged." + Constants.vbCrLf + Constants.vbCrLf + "Please check device connections.", MsgBoxStyle.Information, "Refresh Drivers");
			}
			else if (process.ExitCode == 3)
			{
				Interaction.MsgBox("Syntax Error! How did this happen?" + Constants.vbCrLf + "Maybe something was (re)moved..." + Constants.vbCrLf + "Contact support or reinstall.", MsgBoxStyle.Information, "Uh-Oh");
			}
			// Reached on every exit code, so this message and the following steps run the same way
			// after any outcome of the update.
			Thread.Sleep(250);
			Console.WriteLine("Successfully updated video driver.");
			Interaction.Beep();
			Thread.Sleep(1000);
			Console.Write(Environment.NewLine);
			Console.ForegroundColor = ConsoleColor.Yellow;
			Console.BackgroundColor = ConsoleColor.Black;
			Console.WriteLine("Preparing to reapply video preferences...");
			// CreateSubKey opens the key or creates it if it is missing, so the key exists before
			// any value is written.
			My.MyProject.Computer.Registry.CurrentUser.CreateSubKey("Software\\NetEmpiaCam\\VideoProcAmp");
			// Each value is written as a DWORD from the int captured earlier, restoring the eleven
			// names read above one for one.
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "ActivatedHue", activatedHue, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Brightness", brightness, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Contrast", contrast, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Saturation", saturation, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Hue", hue, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Sharpness", sharpness, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "DeInterlace", deInterlace, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "StartResolution", startResolution, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Activated", activated, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Hide Bad Frames", hideBadFrames, Microsoft.Win32.RegistryValueKind.DWord);
			My.MyProject.Computer.Registry.SetValue("HKEY_CURRENT_USER\\Software\\NetEmpiaCam\\VideoProcAmp", "Hide Device Msg", hideDeviceMsg, Microsoft.Win32.RegistryValueKind.DWord);
			Thread.Sleep(250);
			Console.WriteLine("Applied video preferences.");
			Interaction.Beep();
			Thread.Sleep(1000);
			Console.Write(Environment.NewLine);
			Console.ForegroundColor = ConsoleColor.White;
			Console.BackgroundColor = ConsoleColor.Black;
			Console.WriteLine("...DONE!");
			// The final pause keeps the window open long enough to read the result before Main
			// returns and the console closes.
			Thread.Sleep(2500);
		}
	}
}
