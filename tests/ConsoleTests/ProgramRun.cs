using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

// Runs a program's own Main in this process, as its .exe starts it, keeping what it prints, the
// captions of the message boxes it shows (each closed at once) and what it throws.
sealed class ProgramRun
{
    public string Output;
    public readonly List<string> Boxes = new List<string>();
    public Exception Error;

    public static ProgramRun Start(string assemblyName)
    {
        var run = new ProgramRun();
        var output = new StringWriter();
        var console = Console.Out;
        var timer = new Timer { Interval = 100 };
        timer.Tick += (sender, e) =>
        {
            foreach (var box in Application.OpenForms.Cast<Form>().ToList())
            {
                run.Boxes.Add(box.Text);
                box.Close();
            }
        };
        Console.SetOut(output);
        timer.Start();
        try
        {
            Assembly.Load(assemblyName).EntryPoint.Invoke(null, null);
        }
        catch (TargetInvocationException e)
        {
            run.Error = e.InnerException;
        }
        finally
        {
            timer.Dispose();
            Console.SetOut(console);
        }
        run.Output = output.ToString();
        return run;
    }
}
