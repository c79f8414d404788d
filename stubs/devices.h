/* Stand-in for Windows' HID stack and the USB servo controller (not Windows code): the part that
 * the four stand-in libraries in this folder share. The attached HIDs are the files in the folder
 * named by HID_DEVICE_DIR; a file's path is the device path, and its name carries the IDs the way
 * a Windows device path does (vid_0925&pid_1299). A handle is an open descriptor of the device's
 * file, held until CloseHandle: it names the device that it opened, which counts as unplugged once
 * its file is deleted, even when a new file of that name plugs the device in again. Errors are
 * Win32 codes, left in errno, where Mono reads the last error of a call. */
#define _GNU_SOURCE
#include <dirent.h>
#include <errno.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

typedef int BOOL;

typedef struct {
    unsigned int Data1;
    unsigned short Data2, Data3;
    unsigned char Data4[8];
} GUID;

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_ACCESS_DENIED 5
#define ERROR_INVALID_HANDLE 6
#define ERROR_INVALID_PARAMETER 87
#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_NO_MORE_ITEMS 259
#define ERROR_DEVICE_NOT_CONNECTED 1167

/* Puts the path of the index'th attached device into path; 0 when there is none. */
static inline int device_path(long index, char *path, size_t size)
{
    const char *folder = getenv("HID_DEVICE_DIR");
    DIR *dir = folder && index >= 0 ? opendir(folder) : NULL;
    struct dirent *entry;
    int found = 0;

    if (dir == NULL)
        return 0;
    while (!found && (entry = readdir(dir)) != NULL)
        if (entry->d_name[0] != '.' && index-- == 0) {
            snprintf(path, size, "%s/%s", folder, entry->d_name);
            found = 1;
        }
    closedir(dir);
    return found;
}

/* The path of the device that the handle opened; 0 (ERROR_DEVICE_NOT_CONNECTED) when unplugged. */
static inline int handle_path(int handle, char *path, size_t size)
{
    char link[32];
    struct stat opened, present;
    ssize_t length;

    snprintf(link, sizeof link, "/proc/self/fd/%d", handle);
    length = readlink(link, path, size - 1);
    if (length > 0 && fstat(handle, &opened) == 0) {
        path[length] = 0;
        if (stat(path, &present) == 0 && present.st_dev == opened.st_dev && present.st_ino == opened.st_ino)
            return 1;
    }
    errno = ERROR_DEVICE_NOT_CONNECTED;
    return 0;
}

/* True when the device that the handle opened is plugged in. */
static inline int attached(int handle)
{
    char path[4096];

    return handle_path(handle, path, sizeof path);
}
