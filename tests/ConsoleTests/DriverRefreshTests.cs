using System;
using System.IO;
using System.Linq;
using Microsoft.Win32;
using Xunit;

// 003 (Refresh Drivers), run in a working folder holding the Devcon stand-in, as on Windows.
public class DriverRefreshTests : IDisposable
{
    const string Program = "UpdateDriversNoVideoRegChangex64_PelneroImage";
    const string Key = @"HKEY_CURRENT_USER\Software\NetEmpiaCam\VideoProcAmp";
    static readonly string[] Names = { "ActivatedHue", "Brightness", "Contrast", "Saturation", "Hue", "Sharpness", "DeInterlace", "StartResolution", "Activated", "Hide Bad Frames", "Hide Device Msg" };
    /// <summary>
    /// The path goes five folders up from the test assembly's folder and then into stubs/Devcon.
    /// </summary>
    static readonly string Devcon = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(typeof(DriverRefreshTests).Assembly.Location), "../../../../../stubs/Devcon"));
    /// <summary>
    /// Captured when xUnit builds the class for a test, so that Dispose can restore the working
    /// folder that RunIn changes.
    /// </summary>
    readonly string folder = Environment.CurrentDirectory;

    public void Dispose()
    {
        Environment.CurrentDirectory = folder;
        // The false argument stops this from throwing when a test never created the key.
        Registry.CurrentUser.DeleteSubKeyTree(@"Software\NetEmpiaCam", false);
    }

    static ProgramRun RunIn(string workingFolder)
    {
        Environment.CurrentDirectory = workingFolder;
        return ProgramRun.Start(Program);
    }

    static void Seed()
    {
        // Brightness is stored as a string value and Contrast as a DWORD, so the program's rewrite
        // has to convert both kinds.
        Registry.SetValue(Key, "Brightness", "5");
        Registry.SetValue(Key, "Contrast", 7);
    }

    static void AssertRewrittenAsDwords()
    {
        // These follow the order of Names: Brightness 5 comes from the string "5", Contrast 7
        // comes from the DWORD, and every value that was not seeded reads 0.
        var expected = new object[] { 0, 5, 7, 0, 0, 0, 0, 0, 0, 0, 0 };
        Assert.Equal(expected, Names.Select(name => Registry.GetValue(Key, name, null)));
        using (var key = Registry.CurrentUser.OpenSubKey(@"Software\NetEmpiaCam\VideoProcAmp"))
        {
            Assert.All(Names, name => Assert.Equal(RegistryValueKind.DWord, key.GetValueKind(name)));
        }
    }

    [Fact]
    public void SettingsComeBackAfterTheDriverUpdate()
    {
        Seed();

        var run = RunIn(Devcon);

        Assert.Null(run.Error);
        Assert.Empty(run.Boxes);
        Assert.Contains("Successfully updated video driver." + Environment.NewLine, run.Output);
        Assert.Contains("Applied video preferences." + Environment.NewLine, run.Output);
        Assert.EndsWith("...DONE!" + Environment.NewLine, run.Output);
        AssertRewrittenAsDwords();
    }

    [Fact]
    public void MissingInfShowsTheProblemAndStillRewritesTheSettings()
    {
        var workingFolder = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
        Directory.CreateDirectory(workingFolder);
        File.Copy(Path.Combine(Devcon, "Devcon.exe"), Path.Combine(workingFolder, "Devcon.exe"));
        Seed();

        var run = RunIn(workingFolder);

        Assert.Equal(new[] { "Refresh Drivers" }, run.Boxes);
        Assert.EndsWith("...DONE!" + Environment.NewLine, run.Output);
        AssertRewrittenAsDwords();
    }

    [Fact]
    public void ValueThatIsNotANumberStopsBeforeDevcon()
    {
        Registry.SetValue(Key, "Hue", "bright");

        var run = RunIn(Devcon);

        // ProgramRun unwraps the TargetInvocationException, so this is the exception that the
        // program's Main threw.
        Assert.IsType<InvalidCastException>(run.Error);
        Assert.DoesNotContain("Preparing to update video driver...", run.Output);
        // The value is still the string that was written, so it was never rewritten.
        Assert.Equal("bright", Registry.GetValue(Key, "Hue", null));
    }
}
