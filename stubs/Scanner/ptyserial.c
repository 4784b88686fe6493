/* Stand-in for the barcode scanner's serial port: the scanner is a pseudo-terminal made by socat
 * and linked under the port name that the program opens (COM<n> in its working folder). Mono's
 * SerialPort sets the modem lines (DTR, RTS) when it opens a port, which a pseudo-terminal refuses
 * with ENOTTY; loaded with LD_PRELOAD, this answers those requests as a line without modem
 * signals would, and passes every other request on unchanged. */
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
    if (result == -1 && errno == ENOTTY && (request == TIOCMGET || request == TIOCMSET)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return result;
}
