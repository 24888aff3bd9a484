/* Stand-in for a serial port's modem lines, for the WITS rig stand-in (stubs/wits/).
 * A pseudo-terminal has no modem-control lines, so the ioctls Mono's SerialPort.Open uses for them
 * fail with ENOTTY ("Inappropriate ioctl for device"). Loaded with LD_PRELOAD, this wraps ioctl:
 * where such a call fails with ENOTTY it succeeds instead, and TIOCMGET reports DSR, CTS and CD up,
 * as a connected device would. Every other call goes to the real ioctl unchanged.
 * Build: gcc -shared -fPIC -o ptyshim.so ptyshim.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    int rc = real_ioctl(fd, request, arg);
    if (rc == -1 && errno == ENOTTY &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = TIOCM_DSR | TIOCM_CTS | TIOCM_CD;
        return 0;
    }
    return rc;
}
