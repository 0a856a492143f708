/* Part of the stand-in for the XBee module (stubs/xbee-module): an LD_PRELOAD library for Mono.
 * Mono's SerialPort.Open sets DTR and RTS through the modem-line ioctls, which a pseudo-terminal
 * lacks, so Open fails with "Inappropriate ioctl for device". Where the real call fails with
 * ENOTTY, this lets just those four ioctls succeed (TIOCMGET reports no lines set); every other
 * call goes through unchanged. Built when needed:
 *   gcc -shared -fPIC -o stubs/ptyioctl.so stubs/ptyioctl.c -ldl
 */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list args;
    void *arg;
    int result;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, arg);
    if (result == -1 && errno == ENOTTY
        && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return result;
}
