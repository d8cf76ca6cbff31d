// Stand-in for the CAD host program, which can't be had here. Usage:
//   CadHost.exe <plug-in dll> <COMMAND> [ProductID]
// Leaves the ProductID value under its product root key in HKLM as an install would, loads the
// plug-in, creates and initializes its IExtensionApplication class, runs the typed command, then
// terminates the class.
using System;
using System.Linq;
using System.Reflection;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Runtime;
using Microsoft.Win32;

namespace CadHost
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            using (RegistryKey productKey = Registry.LocalMachine.CreateSubKey(HostApplicationServices.Current.MachineRegistryProductRootKey))
            {
                productKey.SetValue("ProductID", args.Length > 2 ? args[2] : "");
            }

            Type[] types = Assembly.LoadFrom(args[0]).GetTypes();
            var application = (IExtensionApplication)Activator.CreateInstance(
                types.First(t => typeof(IExtensionApplication).IsAssignableFrom(t)));
            application.Initialize();

            MethodInfo command = types.SelectMany(t => t.GetMethods()).First(m =>
                string.Equals(m.GetCustomAttribute<CommandMethodAttribute>()?.GlobalName, args[1], StringComparison.OrdinalIgnoreCase));
            command.Invoke(null, null);

            application.Terminate();
        }
    }
}
