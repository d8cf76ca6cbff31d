// Stand-in for AppManager.exe, which can't be had here: prints on one line the arguments that it
// was started with.
using System;

namespace AppManager
{
    internal static class Program
    {
        private static void Main(string[] args)
        {
            Console.WriteLine(string.Join(" ", args));
        }
    }
}
