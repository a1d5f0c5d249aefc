/* Stand-in for kernel32.dll (Windows) on Linux/Mono: only GetVolumeInformation, the one kernel32
 * function AlviDor calls (mdlMain.getSerialComputer). Loaded through <dllmap dll="kernel32.dll"
 * target="libkernel32.so"/> in AlviDor.exe.config.
 *
 * The app asks for drive "C:\". A drive-letter root (anything not starting with '/') means the
 * filesystem of the current working directory (the kiosk is started from its own folder); a root
 * starting with '/' is taken as a Linux path. The volume serial is the filesystem id that
 * statfs() reports (f_fsid, both halves xor-ed into 32 bits; ext4 derives it from the UUID, so it is
 * stable across reboots). If the filesystem has no id (f_fsid 0), st_dev of the root is used.
 * Linux has no volume label here: the volume name is returned empty. */
#include <string.h>
#include <stdio.h>
#include <sys/vfs.h>
#include <sys/stat.h>

static const char *nome_fs(long tipo)
{
    switch (tipo) {
    case 0xEF53: return "ext4";        /* ext2/3/4 share the magic */
    case 0x01021994: return "tmpfs";
    case 0x794C7630: return "overlay";
    case 0x58465342: return "xfs";
    case 0x9123683E: return "btrfs";
    case 0x4D44: return "vfat";
    case 0x6969: return "nfs";
    default: return "unknown";
    }
}

static void copia(char *buf, unsigned int size, const char *s)
{
    if (buf && size > 0)
        snprintf(buf, size, "%s", s);
}

/* BOOL GetVolumeInformationA(LPCSTR root, LPSTR volName, DWORD volSize, LPDWORD serial,
 *                            LPDWORD maxLen, LPDWORD flags, LPSTR fsName, DWORD fsSize) */
int GetVolumeInformation(const char *root, char *volName, unsigned int volSize, unsigned int *serial,
                         unsigned int *maxLen, unsigned int *flags, char *fsName, unsigned int fsSize)
{
    const char *percorso = (root && root[0] == '/') ? root : ".";
    struct statfs s;
    struct stat st;
    unsigned int seriale;

    if (statfs(percorso, &s) != 0)
        return 0;
    seriale = (unsigned int)s.f_fsid.__val[0] ^ (unsigned int)s.f_fsid.__val[1];
    if (seriale == 0) {
        if (stat(percorso, &st) != 0)
            return 0;
        seriale = (unsigned int)st.st_dev;
    }
    if (serial)
        *serial = seriale;
    if (maxLen)
        *maxLen = (unsigned int)s.f_namelen;
    if (flags)
        *flags = 0x3;   /* FILE_CASE_SENSITIVE_SEARCH | FILE_CASE_PRESERVED_NAMES */
    copia(volName, volSize, "");
    copia(fsName, fsSize, nome_fs((long)s.f_type));
    return 1;
}
