/*
 * Stand-in part of the device stub (see README): a preload shim for the virtual serial port.
 * Mono 6.8's SerialPort.Open reads and sets the modem lines; on a pseudo-terminal the kernel
 * answers ENOTTY, where a USB serial adapter has those lines. This shim answers TIOCMGET,
 * TIOCMSET, TIOCMBIS and TIOCMBIC with success when the real call fails with ENOTTY
 * (TIOCMGET then reports no line set). Every other call goes to the real ioctl.
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    void *arg;
    int rc;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    rc = real_ioctl(fd, request, arg);
    if (rc == -1 && errno == ENOTTY &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET && arg)
            *(int *)arg = 0;
        errno = 0;
        return 0;
    }
    return rc;
}
