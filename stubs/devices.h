/* Stand-in for Windows' HID stack and the USB servo controller (not Windows code): the part that
 * the four stand-in libraries in this folder share. The attached HIDs are the files in the folder
 * named by HID_DEVICE_DIR; a file's path is the device path, and its name carries the IDs the way
 * a Windows device path does (vid_0925&pid_1299). A handle is made from the file's name, so that
 * no handle keeps memory or an open file. Errors are Win32 codes, left in errno, where Mono reads
 * the last error of a call. */
#define _GNU_SOURCE
#include <dirent.h>
#include <errno.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef int BOOL;

typedef struct {
    unsigned int Data1;
    unsigned short Data2, Data3;
    unsigned char Data4[8];
} GUID;

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_INVALID_PARAMETER 87
#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_NO_MORE_ITEMS 259
#define ERROR_DEVICE_NOT_CONNECTED 1167

/* The handle of a device path: a hash of its file name, never 0 or -1. */
static inline int device_handle(const char *path)
{
    const char *name = strrchr(path, '/') ? strrchr(path, '/') + 1 : path;
    unsigned int hash = 2166136261u;

    while (*name)
        hash = (hash ^ (unsigned char)*name++) * 16777619u;
    return (int)((hash & 0x3FFFFFFF) | 0x40000000);
}

/* Puts the path of an attached device into path: the index'th one or, for an index of -1, the one
 * that the handle names. 0 when there is none. */
static inline int find_device(long index, int handle, char *path, size_t size)
{
    const char *folder = getenv("HID_DEVICE_DIR");
    DIR *dir = folder ? opendir(folder) : NULL;
    struct dirent *entry;
    int found = 0;

    if (dir == NULL)
        return 0;
    while (!found && (entry = readdir(dir)) != NULL)
        if (entry->d_name[0] != '.' && (index < 0 ? device_handle(entry->d_name) == handle : index-- == 0)) {
            snprintf(path, size, "%s/%s", folder, entry->d_name);
            found = 1;
        }
    closedir(dir);
    return found;
}

static inline int device_path(long index, char *path, size_t size)
{
    return index >= 0 && find_device(index, 0, path, size);
}

/* The path of the device that the handle names; 0 (ERROR_DEVICE_NOT_CONNECTED) when unplugged. */
static inline int handle_path(int handle, char *path, size_t size)
{
    if (find_device(-1, handle, path, size))
        return 1;
    errno = ERROR_DEVICE_NOT_CONNECTED;
    return 0;
}

/* True when the device that the handle names is plugged in. */
static inline int attached(int handle)
{
    char path[4096];

    return handle_path(handle, path, sizeof path);
}
