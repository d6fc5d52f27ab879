/* Stand-in for kernel32's GetShortPathNameA, part of libkernel32.so. Linux has no 8.3
 * names: the short name of an existing path is the path itself. Returns the length copied, the size
 * needed (with the NUL) when the buffer is too small, or 0 when the path does not exist. */
#include <string.h>
#include <unistd.h>

int GetShortPathNameA(const char *longPath, char *shortPath, int cchBuffer)
{
    int n;
    if (!longPath || access(longPath, F_OK) != 0) return 0;
    n = (int)strlen(longPath);
    if (n + 1 > cchBuffer) return n + 1;
    memcpy(shortPath, longPath, (size_t)n + 1);
    return n;
}
