/* Stand-in for a real serial port: a pseudo-terminal has no modem lines and keeps 8N1, so Mono's
   SerialPort fails to open it (ENOTTY from the modem-line ioctls, EINVAL from tcsetattr for 7E1).
   Preloaded into Mono (LD_PRELOAD), this lets those calls succeed on a pty; every other call goes
   to the C library unchanged. Build: gcc -shared -fPIC -o libptyserial.so ptyserial.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*echt)(int, unsigned long, ...);
    va_list ap;
    void *arg;
    int rc;
    if (!echt) echt = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    rc = echt(fd, request, arg);
    if (rc == -1 && errno == ENOTTY) {
        if (request == TIOCMGET) { *(int *)arg = 0; return 0; }
        if (request == TIOCMBIS || request == TIOCMBIC || request == TIOCMSET) return 0;
    }
    return rc;
}

int tcsetattr(int fd, int actions, const struct termios *t)
{
    static int (*echt)(int, int, const struct termios *);
    int rc;
    if (!echt) echt = (int (*)(int, int, const struct termios *))dlsym(RTLD_NEXT, "tcsetattr");
    rc = echt(fd, actions, t);
    if (rc == -1 && errno == EINVAL) return 0;
    return rc;
}
