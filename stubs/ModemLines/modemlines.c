/* Stand-in for the modem lines (DTR, RTS, CTS, ...) of the analyser's USB serial bridge.
 * A pseudo-terminal stands for that port, and it has no modem lines: ioctl TIOCMGET and
 * TIOCMSET fail there with ENOTTY, and Mono's SerialPort.Open throws. Preloaded into mono
 * (LD_PRELOAD), this answers those two requests itself, keeping the bits, only where the real
 * ioctl failed with ENOTTY; every other call passes through unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

static int modem_bits;

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list args;
    void *arg;
    int result;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    result = real_ioctl(fd, request, arg);
    if (result == -1 && errno == ENOTTY && (request == TIOCMGET || request == TIOCMSET)) {
        if (request == TIOCMGET)
            *(int *)arg = modem_bits;
        else
            modem_bits = *(const int *)arg;
        return 0;
    }
    return result;
}
