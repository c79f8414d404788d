/* Stand-in for Windows' user32 (not Windows code): device notifications. A registration keeps
 * nothing and sends no WM_DEVICECHANGE; the program finds attached and removed devices on its
 * timer. */
#include "devices.h"

static char registration;

void *RegisterDeviceNotification(void *recipient, const void *notificationFilter, int flags)
{
    if (recipient == NULL || notificationFilter == NULL) {
        errno = ERROR_INVALID_PARAMETER;
        return NULL;
    }
    errno = 0;
    return &registration;
}

BOOL UnregisterDeviceNotification(void *handle)
{
    errno = handle == &registration ? 0 : ERROR_INVALID_PARAMETER;
    return errno == 0;
}
