/* Stand-in for Windows' user32 (not Windows code): device notifications. A registration holds the
 * device folder open until it is unregistered; it sends no WM_DEVICECHANGE, so the program finds
 * attached and removed devices on its timer. */
#include <fcntl.h>
#include <stdint.h>
#include "devices.h"

void *RegisterDeviceNotification(void *recipient, const void *notificationFilter, int flags)
{
    const char *folder = getenv("HID_DEVICE_DIR");
    int registration = -1;

    if (recipient != NULL && notificationFilter != NULL && folder != NULL)
        registration = open(folder, O_RDONLY | O_DIRECTORY | O_CLOEXEC);
    errno = registration == -1 ? ERROR_INVALID_PARAMETER : 0;
    return registration == -1 ? NULL : (void *)(intptr_t)registration;
}

BOOL UnregisterDeviceNotification(void *handle)
{
    errno = handle != NULL && close((int)(intptr_t)handle) == 0 ? 0 : ERROR_INVALID_HANDLE;
    return errno == 0;
}
