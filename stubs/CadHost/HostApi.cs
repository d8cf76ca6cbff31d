// Stand-in for the CAD host's API, which can't be had here: only the types and members that the
// plug-in's Commands.cs uses, in the namespaces that it imports, with the stand-in's own plain values.
using System;

namespace Autodesk.AutoCAD.Runtime
{
    public interface IExtensionApplication
    {
        void Initialize();
        void Terminate();
    }

    public enum CommandFlags
    {
        Modal = 0
    }

    [AttributeUsage(AttributeTargets.Method)]
    public sealed class CommandMethodAttribute : Attribute
    {
        public CommandMethodAttribute(string groupName, string globalName, CommandFlags flags)
        {
            GlobalName = globalName;
        }

        public string GlobalName { get; }
    }
}

namespace Autodesk.AutoCAD.ApplicationServices
{
    public static class Application
    {
        public static Version Version { get; } = new Version(25, 1);

        public static DocumentCollection DocumentManager { get; } = new DocumentCollection();
    }

    public class DocumentCollection
    {
        public Document MdiActiveDocument { get; } = new Document();
    }

    public class Document
    {
        public EditorInput.Editor Editor { get; } = new EditorInput.Editor();
    }
}

namespace Autodesk.AutoCAD.DatabaseServices
{
    public class HostApplicationServices
    {
        public static HostApplicationServices Current { get; } = new HostApplicationServices();

        public string MachineRegistryProductRootKey => @"Software\CadHost\R25.1";
    }
}

namespace Autodesk.AutoCAD.EditorInput
{
    public class Editor
    {
        // The host's command line: here the host's standard output.
        public void WriteMessage(string message)
        {
            Console.Write(message);
        }
    }
}
