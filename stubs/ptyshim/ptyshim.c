/* Build: gcc -shared -fPIC -o libptyshim.so ptyshim.c -ldl
 *
 * Stands in for the modem-control lines of a real serial port. Mono's SerialPort reads and
 * sets DTR/RTS/CTS/DSR/CD through ioctl, which a pseudo-terminal rejects with ENOTTY, so
 * SerialPort.Open fails on the socat pty that stands in for the instrument's port.
 * Loaded with LD_PRELOAD, this passes every ioctl on to the C library and, only when a
 * modem-control request fails, answers it with success (TIOCMGET reports DSR, CTS and CD up). */
#define _GNU_SOURCE
#include <dlfcn.h>
#include <errno.h>
#include <stdarg.h>
#include <sys/ioctl.h>

int ioctl(int fd, unsigned long request, ...)
{
	static int (*real_ioctl)(int, unsigned long, ...);
	va_list ap;
	void *arg;
	int result;

	va_start(ap, request);
	arg = va_arg(ap, void *);
	va_end(ap);

	if (!real_ioctl)
		real_ioctl = (int (*)(int, unsigned long, ...))dlsym(RTLD_NEXT, "ioctl");

	result = real_ioctl(fd, request, arg);
	if (result == -1 && (errno == ENOTTY || errno == EINVAL)) {
		switch (request) {
		case TIOCMGET:
			*(int *)arg = TIOCM_DSR | TIOCM_CTS | TIOCM_CD;
			return 0;
		case TIOCMSET:
		case TIOCMBIS:
		case TIOCMBIC:
			return 0;
		}
	}
	return result;
}
