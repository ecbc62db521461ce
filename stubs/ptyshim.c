/* Stand-in for a serial line's modem-control lines on a pseudo-terminal.
   Preloaded (LD_PRELOAD) into the process that opens the stand-in board's port: where the real
   ioctl refuses TIOCMGET, TIOCMSET, TIOCMBIS or TIOCMBIC with ENOTTY or EINVAL, as it does on a
   pseudo-terminal, the line bits (DTR, RTS, ...) are kept here for each descriptor instead.
   Every other call goes to the real ioctl. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int lines[1024];

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, arg);
    int modem = request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC;
    if (result == 0 || !modem || (errno != ENOTTY && errno != EINVAL) || fd < 0 || fd >= 1024)
        return result;
    int *bits = arg;
    if (request == TIOCMGET) *bits = lines[fd];
    else if (request == TIOCMSET) lines[fd] = *bits;
    else if (request == TIOCMBIS) lines[fd] |= *bits;
    else lines[fd] &= ~*bits;
    return 0;
}
