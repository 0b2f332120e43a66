/* Stand-in for the modem lines (DTR, RTS, CTS, DSR, CD, RI) of an RS485 USB adapter.
 * A pty (the socat virtual cable) has no modem lines, so Mono's SerialPort.Open fails on it
 * ("Inappropriate ioctl for device"). Loaded with LD_PRELOAD, this answers TIOCMGET, TIOCMSET,
 * TIOCMBIS and TIOCMBIC from a kept fake line state where the terminal refuses them (a pty),
 * and passes every other call to the real ioctl. Build: gcc -shared -fPIC -o modemlines.so modemlines.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <unistd.h>

static int lines = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;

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
    /* a pty refuses the modem-line requests: keep them in the fake state instead */
    if (result < 0 && (errno == ENOTTY || errno == EINVAL) && isatty(fd)
        && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        int *bits = arg;
        switch (request) {
        case TIOCMGET: *bits = lines; break;
        case TIOCMSET: lines = *bits; break;
        case TIOCMBIS: lines |= *bits; break;
        case TIOCMBIC: lines &= ~*bits; break;
        }
        return 0;
    }
    return result;
}
