/* LD_PRELOAD shim standing in for the modem-control lines of a real serial port when Mono's
 * System.IO.Ports.SerialPort is opened on a pseudo-terminal (./COMn -> /dev/pts/N).
 * Mono (libMonoPosixHelper) calls ioctl TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC on the port; a pty
 * answers ENOTTY/EINVAL and SerialPort.Open throws "Inappropriate ioctl for device".
 * Here those four requests, when the real ioctl fails on a terminal, succeed against a per-fd
 * modem-line state: the outputs (DTR, RTS) keep what the program set; the inputs report a device
 * present (CTS, DSR, CD asserted; RI off). Every other request, and every fd that is not a terminal,
 * goes to the real ioctl unchanged.
 * Use: LD_PRELOAD=/path/libserialpty.so mono App.exe */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <termios.h>
#include <unistd.h>
#include <sys/ioctl.h>

#define MAX_FD 1024
#define INGRESSI (TIOCM_CTS | TIOCM_DSR | TIOCM_CAR)

static int linee[MAX_FD];     /* DTR/RTS as set by the program, per fd */
static char noto[MAX_FD];     /* state initialised for this fd */

typedef int (*ioctl_t)(int, unsigned long, ...);

int ioctl(int fd, unsigned long req, ...)
{
    static ioctl_t reale;
    va_list ap;
    void *arg;
    int r, e, *v;
    struct termios t;

    va_start(ap, req);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!reale)
        reale = (ioctl_t)dlsym(RTLD_NEXT, "ioctl");

    r = reale(fd, req, arg);
    if (r == 0 || (req != TIOCMGET && req != TIOCMSET && req != TIOCMBIS && req != TIOCMBIC))
        return r;
    e = errno;
    if ((e != ENOTTY && e != EINVAL) || fd < 0 || fd >= MAX_FD || !arg || tcgetattr(fd, &t) != 0) {
        errno = e;
        return r;
    }
    if (!noto[fd]) {
        linee[fd] = TIOCM_DTR | TIOCM_RTS;
        noto[fd] = 1;
    }
    v = (int *)arg;
    switch (req) {
    case TIOCMGET: *v = linee[fd] | INGRESSI; break;
    case TIOCMSET: linee[fd] = *v & (TIOCM_DTR | TIOCM_RTS); break;
    case TIOCMBIS: linee[fd] |= *v & (TIOCM_DTR | TIOCM_RTS); break;
    case TIOCMBIC: linee[fd] &= ~(*v & (TIOCM_DTR | TIOCM_RTS)); break;
    }
    return 0;
}

/* A new open of the same fd number starts from the default lines again. */
int close(int fd)
{
    static int (*reale_close)(int);
    if (!reale_close)
        reale_close = (int (*)(int))dlsym(RTLD_NEXT, "close");
    if (fd >= 0 && fd < MAX_FD)
        noto[fd] = 0;
    return reale_close(fd);
}
