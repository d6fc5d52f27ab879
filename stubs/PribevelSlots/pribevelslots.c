/* Stand-in for the native PribevelSlots library, loaded by Mono as libPribevelSlots.so in its place.
 * The slots are 4-byte floats in POSIX shared memory "/Pribevel1" (4080 bytes: slot N at offset
 * N*4, as the Windows file mapping "Pribevel1"), so every process that opens it sees the same slots.
 * A slot outside the memory reads as 0 and its writes are dropped. */
#include <fcntl.h>
#include <sys/mman.h>
#include <sys/stat.h>
#include <unistd.h>

#define SLOT_BYTES 4080

static float *slots;

int the_slot_init(void)
{
    int fd;
    struct stat st;
    if (slots) return 0;
    fd = shm_open("/Pribevel1", O_CREAT | O_RDWR, 0666);
    if (fd < 0) return -1;
    if (fstat(fd, &st) == 0 && st.st_size < SLOT_BYTES && ftruncate(fd, SLOT_BYTES) != 0) {
        close(fd);
        return -1;
    }
    slots = mmap(NULL, SLOT_BYTES, PROT_READ | PROT_WRITE, MAP_SHARED, fd, 0);
    close(fd);
    if (slots == MAP_FAILED) { slots = NULL; return -1; }
    return 0;
}

int the_slot_exit(void)
{
    if (slots) munmap(slots, SLOT_BYTES);
    slots = NULL;
    return 0;
}

void the_slot_write(int slot, float value)
{
    if (slots && slot >= 0 && slot < SLOT_BYTES / 4) slots[slot] = value;
}

float the_slot_read(int slot)
{
    if (slots && slot >= 0 && slot < SLOT_BYTES / 4) return slots[slot];
    return 0;
}
