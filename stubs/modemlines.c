/* Stand-in for a serial port's modem lines, preloaded (LD_PRELOAD) into the process that opens
 * the port. A pseudo-terminal has no DTR/RTS, so TIOCMGET, TIOCMSET, TIOCMBIS and TIOCMBIC fail
 * there with ENOTTY; Mono's SerialPort then refuses to open. When the real call fails that way,
 * these four are answered here from lines kept per descriptor, as a serial port would; every
 * other call, and every call that succeeds, passes through unchanged.
 * Build: gcc -shared -fPIC -o modemlines.so modemlines.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int lines[1024];

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, arg);
    if (result != -1 || errno != ENOTTY || fd < 0 || fd >= 1024)
        return result;
    int *bits = (int *)arg;
    switch (request) {
    case TIOCMGET: *bits = lines[fd]; break;
    case TIOCMSET: lines[fd] = *bits; break;
    case TIOCMBIS: lines[fd] |= *bits; break;
    case TIOCMBIC: lines[fd] &= ~*bits; break;
    default: return result;
    }
    return 0;
}
