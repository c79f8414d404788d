/* Stand-in for Windows' setupapi.dll (not Windows code): lists the simulated HIDs of devices.h as
 * the present interfaces of the HID class. A device information set keeps nothing; each call reads
 * the device folder anew. */
#include <stdint.h>
#include "devices.h"

typedef struct {
    unsigned int cbSize;
    GUID InterfaceClassGuid;
    unsigned int Flags;
    uintptr_t Reserved;
} SP_DEVICE_INTERFACE_DATA;

#define SPINT_ACTIVE 1

static char deviceInfoSet;

void *SetupDiGetClassDevs(const GUID *classGuid, const char *enumerator, void *hwndParent, int flags)
{
    errno = 0;
    return &deviceInfoSet;
}

BOOL SetupDiDestroyDeviceInfoList(void *deviceInfoSet)
{
    errno = 0;
    return 1;
}

/* Reserved keeps the interface's index for SetupDiGetDeviceInterfaceDetail. */
BOOL SetupDiEnumDeviceInterfaces(void *deviceInfoSet, void *deviceInfoData, const GUID *interfaceClassGuid,
                                 int memberIndex, SP_DEVICE_INTERFACE_DATA *deviceInterfaceData)
{
    char path[4096];

    if (!device_path(memberIndex, path, sizeof path)) {
        errno = ERROR_NO_MORE_ITEMS;
        return 0;
    }
    deviceInterfaceData->InterfaceClassGuid = *interfaceClassGuid;
    deviceInterfaceData->Flags = SPINT_ACTIVE;
    deviceInterfaceData->Reserved = (uintptr_t)memberIndex;
    errno = 0;
    return 1;
}

/* The detail is a 4-byte cbSize, then the device path ending with a null character. */
BOOL SetupDiGetDeviceInterfaceDetail(void *deviceInfoSet, SP_DEVICE_INTERFACE_DATA *deviceInterfaceData,
                                     void *deviceInterfaceDetailData, int deviceInterfaceDetailDataSize,
                                     int *requiredSize, void *deviceInfoData)
{
    char path[4096];
    int size;

    if (!device_path((long)deviceInterfaceData->Reserved, path, sizeof path)) {
        errno = ERROR_NO_MORE_ITEMS;
        return 0;
    }
    size = 4 + (int)strlen(path) + 1;
    if (requiredSize != NULL)
        *requiredSize = size;
    if (deviceInterfaceDetailData == NULL || deviceInterfaceDetailDataSize < size) {
        errno = ERROR_INSUFFICIENT_BUFFER;
        return 0;
    }
    memcpy((char *)deviceInterfaceDetailData + 4, path, strlen(path) + 1);
    errno = 0;
    return 1;
}
