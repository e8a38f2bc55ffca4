/* Stand-in for the modem-control lines of a serial port on a pseudo-terminal (libptyserial.so, loaded with
 * LD_PRELOAD). Mono's SerialPort sets DTR and RTS when it opens a port; a Linux pty has no such lines and
 * refuses those ioctls (ENOTTY), so a pty pair made with socat could not be opened as a COM port. Here the
 * modem-line ioctls that a pty refuses succeed: TIOCMGET reports DSR, CTS and CD on, the setters do nothing.
 * Every other call goes to the C library unchanged. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real)(int, unsigned long, ...);
    va_list args;
    void *arg;
    int result;

    va_start(args, request);
    arg = va_arg(args, void *);
    va_end(args);
    if (!real) real = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    result = real(fd, request, arg);
    if (result == -1 && errno == ENOTTY &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET) *(int *)arg = TIOCM_DSR | TIOCM_CTS | TIOCM_CD;
        errno = 0;
        return 0;
    }
    return result;
}
