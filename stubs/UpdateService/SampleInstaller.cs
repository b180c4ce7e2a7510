// Stand-in for a product update's installer, the payload an update catalogue entry delivers.
// "Installing" writes the new version, keeping the serial, into the file the product's web endpoint
// stand-in serves, so the product then reports the version installed:
//   SampleInstaller.exe <endpoint data file> <new version>
using System;
using System.IO;

namespace SampleInstaller
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length < 2)
            {
                Console.Error.WriteLine("usage: SampleInstaller <endpoint data file> <new version>");
                return 2;
            }
            var parts = File.Exists(args[0]) ? File.ReadAllText(args[0]).Trim().Split('\t') : new string[0];
            var serial = parts.Length > 1 ? parts[1] : "";
            File.WriteAllText(args[0], args[1] + "\t" + serial);
            Console.WriteLine("installed version {0}", args[1]);
            return 0;
        }
    }
}
