/* Stand-in for kernel32.dll (Mono loads libkernel32.so in its place through the program's
 * dllmap): the device functions 039_DeviceIOControl calls, over a plain NDIS driver model.
 * There is no NDIS driver here. A device path \\.\<name> opens the file <name> in the folder that
 * the environment setting NDIS_DEVICES names (nothing opens without it); the file lists the OIDs
 * the driver answers, one "<OID, hex> <Int32 value>" pair a line, e.g. "0x0D010206 -57".
 * IOCTL_NDIS_QUERY_GLOBAL_STATS returns an OID's value, and fails for an OID not listed, as a
 * driver without it would. */
#include <errno.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define INVALID_HANDLE_VALUE (-1)
#define IOCTL_NDIS_QUERY_GLOBAL_STATS 0x00170002u
#define MAX_HANDLES 64

static char *devices[MAX_HANDLES];   /* handle - 3 -> path of the open device file */

void RtlZeroMemory(void *dest, int size)
{
    memset(dest, 0, (size_t)size);
}

int32_t CreateFile(const char *name, int32_t access, int32_t share, void *security,
                   int32_t disposition, int32_t flags, int32_t templ)
{
    const char *dir = getenv("NDIS_DEVICES");
    char path[4096];
    FILE *f;
    int i;
    (void)access; (void)share; (void)security; (void)disposition; (void)flags; (void)templ;
    if (!dir || !*dir || strncmp(name, "\\\\.\\", 4) != 0 || strchr(name + 4, '/') || strchr(name + 4, '\\')) {
        errno = ENOENT;
        return INVALID_HANDLE_VALUE;
    }
    snprintf(path, sizeof path, "%s/%s", dir, name + 4);
    if (!(f = fopen(path, "r"))) return INVALID_HANDLE_VALUE;
    fclose(f);
    for (i = 0; i < MAX_HANDLES; i++)
        if (!devices[i]) { devices[i] = strdup(path); return i + 3; }
    errno = EMFILE;
    return INVALID_HANDLE_VALUE;
}

static const char *device_of(int32_t handle)
{
    return handle >= 3 && handle < MAX_HANDLES + 3 ? devices[handle - 3] : NULL;
}

int32_t CloseHandle(int32_t handle)
{
    if (!device_of(handle)) { errno = EBADF; return 0; }
    free(devices[handle - 3]);
    devices[handle - 3] = NULL;
    return 1;
}

int32_t DeviceIoControl(int32_t handle, uint32_t code, void *in, uint32_t in_size,
                        void *out, uint32_t out_size, uint32_t *returned, int32_t overlapped)
{
    const char *path = device_of(handle);
    unsigned long oid, listed;
    long value;
    char line[256];
    FILE *f;
    (void)overlapped;
    if (returned) *returned = 0;
    if (!path) { errno = EBADF; return 0; }
    if (code != IOCTL_NDIS_QUERY_GLOBAL_STATS || !in || in_size < 4) { errno = EINVAL; return 0; }
    if (!out || out_size < 4) { errno = ENOSPC; return 0; }
    oid = *(uint32_t *)in;
    if (!(f = fopen(path, "r"))) { errno = EIO; return 0; }
    while (fgets(line, sizeof line, f))
        if (sscanf(line, "%lx %ld", &listed, &value) == 2 && listed == oid) {
            fclose(f);
            *(int32_t *)out = (int32_t)value;
            if (returned) *returned = 4;
            return 1;
        }
    fclose(f);
    errno = EOPNOTSUPP;
    return 0;
}
