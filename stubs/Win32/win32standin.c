/* Stands in for the Windows API functions that the backup screens call through P/Invoke:
 * GetDriveType (KERNEL32.DLL) and SHGetFileInfo (shell32.dll). Mono maps the DLL names to this
 * library (Win32.dll.config).
 * The drive the user picks is a folder here: a "D:\..." path is read as MONO_IOMAP=all reads it
 * (drive letter dropped, backslashes as slashes); an existing folder is a fixed disk. */
#include <string.h>
#include <sys/stat.h>

#define DRIVE_NO_ROOT_DIR 1
#define DRIVE_FIXED 3

/* Mono passes the string as UTF-8 (CharSet.Auto, LPTStr) on Linux and finds the plain name first. */
int GetDriveType(const char *path)
{
    char p[4096];
    struct stat st;
    size_t i;
    if (path == NULL || *path == '\0')
        return DRIVE_NO_ROOT_DIR;
    if (((path[0] | 32) >= 'a' && (path[0] | 32) <= 'z') && path[1] == ':')
        path += 2;
    strncpy(p, *path ? path : "/", sizeof p - 1);
    p[sizeof p - 1] = '\0';
    for (i = 0; p[i]; i++)
        if (p[i] == '\\')
            p[i] = '/';
    return stat(p, &st) == 0 && S_ISDIR(st.st_mode) ? DRIVE_FIXED : DRIVE_NO_ROOT_DIR;
}

/* The settings screen asks for a drive's display name and reads none of the answer: the info
 * structure is left empty and the call succeeds. */
long SHGetFileInfo(const void *path, int attributes, void *info, int size, int flags)
{
    if (info != NULL && size > 0)
        memset(info, 0, (size_t)size);
    return 1;
}
