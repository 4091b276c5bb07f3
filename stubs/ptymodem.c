/* Stand-in support for the analyzer board hardware, for running the program without the device:
 * an LD_PRELOAD library for Mono's SerialPort on the board stand-in's pseudo-terminal.
 * A pty has no modem lines, so the modem-control ioctls that SerialPort.Open uses for DTR/RTS
 * fail there with ENOTTY/EINVAL. On a tty this answers them with success (TIOCMGET: DTR, RTS,
 * CTS, DSR and CD set); every other call goes to the real ioctl.
 * Once the stand-in is stopped, the pty is hung up and tcflush (SerialPort.DiscardInBuffer) fails
 * with EIO; it is answered with success, as on a port whose far end went silent, so the program's
 * retries run out and it reports the connection lost instead of stopping on the exception.
 * Build: gcc -shared -fPIC -o ptymodem.so stubs/ptymodem.c -ldl */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <termios.h>
#include <unistd.h>

int ioctl(int fd, unsigned long request, ...)
{
    static int (*real_ioctl)(int, unsigned long, ...);
    va_list ap;
    void *arg;
    int ret, err;

    va_start(ap, request);
    arg = va_arg(ap, void *);
    va_end(ap);
    if (!real_ioctl)
        real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");
    ret = real_ioctl(fd, request, arg);
    if (ret == -1 && (request == TIOCMGET || request == TIOCMSET || request == TIOCMBIS || request == TIOCMBIC)) {
        err = errno;
        if ((err == ENOTTY || err == EINVAL) && isatty(fd)) {
            if (request == TIOCMGET)
                *(int *)arg = TIOCM_DTR | TIOCM_RTS | TIOCM_CTS | TIOCM_DSR | TIOCM_CD;
            return 0;
        }
        errno = err;
    }
    return ret;
}

int tcflush(int fd, int queue)
{
    static int (*real_tcflush)(int, int);

    if (!real_tcflush)
        real_tcflush = (int (*)(int, int))dlsym(RTLD_NEXT, "tcflush");
    if (real_tcflush(fd, queue) == -1 && errno != EIO)
        return -1;
    return 0;
}
