// Stands in for the COM class Scripting.FileSystemObject, with only GetDrive and the drive's IsReady
// and SerialNumber that SerialDoHD reads. Mono's CreateObject("Scripting.FileSystemObject") finds
// this class by its ProgId in the .dll files of the program folder.
// There are no drive letters here: a name that is not an existing folder (the program passes the
// first three characters of its own folder) means the file system holding the program folder.
// SerialNumber, like a volume serial, is fixed when that file system is made: it is the file system
// id from statvfs (f_fsid; on ext4 derived from the file system's UUID), its two halves XORed.
using System;
using System.IO;
using System.Runtime.InteropServices;
using Mono.Unix.Native;

namespace Scripting
{
    [ProgId("Scripting.FileSystemObject")]
    public class FileSystemObject
    {
        public Drive GetDrive(string DriveSpec)
        {
            return new Drive(Directory.Exists(DriveSpec) ? DriveSpec : AppDomain.CurrentDomain.BaseDirectory);
        }
    }

    public class Drive
    {
        readonly string path;

        internal Drive(string path) { this.path = path; }

        public bool IsReady { get { return Directory.Exists(path); } }

        public int SerialNumber
        {
            get
            {
                Statvfs info;
                if (Syscall.statvfs(path, out info) != 0)
                    throw new IOException("statvfs " + path + ": " + Stdlib.GetLastError());
                return (int)(info.f_fsid ^ (info.f_fsid >> 32));
            }
        }
    }
}
