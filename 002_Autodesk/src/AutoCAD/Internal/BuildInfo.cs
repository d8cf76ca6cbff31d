/*
 * Holds the host database DLL file name as a constant string.
 */
namespace Autodesk.AutoCAD.Internal {
    internal static class BuildInfo {
        public const string DllName_AcDb = "acdb26.dll";
    }
}
