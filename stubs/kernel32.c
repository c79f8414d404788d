/* Stand-in for Windows' kernel32 (not Windows code): opens, writes and closes the simulated HIDs of
 * devices.h. A write stores the Output report in the device's file, which so holds the last report
 * that the device received. */
#include <fcntl.h>
#include <unistd.h>
#include "devices.h"

int CreateFile(const char *fileName, int desiredAccess, int shareMode, void *securityAttributes,
               int creationDisposition, int flagsAndAttributes, int templateFile)
{
    if (fileName == NULL || access(fileName, F_OK) != 0) {
        errno = ERROR_FILE_NOT_FOUND;
        return -1;
    }
    errno = 0;
    return device_handle(fileName);
}

BOOL CloseHandle(int handle)
{
    errno = handle == 0 || handle == -1 ? ERROR_INVALID_PARAMETER : 0;
    return errno == 0;
}

BOOL WriteFile(int handle, const void *buffer, int count, int *written, int overlapped)
{
    char path[4096];
    int fd;
    ssize_t done = -1;

    *written = 0;
    if (handle_path(handle, path, sizeof path) && (fd = open(path, O_WRONLY)) >= 0) {
        /* Written over the last report, then cut to its length: the file is never empty between. */
        done = pwrite(fd, buffer, count, 0);
        if (done >= 0)
            ftruncate(fd, done);
        close(fd);
    }
    if (done != count) {
        errno = ERROR_DEVICE_NOT_CONNECTED;
        return 0;
    }
    *written = count;
    errno = 0;
    return 1;
}
