/* Stand-in for the modem lines of a serial port, not a driver: preloaded into mono (LD_PRELOAD).
   A pseudo-terminal has no modem lines, so where the real ioctl fails with ENOTTY this answers
   TIOCMGET, TIOCMSET, TIOCMBIS and TIOCMBIC itself: the lines set (DTR, RTS) are kept per
   descriptor, and CTS is held while a file named like the opened port with ".cts" added
   (Com10.cts) exists, which stands for that drawer being closed. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <fcntl.h>
#include <stdarg.h>
#include <stdio.h>
#include <sys/ioctl.h>
#include <unistd.h>

#define MAX_FDS 1024

static char paths[MAX_FDS][256];
static int lines[MAX_FDS];

static int remember(int fd, const char *path)
{
    if (fd >= 0 && fd < MAX_FDS) {
        snprintf(paths[fd], sizeof paths[fd], "%s", path);
        lines[fd] = 0;
    }
    return fd;
}

int open(const char *path, int flags, ...)
{
    static int (*real_open)(const char *, int, ...);
    va_list ap;
    va_start(ap, flags);
    mode_t mode = va_arg(ap, mode_t);
    va_end(ap);
    if (!real_open)
        real_open = dlsym(RTLD_NEXT, "open");
    return remember(real_open(path, flags, mode), path);
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    int *arg = va_arg(ap, int *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, arg);
    if (result != -1 || errno != ENOTTY || fd < 0 || fd >= MAX_FDS)
        return result;
    char cts[sizeof paths[0] + 4];
    switch (request) {
    case TIOCMGET:
        snprintf(cts, sizeof cts, "%s.cts", paths[fd]);
        *arg = lines[fd] | (access(cts, F_OK) == 0 ? TIOCM_CTS : 0);
        return 0;
    case TIOCMSET:
        lines[fd] = *arg;
        return 0;
    case TIOCMBIS:
        lines[fd] |= *arg;
        return 0;
    case TIOCMBIC:
        lines[fd] &= ~*arg;
        return 0;
    }
    return result;
}
