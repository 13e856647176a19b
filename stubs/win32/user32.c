/*
 * Stand-in for the Windows user32.dll entry point the program calls under Mono on Linux:
 * RegisterDeviceNotification (common.modUtil, called by MainteApp frmMainteApp). Built as
 * libuser32.so by build.sh and loaded with LD_PRELOAD; Mono's probing for "user32.dll" opens
 * "libuser32.so", the soname of the loaded library. A registration keeps the window, a copy of
 * the filter and the flags; its address is the notification handle.
 * The host's part, sending WM_DEVICECHANGE to the registered windows, is done by the WMI stand-in
 * (stubs/wmi DeviceChange.vb), which asks for them with DeviceNotificationWindows (not a Win32
 * entry point: the stand-ins' own).
 */
#include <stdlib.h>
#include <string.h>

typedef struct registration {
    void *window;
    unsigned char *filter;
    int flags;
    struct registration *next;
} registration;

static registration *registrations;

/* The filter starts with its own size in bytes (dbcc_size); a filter smaller than its header
 * (size, device type, reserved) is refused with a NULL handle, as on Windows. */
void *RegisterDeviceNotification(void *window, const void *filter, int flags)
{
    registration *r;
    int size;
    if (!window || !filter) return NULL;
    memcpy(&size, filter, sizeof size);
    if (size < (int)(3 * sizeof(int))) return NULL;
    r = calloc(1, sizeof *r);
    r->window = window;
    r->filter = malloc(size);
    memcpy(r->filter, filter, size);
    r->flags = flags;
    r->next = registrations;
    registrations = r;
    return r;
}

/* The windows registered for device notifications, newest first, at most max of them into
 * windows; returns how many there are. */
int DeviceNotificationWindows(void **windows, int max)
{
    registration *r;
    int n = 0;
    for (r = registrations; r; r = r->next, n++)
        if (n < max) windows[n] = r->window;
    return n;
}
