/* Stands in for the one Windows API function (KERNEL32.DLL) that the backup screens call through
 * P/Invoke: GetDriveType. Mono maps the DLL name to this library (Win32.dll.config).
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
