/*
 * Registers the APPMANAGER command, which starts AppManager.exe from the folder that holds this
 * plugin assembly. It passes the product name, the UI language and the host version on the command
 * line. The product name comes from platformName. That method reads ProductID under the machine
 * registry product root key and takes its third and fourth characters as a product code. It looks
 * that code up in gProducts and caches the result in mProductName, guarded by bInitialized.
 * Exceptions while starting the process are written to the active document's editor, and
 * Initialize and Terminate do nothing.
 */
using System;
using System.Threading;
using Autodesk.AutoCAD.Runtime;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.EditorInput;
using Microsoft.Win32;
using System.Diagnostics;
using System.IO;
using System.Reflection;

namespace Autodesk.AutoCADApps.AppManagerPlugin
{
    public class Commands : IExtensionApplication
    {
        /// <summary>
        /// The lookup loop indexes gProducts up to this value, so it has to equal the array length
        /// (24 entries); a larger value would throw IndexOutOfRangeException.
        /// </summary>
        private const short gProductCount = 24;
        private const string mAppName = "AppManager.exe";
        /// <summary>
        /// Only code and abbreviatedName are read by the lookup; descriptiveName is carried along
        /// unused here.
        /// </summary>
        internal class ProductName
        {
            public string abbreviatedName = null;
            public string code = null;
            public string descriptiveName = null;

            public ProductName(string c, string aName, string dName)
            {
                code = c;
                abbreviatedName = aName;
                descriptiveName = dName;
            }
        };

        /// <summary>
        /// Set once the registry lookup has run, so later calls just return the cached
        /// mProductName.
        /// </summary>
        static bool bInitialized = false;
        /// <summary>
        /// Entries with a null abbreviatedName can never match, because the lookup skips them.
        /// </summary>
        static ProductName[] gProducts = new ProductName[]
        {
            new ProductName("00", "Civil3D",  "AutoCAD Civil 3D"),
            new ProductName("01", "AutoCAD",  "AutoCAD"),
            new ProductName("0A", "AOEM",     "AutoCAD OEM"),
            new ProductName("02", "Map",      "AutoCAD Map"),
            new ProductName("03", "AIS",      "Inventor Series (AIS)"),
            new ProductName("04", "ADT",      "AutoCAD Architecture"),
            new ProductName("05", "ACADM",    "AutoCAD Mechanica"),
            new ProductName("06", "MEP",      "AutoCAD MEP"),
            new ProductName("07", "ACADE",    "AutoCAD Electrica"),
            new ProductName("08", "LDT",      "AutoCAD Land Desktop"),
            new ProductName("09", "ACLT",     "AutoCAD LT"),
            new ProductName("12", null,       "ADT for Raster Design"),
            new ProductName("13", "AIP",      "Inventor Professional (AIP)"),
            new ProductName("14", "AIPRS",    "Inventor Professional for Routed Systems (AIPRS)"),
            new ProductName("15", "AIPSIM",   "Inventor Professional for Simulation (AIPSIM)"),
            new ProductName("16", "PNID",     "AutoCAD P & ID - 2D"),
            new ProductName("17", "Plant3D",  "AutoCAD Plant 3D"),
            new ProductName("18", null,       "Civil 3D Land Desktop Companion"),
            new ProductName("22", "AUD",      "AutoCAD Utility Design"),
            new ProductName("23", "Topobase", "Autodesk Topobase Client"),
            new ProductName("24", "Civi",     "AutoCAD Civi"),
            new ProductName("28", null,       "DWG TrueView"),
            new ProductName("29", "ECSCAD",   "AutoCAD ECSCAD"),
            new ProductName("30", "ASD",      "AutoCAD Structural Detailing"),
        };

        static string mProductName = "AutoCAD";

        // This method can have any name, as it will be wired up automatically
        [CommandMethod("ADSK_PLUGINS", "APPMANAGER", CommandFlags.Modal)]
        public static void AppManagerCommand()
        {
            // The LCID is sent as a decimal string, e.g. 1033 becomes "1033".
            string langCode = Thread.CurrentThread.CurrentUICulture.LCID.ToString();

            // gets PLATFORM_Name
            string prodName;
            prodName = platformName();

            // gets PLATFORM_VERSION
            string verNum;
            // Only major and minor are used, e.g. Major 24 and Minor 3 give "24.3".
            verNum = Application.Version.Major.ToString() + "." + Application.Version.Minor.ToString(); 

            // With those example values and a Map product, the arguments become "AutoCAD Map /L
            // 1033 /V 24.3".
            StartAppManager(langCode, prodName, verNum);
        }

        // IExtensionApplication interface methods

        public void Initialize()
        {
        }

        private static string platformName()
        {
            string result = "AutoCAD";	 // default
            string abbrName = null;

            if(!bInitialized)
            {
                // The flag is set before the lookup, so if the lookup throws, later calls return
                // the initial "AutoCAD" without retrying.
                bInitialized = true;

                // Get path to company "ProductID" registry key:
                string productKeyPath = HostApplicationServices.Current.MachineRegistryProductRootKey;
                string strValue = null;
                using (RegistryKey regKeyAppID = Registry.LocalMachine.OpenSubKey(productKeyPath))
                {
                    // Get the abbreviated SKU name from the ProductID registry key:
                    strValue = (string)regKeyAppID.GetValue("ProductID");
                }

                // A missing or empty ProductID caches and returns the default "AutoCAD".
                if (string.IsNullOrEmpty(strValue))
                {
                    mProductName = result;
                    return result;
                }

                // Takes the characters at index 2 and 3, so ProductID needs at least four
                // characters; for example, "xx02..." yields "02", which maps to "Map".
                string productCode = strValue.Substring(2, 2);

                // This is a linear scan in which the first entry with a matching code and a
                // non-null abbreviation wins.
                for (short i = 0; i < gProductCount; i++)
                {
                    if ((null != gProducts[i].abbreviatedName) &&
                        productCode.Equals(gProducts[i].code))
                    {
                        abbrName = gProducts[i].abbreviatedName;
                        break;
                    }
                }

                // Code "01" gives "AutoCAD" unchanged, and any other match is appended, e.g.
                // "AutoCAD Map". With no match, abbrName stays null and the concatenation yields
                // "AutoCAD " with a trailing space.
                if (result.Equals(abbrName))
                {
                    mProductName = result;
                }
                else
                {
                    mProductName = result + " " + abbrName;
                }
            }

            return mProductName;
        }

        private static void StartAppManager(string langCode, string prodName, string verNum)
        {
            try
            {
                // Get path of AppManager.exe
                string appPath = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) + "\\" + mAppName;
                // If the executable is absent, the command ends silently with no message.
                if (!File.Exists(appPath))
                {
                    return;
                }

                // Create a new Process for AppManager
                Process proc = new Process
                    {
                        StartInfo = { FileName = appPath }
                    };

                // Set up command line arguments for AppManager
                string cmdLine = prodName + " /L " + langCode + " /V " + verNum;
                proc.StartInfo.Arguments = cmdLine;

                // Disposing the Process only releases the handle after Start; the launched program
                // keeps running on its own.
                using (proc)
                {
                    proc.Start();
                }
            }
            catch (System.Exception ex)
            {
                // Covers failures from building the path, setting up the process or starting it.
                Application.DocumentManager.MdiActiveDocument.Editor.WriteMessage("\n" + ex.Message);
            }
        }

        /// <summary>
        /// Nothing is released here, because the command holds no resources between calls.
        /// </summary>
        public void Terminate()
        {
        }
    }

}
