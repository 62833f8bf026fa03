// Stand-in for WinRAR's command-line rar.exe, which is not on these machines. It serves the one
// command that CommonService.PackageClientData runs:
//   rar.exe a -r -ep1 -o+ "<archive>" "<folder>\*.*"
// and packs the folder's files and subfolders (-r), with paths relative to the folder (-ep1), into
// the archive, replacing it (-o+). The archive is a ZIP written by System.IO.Compression, not RAR.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;

static class Program
{
    static int Main(string[] args)
    {
        List<string> files = new List<string>();
        foreach (string arg in args)
        {
            if (!arg.StartsWith("-"))
            {
                files.Add(arg.Replace('\\', Path.DirectorySeparatorChar));
            }
        }
        if (files.Count != 3 || files[0] != "a")
        {
            Console.Error.WriteLine("usage: rar a -r -ep1 -o+ <archive> <folder>\\*.*");
            return 1;
        }
        string archive = files[1];
        string folder = Path.GetDirectoryName(files[2]);
        if (!Directory.Exists(folder))
        {
            Console.Error.WriteLine("rar stand-in: no folder " + folder);
            return 10;
        }
        File.Delete(archive);
        ZipFile.CreateFromDirectory(folder, archive, CompressionLevel.Optimal, false);
        Console.WriteLine("rar stand-in: packed " + folder + " into " + archive);
        return 0;
    }
}
