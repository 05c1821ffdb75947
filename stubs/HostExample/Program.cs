// Stand-in for the CAD host's program, as a user starts a plug-in in it: opens the drawings, loads
// the plug-in assembly (the host's load), runs the command (typed on its command line) and keeps
// running until the window that the command opened is closed.
//   mono HostExample.exe <plug-in.dll> <COMMAND> [drawing.dwg ...]
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.Runtime;
using AcApp = Autodesk.AutoCAD.ApplicationServices.Core.Application;

static class Program
{
    [STAThread]
    static int Main(string[] args)
    {
        if (args.Length < 2)
        {
            Console.Error.WriteLine("usage: HostExample <plug-in.dll> <COMMAND> [drawing.dwg ...]");
            return 2;
        }
        foreach (var drawing in args.Skip(2)) AcApp.DocumentManager.Open(Path.GetFullPath(drawing), false);

        var plugIn = Assembly.LoadFrom(Path.GetFullPath(args[0]));
        var command = plugIn.GetExportedTypes().SelectMany(t => t.GetMethods())
            .FirstOrDefault(m => string.Equals(m.GetCustomAttribute<CommandMethodAttribute>()?.GlobalName, args[1], StringComparison.OrdinalIgnoreCase));
        if (command is null)
        {
            Console.Error.WriteLine($"Unknown command: {args[1]}");
            return 1;
        }

        var before = Application.OpenForms.Cast<Form>().ToList();
        command.Invoke(command.IsStatic ? null : Activator.CreateInstance(command.DeclaringType), null);
        var window = Application.OpenForms.Cast<Form>().Except(before).FirstOrDefault();
        if (window != null) Application.Run(new ApplicationContext(window));
        return 0;
    }
}
