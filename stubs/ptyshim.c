/* Stand-in for a serial adapter's modem lines, preloaded by serial-device.sh: a pseudo-terminal
   has no modem lines, no serial settings and no break. Where the kernel refuses a pty (ENOTTY),
   this answers instead: DTR and RTS kept as set, a nonzero baud_base for the non-standard rates.
   CTS and DSR are held, or wired to RTS and DTR of the device end ($SERIAL_DEVICE) while this
   process has that end open. A break is written as one zero byte, as a Linux UART reads one. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <stdlib.h>
#include <string.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>
#include <termios.h>
#include <unistd.h>
#include <linux/serial.h>

#define MAX_FD 1024
static int lines[MAX_FD];
static struct serial_struct settings[MAX_FD];
static int device_lines = -1;   /* DTR and RTS of the device end; -1 while it is not open here */

static int is_pty(int fd)
{
    struct stat st;
    return fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) && major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

static int is_device(int fd)
{
    struct stat st, device;
    const char *path = getenv("SERIAL_DEVICE");
    return path && stat(path, &device) == 0 && fstat(fd, &st) == 0 && st.st_rdev == device.st_rdev;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list args;
    va_start(args, request);
    void *arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, arg);
    if (result == 0 || errno != ENOTTY || fd < 0 || fd >= MAX_FD || !is_pty(fd))
        return result;
    switch (request) {
    case TIOCMGET:
        if (device_lines < 0 || is_device(fd))
            *(int *)arg = lines[fd] | TIOCM_CTS | TIOCM_DSR;
        else
            *(int *)arg = lines[fd] | (device_lines & TIOCM_RTS ? TIOCM_CTS : 0) | (device_lines & TIOCM_DTR ? TIOCM_DSR : 0);
        return 0;
    case TIOCMSET:
        lines[fd] = *(int *)arg & (TIOCM_DTR | TIOCM_RTS);
        break;
    case TIOCMBIS:
        lines[fd] |= *(int *)arg & (TIOCM_DTR | TIOCM_RTS);
        break;
    case TIOCMBIC:
        lines[fd] &= ~*(int *)arg;
        break;
    case TIOCGSERIAL:
        if (settings[fd].baud_base == 0)
            settings[fd].baud_base = 24000000;
        memcpy(arg, &settings[fd], sizeof settings[fd]);
        return 0;
    case TIOCSSERIAL:
        memcpy(&settings[fd], arg, sizeof settings[fd]);
        return 0;
    default:
        return result;
    }
    if (is_device(fd))
        device_lines = lines[fd];
    return 0;
}

int close(int fd)
{
    static int (*real_close)(int);
    if (!real_close)
        real_close = dlsym(RTLD_NEXT, "close");
    if (device_lines >= 0 && is_device(fd))
        device_lines = -1;
    return real_close(fd);
}

int tcsendbreak(int fd, int duration)
{
    static int (*real_tcsendbreak)(int, int);
    if (!real_tcsendbreak)
        real_tcsendbreak = dlsym(RTLD_NEXT, "tcsendbreak");
    if (!is_pty(fd))
        return real_tcsendbreak(fd, duration);
    const char zero = 0;
    return write(fd, &zero, 1) == 1 ? 0 : -1;
}
