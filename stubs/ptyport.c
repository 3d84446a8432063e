/* Stand-in for a COM port's driver: loaded with LD_PRELOAD, it lets Mono's SerialPort use a
 * pseudo-terminal slave as a serial port, as a COM port behaves on Windows.
 * - The modem-line ioctls (DTR, RTS) succeed, since a pseudo-terminal has no such lines.
 * - A poll for input with nothing buffered returns ready at once, so ReadExisting on an empty
 *   buffer reads 0 bytes and gives "" instead of waiting ReadTimeout and throwing.
 * Only pseudo-terminal slaves (major 136 to 143) are touched; every other call goes through.
 * Build: gcc -shared -fPIC -o libptyport.so ptyport.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <poll.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <sys/stat.h>
#include <sys/sysmacros.h>

static int is_pty_slave(int fd)
{
    struct stat st;
    return fstat(fd, &st) == 0 && S_ISCHR(st.st_mode) &&
           major(st.st_rdev) >= 136 && major(st.st_rdev) <= 143;
}

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, void *);
    va_list ap;
    void *arg;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    if ((request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS ||
         request == TIOCMBIC) && is_pty_slave(fd)) {
        if (request == TIOCMGET)
            *(int *)arg = 0;
        return 0;
    }
    return real_ioctl(fd, request, arg);
}

int poll(struct pollfd *fds, nfds_t nfds, int timeout)
{
    static int (*real_poll)(struct pollfd *, nfds_t, int);
    int buffered;

    if (!real_poll)
        real_poll = (int (*)(struct pollfd *, nfds_t, int))dlsym(RTLD_NEXT, "poll");
    if (nfds == 1 && (fds[0].events & POLLIN) && is_pty_slave(fds[0].fd) &&
        ioctl(fds[0].fd, FIONREAD, &buffered) == 0 && buffered == 0) {
        fds[0].revents = POLLIN;
        return 1;
    }
    return real_poll(fds, nfds, timeout);
}
