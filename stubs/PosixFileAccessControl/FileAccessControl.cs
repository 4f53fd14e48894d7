// Stand-in for DirectoryInfo/FileInfo.GetAccessControl and SetAccessControl, which throw
// PlatformNotSupportedException under Mono. On Windows each call goes to the real API. On Unix a
// Windows ACL cannot be stored, so GetAccessControl hands out an empty security object and
// SetAccessControl turns its Allow rules for Everyone (the world SID) into the POSIX permission
// bits of user, group and other, added to the bits already set. Rules for other accounts, deny
// rules and inherit-only rules are not mapped; nothing is ever taken away.
using System;
using System.IO;
using System.Security.AccessControl;
using System.Security.Principal;
using Mono.Unix;

namespace PosixFileAccessControl
{
    public static class FileAccessControl
    {
        static bool IsUnix => Environment.OSVersion.Platform == PlatformID.Unix || Environment.OSVersion.Platform == PlatformID.MacOSX;

        public static DirectorySecurity GetAccessControl(DirectoryInfo dInfo) => IsUnix ? new DirectorySecurity() : dInfo.GetAccessControl();

        public static FileSecurity GetAccessControl(FileInfo fInfo) => IsUnix ? new FileSecurity() : fInfo.GetAccessControl();

        public static void SetAccessControl(DirectoryInfo dInfo, DirectorySecurity dSecurity)
        {
            if (IsUnix) AddPosixBits(dInfo.FullName, dSecurity); else dInfo.SetAccessControl(dSecurity);
        }

        public static void SetAccessControl(FileInfo fInfo, FileSecurity fSecurity)
        {
            if (IsUnix) AddPosixBits(fInfo.FullName, fSecurity); else fInfo.SetAccessControl(fSecurity);
        }

        static void AddPosixBits(string path, FileSystemSecurity security)
        {
            var everyone = new SecurityIdentifier(WellKnownSidType.WorldSid, null);
            var bits = (FileAccessPermissions)0;
            foreach (FileSystemAccessRule rule in security.GetAccessRules(true, false, typeof(SecurityIdentifier)))
            {
                if (rule.AccessControlType != AccessControlType.Allow || !everyone.Equals(rule.IdentityReference)
                    || (rule.PropagationFlags & PropagationFlags.InheritOnly) != 0)
                    continue;
                if ((rule.FileSystemRights & FileSystemRights.ReadData) != 0) bits |= FileAccessPermissions.UserRead | FileAccessPermissions.GroupRead | FileAccessPermissions.OtherRead;
                if ((rule.FileSystemRights & FileSystemRights.WriteData) != 0) bits |= FileAccessPermissions.UserWrite | FileAccessPermissions.GroupWrite | FileAccessPermissions.OtherWrite;
                if ((rule.FileSystemRights & FileSystemRights.ExecuteFile) != 0) bits |= FileAccessPermissions.UserExecute | FileAccessPermissions.GroupExecute | FileAccessPermissions.OtherExecute;
            }
            if (bits == 0) return;
            var entry = UnixFileSystemInfo.GetFileSystemEntry(path);
            entry.FileAccessPermissions |= bits;
        }
    }
}
