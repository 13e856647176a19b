/*
 * Stand-in for the Windows user32.dll entry points the program calls under Mono on Linux:
 * RegisterDeviceNotification and UnregisterDeviceNotification (common.modUtil, used by
 * MainteApp frmMainteApp). Built as libuser32.so, which Mono finds for "user32.dll" beside the
 * calling assembly. A registration keeps the window, a copy of the filter and the flags; its
 * address is the notification handle, valid until it is unregistered.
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

/* The filter starts with its own size in bytes (dbcc_size / dbch_size). */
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

unsigned UnregisterDeviceNotification(void *handle)
{
    for (registration **p = &registrations; *p; p = &(*p)->next) {
        if (*p == handle) {
            registration *r = *p;
            *p = r->next;
            free(r->filter);
            free(r);
            return 1;
        }
    }
    return 0;
}
