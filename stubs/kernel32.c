/* Stand-in for Windows' kernel32 (not Windows code): opens, writes and closes the simulated HIDs of
 * devices.h. A write stores the Output report in the device's file, which so holds the last report
 * that the device received. */
#include <fcntl.h>
#include "devices.h"

#define GENERIC_WRITE 0x40000000

/* The handle is the descriptor of the device's file, open for writing with GENERIC_WRITE. */
int CreateFile(const char *fileName, int desiredAccess, int shareMode, void *securityAttributes,
               int creationDisposition, int flagsAndAttributes, int templateFile)
{
    int handle = fileName == NULL ? -1 : open(fileName, (desiredAccess & GENERIC_WRITE ? O_RDWR : O_RDONLY) | O_CLOEXEC);

    errno = handle == -1 ? ERROR_FILE_NOT_FOUND : 0;
    return handle;
}

BOOL CloseHandle(int handle)
{
    errno = handle > 0 && close(handle) == 0 ? 0 : ERROR_INVALID_HANDLE;
    return errno == 0;
}

BOOL WriteFile(int handle, const void *buffer, int count, int *written, int overlapped)
{
    ssize_t done;

    *written = 0;
    if (!attached(handle))
        return 0;
    /* Written over the last report, then cut to its length: the file is never empty between. */
    done = pwrite(handle, buffer, count, 0);
    if (done != count) {
        errno = ERROR_ACCESS_DENIED;
        return 0;
    }
    ftruncate(handle, done);
    *written = count;
    errno = 0;
    return 1;
}
