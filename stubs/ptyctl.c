/* Stand-in for a serial port's modem lines on a pseudo-terminal, which has none (LD_PRELOAD).
 * Mono's SerialPort asks for them (TIOCMGET) at Open and on every CtsHolding, and a
 * pseudo-terminal refuses. Here TIOCMGET on a pseudo-terminal answers CTS held while the other
 * end (the LIN box stand-in) is open, and not held once it is closed; TIOCMSET, TIOCMBIS and
 * TIOCMBIC are accepted. FIONREAD on a pseudo-terminal whose other end has closed, which fails
 * there with EIO, answers an empty input buffer (0 bytes), as a serial port with its device
 * unplugged does. Every other call goes to the real ioctl.
 * Build: gcc -shared -fPIC -o ptyctl.so ptyctl.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <poll.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

static int is_pty(int fd)
{
    struct stat st;
    /* Unix98 pseudo-terminal slaves have majors 136 to 143. */
    return fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) && major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    if ((request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC) && is_pty(fd)) {
        if (request == TIOCMGET) {
            struct pollfd p = { fd, 0, 0 };
            poll(&p, 1, 0);
            *(int *)arg = TIOCM_DSR | TIOCM_CAR | ((p.revents & POLLHUP) ? 0 : TIOCM_CTS);
        }
        return 0;
    }
    int r = real_ioctl(fd, request, arg);
    if (r == -1 && errno == EIO && request == FIONREAD && is_pty(fd)) {
        *(int *)arg = 0;
        return 0;
    }
    return r;
}
