/* Stand-in part of the LED controller (a device): an LD_PRELOAD library for the pseudo-terminal
 * that plays the controller's serial port. Mono's SerialPort.Open sets DTR and RTS, and a pty
 * answers the modem-control ioctls with ENOTTY; here those four succeed on a terminal (TIOCMGET
 * reports no lines set). Every other call goes on to the C library unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list args;
    void *arg;
    int rv;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    rv = real_ioctl(fd, request, arg);
    if (rv == -1 && errno == ENOTTY && isatty(fd) &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        rv = 0;
    }
    return rv;
}
