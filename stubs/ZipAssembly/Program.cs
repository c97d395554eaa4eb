// Stand-in for the outside unzip program ZipAssembly.exe (stubs/ZipAssembly): 099 Receive runs it as
// `ZipAssembly.exe x "<output file>" "<zip file>"` (Index.UnzippingArgumentsFormat) and moves the output file
// into place. The first file entry of the zip is written to the output file; exit code 0 on success, 1 on an error.
using System;
using System.IO;
using System.IO.Compression;
using System.Linq;

namespace ZipAssemblyStandIn
{
    public static class Program
    {
        public static int Main(string[] args)
        {
            if (args.Length != 3 || args[0] != "x")
            {
                Console.Error.WriteLine("usage: ZipAssembly x <output file> <zip file>");
                return 1;
            }
            try
            {
                using (ZipArchive zip = ZipFile.OpenRead(args[2]))
                {
                    ZipArchiveEntry entry = zip.Entries.First(e => e.Name.Length > 0);
                    using (Stream input = entry.Open())
                    using (FileStream output = File.Create(args[1]))
                    {
                        input.CopyTo(output);
                    }
                }
                return 0;
            }
            catch (Exception ex)
            {
                Console.Error.WriteLine(ex.Message);
                return 1;
            }
        }
    }
}
