/* Part of the serial-port stand-in: a pseudo-terminal has no modem lines, so the modem-line
 * ioctls (TIOCMGET/TIOCMSET/TIOCMBIS/TIOCMBIC) fail on it with ENOTTY, and Mono's SerialPort.Open
 * gives up (it sets RTS on every open). Preloaded (LD_PRELOAD) into the process that drives the
 * stand-in port, this library lets those calls succeed on a pseudo-terminal, all lines off; every
 * other ioctl, and every real serial port, is left as it is. */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>
#include <unistd.h>

int ioctl(int fd, unsigned long pedido, ...)
{
    static int (*real)(int, unsigned long, void *);
    va_list args;
    va_start(args, pedido);
    void *arg = va_arg(args, void *);
    va_end(args);
    if (!real) real = (int (*)(int, unsigned long, void *))dlsym(RTLD_NEXT, "ioctl");
    int r = real(fd, pedido, arg);
    if (r == -1 && (errno == ENOTTY || errno == EINVAL) && isatty(fd) &&
        (pedido == TIOCMGET || pedido == TIOCMSET || pedido == TIOCMBIS || pedido == TIOCMBIC)) {
        if (pedido == TIOCMGET) *(int *)arg = 0;
        return 0;
    }
    return r;
}
