/* Stand-in for the Windows kernel32 calls that LockCD makes and for one CD drive, for Linux under
   Mono. It is not the Windows API: it holds only CreateFileA, DeviceIoControl and CloseHandle, and
   makes DriveInfo list the drive root named in LOCKCD_CD_DRIVE (such as D:\) as a CD drive by
   interposing open (of /proc/self/mountinfo) and statfs. Load it with LD_PRELOAD; see README.md. */
#define _GNU_SOURCE
#include <ctype.h>
#include <dlfcn.h>
#include <fcntl.h>
#include <stdarg.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/mman.h>
#include <sys/vfs.h>
#include <unistd.h>

#define INVALID_HANDLE_VALUE (-1)
#define IOCTL_STORAGE_MEDIA_REMOVAL 0x2D4804
#define ISO9660_SUPER_MAGIC 0x9660
#define DRIVE_HANDLE 0x4344

static int drive_open;

static const char *cd_drive(void)
{
    const char *drive = getenv("LOCKCD_CD_DRIVE");
    return drive && *drive ? drive : NULL;
}

int open(const char *path, int flags, ...)
{
    static int (*real_open)(const char *, int, ...);
    mode_t mode = 0;
    if (flags & O_CREAT || (flags & O_TMPFILE) == O_TMPFILE) {
        va_list args;
        va_start(args, flags);
        mode = va_arg(args, mode_t);
        va_end(args);
    }
    if (!real_open)
        real_open = dlsym(RTLD_NEXT, "open");
    const char *drive = cd_drive();
    if (!drive || strcmp(path, "/proc/self/mountinfo") != 0)
        return real_open(path, flags, mode);

    /* The real table, with the drive's mount point added in the table's escaped form. */
    int real = real_open(path, flags), copy = memfd_create("mountinfo", 0);
    char buffer[4096];
    ssize_t count;
    while (real >= 0 && (count = read(real, buffer, sizeof buffer)) > 0)
        write(copy, buffer, count);
    if (real >= 0)
        close(real);
    dprintf(copy, "9999 1 0:9999 / ");
    for (const char *c = drive; *c; c++)
        dprintf(copy, strchr(" \t\n\\", *c) ? "\\%03o" : "%c", *c);
    dprintf(copy, " ro - iso9660 /dev/sr0 ro\n");
    lseek(copy, 0, SEEK_SET);
    return copy;
}

int statfs(const char *path, struct statfs *buf)
{
    static int (*real_statfs)(const char *, struct statfs *);
    const char *drive = cd_drive();
    if (drive && strcmp(path, drive) == 0) {
        memset(buf, 0, sizeof *buf);
        buf->f_type = ISO9660_SUPER_MAGIC;
        return 0;
    }
    if (!real_statfs)
        real_statfs = dlsym(RTLD_NEXT, "statfs");
    return real_statfs(path, buf);
}

/* Only "\\.\X:" opens, where X: is the drive's letter, and only while no other handle holds it. */
int CreateFileA(const char *name, int access, int share, int *security, int disposition,
                int flags, int template_file)
{
    const char *drive = cd_drive();
    if (!drive || drive_open || strlen(name) != 6 || strncmp(name, "\\\\.\\", 4) != 0
        || toupper((unsigned char)name[4]) != toupper((unsigned char)drive[0]) || name[5] != ':')
        return INVALID_HANDLE_VALUE;
    drive_open = 1;
    return DRIVE_HANDLE;
}

int DeviceIoControl(int device, int code, unsigned char *in, int in_size, unsigned char *out,
                    int out_size, int *returned, int *overlapped)
{
    const char *drive = cd_drive();
    if (!drive || device != DRIVE_HANDLE || !drive_open || code != IOCTL_STORAGE_MEDIA_REMOVAL
        || in_size < 1)
        return 0;
    const char *state = in[0] ? "locked" : "unlocked", *state_file = getenv("LOCKCD_CD_STATE");
    if (state_file && *state_file) {
        FILE *file = fopen(state_file, "w");
        if (!file)
            return 0;
        fputs(state, file);
        fclose(file);
    }
    fprintf(stderr, "kernel32 stand-in: drive %c: %s\n", toupper((unsigned char)drive[0]), state);
    if (returned)
        *returned = 0;
    return 1;
}

int CloseHandle(int handle)
{
    if (handle != DRIVE_HANDLE || !drive_open)
        return 0;
    drive_open = 0;
    return 1;
}
