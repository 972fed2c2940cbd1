/* Stand-in for the modem lines of a real serial port, loaded with LD_PRELOAD.
 * A pseudo-terminal has no DTR, RTS or CTS lines and refuses their ioctls with ENOTTY, so
 * SerialPort.Open fails on it. This library answers those four requests with success when the
 * real call fails with ENOTTY, and passes every other ioctl through unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl (int fd, unsigned long request, ...)
{
    static int (*real_ioctl) (int, unsigned long, void *) = 0;
    va_list args;
    void *argument;
    int result;

    va_start (args, request);
    argument = va_arg (args, void *);
    va_end (args);
    if (!real_ioctl)
        real_ioctl = (int (*) (int, unsigned long, void *)) dlsym (RTLD_NEXT, "ioctl");
    result = real_ioctl (fd, request, argument);
    if (result == -1 && errno == ENOTTY &&
        (request == TIOCMBIS || request == TIOCMBIC || request == TIOCMGET || request == TIOCMSET)) {
        if (request == TIOCMGET)
            *(int *) argument = 0;
        errno = 0;
        return 0;
    }
    return result;
}
