using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCADApps.AppManagerPlugin;
using Xunit;

public class AppManagerCommandTests
{
    private static readonly string OutputFolder = AppDomain.CurrentDomain.BaseDirectory;

    private static string NewFolder()
    {
        return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
    }

    // Runs the typed command in the host, as a user would, and returns what the host's process printed.
    private static string RunAppManager(string plugin, string productId)
    {
        var start = new ProcessStartInfo("mono")
        {
            Arguments = $"\"{Path.Combine(OutputFolder, "CadHost.exe")}\" \"{plugin}\" APPMANAGER \"{productId}\"",
            UseShellExecute = false,
            RedirectStandardOutput = true,
        };
        start.EnvironmentVariables["MONO_IOMAP"] = "all";
        start.EnvironmentVariables["MONO_REGISTRY_PATH"] = NewFolder();
        start.EnvironmentVariables["LANG"] = "de_DE.UTF-8";
        using (Process host = Process.Start(start))
        {
            string output = host.StandardOutput.ReadToEnd();
            host.WaitForExit();
            Assert.Equal(0, host.ExitCode);
            return output.Trim();
        }
    }

    private static object Field(object owner, string name)
    {
        Type type = owner as Type ?? owner.GetType();
        return type.GetField(name, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Static | BindingFlags.Instance).GetValue(owner is Type ? null : owner);
    }

    // The abbreviated name that Commands' own product table gives a product code.
    private static string Abbreviation(string code)
    {
        foreach (object product in (Array)Field(typeof(Commands), "gProducts"))
        {
            if (code.Equals(Field(product, "code")))
            {
                return (string)Field(product, "abbreviatedName");
            }
        }
        return null;
    }

    [Theory]
    [InlineData("ZZ04", "04")] // a code with its own abbreviation: the default name, a space and that abbreviation
    [InlineData("ZZ01", null)] // the code whose abbreviation is the default name: the default name alone
    [InlineData("", null)]     // no ProductID: the default name
    public void AppManagerStartsWithProductLanguageAndVersion(string productId, string code)
    {
        string product = (string)Field(typeof(Commands), "mProductName");
        if (code != null)
        {
            product += " " + Abbreviation(code);
        }

        Assert.Equal($"{product} /L 1031 /V {Application.Version.Major}.{Application.Version.Minor}",
            RunAppManager(Path.Combine(OutputFolder, "AppManagerPlugin.dll"), productId));
    }

    [Fact]
    public void WithoutAppManagerBesideThePluginNothingStarts()
    {
        string plugin = Path.Combine(NewFolder(), "AppManagerPlugin.dll");
        File.Copy(Path.Combine(OutputFolder, "AppManagerPlugin.dll"), plugin);

        Assert.Equal("", RunAppManager(plugin, "ZZ04"));
    }
}
