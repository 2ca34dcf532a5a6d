/* Stand-in for a serial adapter's modem lines, preloaded by serial-device.sh: a pseudo-terminal
   has no modem lines, no serial settings and no break. Where the kernel refuses a pty (ENOTTY),
   this answers instead: CTS and DSR held, DTR and RTS kept as set, a nonzero baud_base for the
   non-standard rates. A break is written as one zero byte, as a Linux UART reads one. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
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

static int is_pty(int fd)
{
    struct stat st;
    return fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) && major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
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
        *(int *)arg = lines[fd] | TIOCM_CTS | TIOCM_DSR;
        return 0;
    case TIOCMSET:
        lines[fd] = *(int *)arg & (TIOCM_DTR | TIOCM_RTS);
        return 0;
    case TIOCMBIS:
        lines[fd] |= *(int *)arg & (TIOCM_DTR | TIOCM_RTS);
        return 0;
    case TIOCMBIC:
        lines[fd] &= ~*(int *)arg;
        return 0;
    case TIOCGSERIAL:
        if (settings[fd].baud_base == 0)
            settings[fd].baud_base = 24000000;
        memcpy(arg, &settings[fd], sizeof settings[fd]);
        return 0;
    case TIOCSSERIAL:
        memcpy(&settings[fd], arg, sizeof settings[fd]);
        return 0;
    }
    return result;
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
