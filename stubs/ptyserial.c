/* Stand-in for serial hardware: an LD_PRELOAD library that lets Mono's SerialPort use a
 * pseudo-terminal made by socat. A pty has no modem lines and drops the parity bits, so the
 * modem-line ioctls that fail with ENOTTY succeed instead, and a tcsetattr that fails with
 * EINVAL because of PARENB is retried without parity, tcgetattr then reporting what was asked.
 * Build: gcc -shared -fPIC -o ptyserial.so ptyserial.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>

#define MAXFD 1024
static tcflag_t asked_cflag[MAXFD];
static char parity_dropped[MAXFD];

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    va_start(ap, request);
    void *arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = dlsym(RTLD_NEXT, "ioctl");
    int result = real_ioctl(fd, request, arg);
    if (result < 0 && errno == ENOTTY &&
        (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        if (request == TIOCMGET)
            *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
        return 0;
    }
    return result;
}

int tcsetattr(int fd, int actions, const struct termios *t)
{
    static int (*real_tcsetattr)(int, int, const struct termios *);
    if (!real_tcsetattr)
        real_tcsetattr = dlsym(RTLD_NEXT, "tcsetattr");
    int result = real_tcsetattr(fd, actions, t);
    int dropped = 0;
    if (result < 0 && errno == EINVAL && (t->c_cflag & PARENB)) {
        struct termios without = *t;
        without.c_cflag &= ~(PARENB | PARODD);
        result = real_tcsetattr(fd, actions, &without);
        dropped = result == 0;
    }
    if (result == 0 && fd >= 0 && fd < MAXFD) {
        parity_dropped[fd] = dropped;
        asked_cflag[fd] = t->c_cflag;
    }
    return result;
}

int tcgetattr(int fd, struct termios *t)
{
    static int (*real_tcgetattr)(int, struct termios *);
    if (!real_tcgetattr)
        real_tcgetattr = dlsym(RTLD_NEXT, "tcgetattr");
    int result = real_tcgetattr(fd, t);
    if (result == 0 && fd >= 0 && fd < MAXFD && parity_dropped[fd])
        t->c_cflag = asked_cflag[fd];
    return result;
}
