/* Stand-in for Windows' hid.dll (not Windows code): the IDs of the simulated HIDs of devices.h, and
 * the capabilities of the servo controller, whose Output report is 10 bytes long: the report ID,
 * then channels 1 to 9. */
#include "devices.h"

typedef struct {
    int Size;
    unsigned short VendorID, ProductID, VersionNumber;
} HIDD_ATTRIBUTES;

typedef struct {
    unsigned short Usage, UsagePage, InputReportByteLength, OutputReportByteLength,
        FeatureReportByteLength, Reserved[17], NumberOfCapsAndIndices[10];
} HIDP_CAPS;

#define HIDP_STATUS_SUCCESS 0x00110000
#define HIDP_STATUS_INVALID_PREPARSED_DATA ((int)0xC0110001)

/* The controller's top-level collection is vendor-defined (usage page FF00h, usage 1). */
static const HIDP_CAPS controller = { .Usage = 1, .UsagePage = 0xFF00, .OutputReportByteLength = 10 };

void HidD_GetHidGuid(GUID *hidGuid)
{
    static const GUID hidClass = { 0x4D1E55B2, 0xF16F, 0x11CF, { 0x88, 0xCB, 0x00, 0x11, 0x11, 0x00, 0x00, 0x30 } };

    *hidGuid = hidClass;
    errno = 0;
}

/* Reads the 4 hex digits after key (vid_ or pid_) in the device's file name; 0 when it has none. */
static unsigned short name_id(const char *path, const char *key)
{
    const char *found = strcasestr(strrchr(path, '/') + 1, key);
    char digits[5] = "";

    if (found != NULL)
        strncat(digits, found + strlen(key), 4);
    return (unsigned short)strtoul(digits, NULL, 16);
}

BOOL HidD_GetAttributes(int handle, HIDD_ATTRIBUTES *attributes)
{
    char path[4096];

    if (!handle_path(handle, path, sizeof path))
        return 0;
    attributes->VendorID = name_id(path, "vid_");
    attributes->ProductID = name_id(path, "pid_");
    attributes->VersionNumber = 0;
    errno = 0;
    return 1;
}

BOOL HidD_GetPreparsedData(int handle, const void **preparsedData)
{
    if (!attached(handle))
        return 0;
    *preparsedData = &controller;
    errno = 0;
    return 1;
}

BOOL HidD_FreePreparsedData(const void *preparsedData)
{
    errno = preparsedData == &controller ? 0 : ERROR_INVALID_PARAMETER;
    return errno == 0;
}

int HidP_GetCaps(const void *preparsedData, HIDP_CAPS *capabilities)
{
    if (preparsedData != &controller)
        return HIDP_STATUS_INVALID_PREPARSED_DATA;
    *capabilities = controller;
    return HIDP_STATUS_SUCCESS;
}

/* The controller sends no Input reports, so there is nothing to flush. */
BOOL HidD_FlushQueue(int handle)
{
    if (!attached(handle))
        return 0;
    errno = 0;
    return 1;
}

/* The HID driver's default number of Input report buffers. */
BOOL HidD_GetNumInputBuffers(int handle, int *numberBuffers)
{
    if (!attached(handle))
        return 0;
    *numberBuffers = 32;
    errno = 0;
    return 1;
}
