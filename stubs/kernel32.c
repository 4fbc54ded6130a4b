/* Stand-in for the serial-port calls that clsSirialAccess.vb makes into kernel32.dll, which does
 * not exist off Windows; the program's App.config maps kernel32.dll to this library.
 * A port name such as COM1 is opened as the file of that name in the folder that the environment
 * variable IXRORA_PORT_DIR gives (the current folder when unset); the bytes written to the port
 * are appended to that file. The state and time-out calls are accepted as they are. */
#include <fcntl.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

intptr_t CreateFile(const char *name, int access, int share, void *security, int disposition,
                    int flags, void *templateFile)
{
    const char *dir = getenv("IXRORA_PORT_DIR");
    char path[4096];
    snprintf(path, sizeof path, "%s/%s", dir && *dir ? dir : ".", name);
    int fd = open(path, O_RDWR | O_CREAT | O_APPEND, 0644);
    return fd < 0 ? (intptr_t)-1 : (intptr_t)fd; /* -1 is INVALID_HANDLE_VALUE */
}

int GetCommState(intptr_t h, void *dcb) { return fcntl((int)h, F_GETFD) != -1; }
int SetCommState(intptr_t h, void *dcb) { return fcntl((int)h, F_GETFD) != -1; }

int GetCommTimeouts(intptr_t h, int *timeouts)
{
    if (fcntl((int)h, F_GETFD) == -1) return 0;
    memset(timeouts, 0, 5 * sizeof(int));
    return 1;
}
int SetCommTimeouts(intptr_t h, int *timeouts) { return fcntl((int)h, F_GETFD) != -1; }

int WriteFile(intptr_t h, const void *buffer, int count, int *written, void *overlapped)
{
    ssize_t n = write((int)h, buffer, (size_t)count);
    *written = n < 0 ? 0 : (int)n;
    return n == count;
}

int ReadFile(intptr_t h, void *buffer, int count, int *read_, void *overlapped)
{
    ssize_t n = read((int)h, buffer, (size_t)count);
    *read_ = n < 0 ? 0 : (int)n;
    return n >= 0;
}

int CloseHandle(intptr_t h) { return close((int)h) == 0; }
