/*
 * A STAND-IN, NO PART OF THE PRODUCT: Windows kernel32 and the scanner's USB driver, for running
 * VeldaNo's USB path (NativeIO.vb) under Mono on Linux. It holds only the calls NativeIO makes.
 *
 * Mono reaches it through <dllmap dll="kernel32.dll" target=".../kernel32.so"/> in VeldaNo.dll.config,
 * which build.sh writes next to each VeldaNo.dll it builds.
 *
 * - While EXCELLA_USB_STUB=host:port is set, the driver has one device: QueryDosDevice lists
 *   DEVICE_NAME, and CreateFile("\\.\" DEVICE_NAME) connects over TCP to the scanner's stand-in
 *   (stubs/ScannerStub --usb-port) at that address.
 * - WriteFile sends its bytes there as a 4-byte big-endian length and the bytes. Whatever comes back
 *   (the reply packets) is kept in the device's receive queue: ReadFile drains it,
 *   IOCTL_GETQUEUESIZE reports its byte count, IOCTL_CLEARRECEIVEQUEUE empties it.
 * - Overlapped calls complete as on Windows: TRUE when done at once, else FALSE with
 *   ERROR_IO_PENDING; the OVERLAPPED's event is set on completion, GetOverlappedResult gives the
 *   count and CancelIoEx ends a pending call. Events are handles from CreateEvent.
 * - The last error goes into errno, which Mono stores for SetLastError=True P/Invokes.
 * - Mono's SafeFileHandle.Close never reaches CloseHandle, so a new CreateFile of the device closes
 *   the connection of the one before.
 *
 * Build: gcc -shared -fPIC -pthread -o stubs/kernel32/kernel32.so stubs/kernel32/kernel32.c
 */
#include <errno.h>
#include <netdb.h>
#include <netinet/in.h>
#include <netinet/tcp.h>
#include <pthread.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/socket.h>
#include <time.h>
#include <unistd.h>

#define DEVICE_NAME "ExcellaUsb0"
#define ENV_ADDRESS "EXCELLA_USB_STUB"

#define ERROR_FILE_NOT_FOUND 2
#define ERROR_INVALID_HANDLE 6
#define ERROR_NOT_ENOUGH_MEMORY 8
#define ERROR_INVALID_PARAMETER 87
#define ERROR_INSUFFICIENT_BUFFER 122
#define ERROR_INVALID_FUNCTION 1
#define ERROR_OPERATION_ABORTED 995
#define ERROR_IO_INCOMPLETE 996
#define ERROR_IO_PENDING 997
#define ERROR_DEVICE_NOT_CONNECTED 1167
#define ERROR_NOT_FOUND 1168
#define STATUS_PENDING 0x103
#define WAIT_OBJECT_0 0
#define WAIT_TIMEOUT 258
#define WAIT_FAILED 0xFFFFFFFFu
#define INFINITE 0xFFFFFFFFu
#define INVALID_HANDLE_VALUE ((intptr_t)-1)

#define IOCTL_CLEARRECEIVEQUEUE 2237440
#define IOCTL_GETQUEUESIZE 2237444

/* Handle values lie far above any file descriptor, which is what Mono's own file handles are. */
#define HANDLE_BASE 0x40000000
#define MAX_HANDLES 256
#define MAX_OPS 8

typedef int BOOL;
typedef uint32_t DWORD;

typedef struct {
    uintptr_t Internal;
    uintptr_t InternalHigh;
    DWORD Offset;
    DWORD OffsetHigh;
    intptr_t hEvent;
} OVERLAPPED;

/* One overlapped call of a device, known by its OVERLAPPED's event: the OVERLAPPED itself may sit
   in memory that moves between calls, so it is written only while a call is in progress. */
typedef struct {
    intptr_t event;
    int pending;
    DWORD count;
    DWORD error;
    unsigned char *buffer;  /* a pending read's buffer and size */
    DWORD size;
} op_t;

typedef struct {
    int sock;
    int connected;
    int refs;               /* the handle and the reader thread, and callers waiting on it */
    unsigned char *queue;
    size_t length, capacity;
    op_t ops[MAX_OPS];
} device_t;

enum { H_FREE, H_EVENT, H_DEVICE };

typedef struct {
    int type;
    intptr_t value;
    int manual, signaled;   /* an event */
    device_t *device;       /* a device */
} handle_t;

static handle_t g_handles[MAX_HANDLES];
static intptr_t g_next = HANDLE_BASE;
static pthread_mutex_t g_lock = PTHREAD_MUTEX_INITIALIZER;
/* Broadcast whenever an event is set or a call completes. */
static pthread_cond_t g_changed;

__attribute__((constructor)) static void init(void)
{
    pthread_condattr_t ca;
    pthread_condattr_init(&ca);
    pthread_condattr_setclock(&ca, CLOCK_MONOTONIC);
    pthread_cond_init(&g_changed, &ca);
}

/* Returns FALSE with error as the last error; called after the lock is released. */
static int fail(int error) { errno = error; return 0; }

static handle_t *find(intptr_t value, int type)
{
    for (int i = 0; i < MAX_HANDLES; i++)
        if (g_handles[i].type == type && g_handles[i].value == value) return &g_handles[i];
    return NULL;
}

static handle_t *add_handle(int type)
{
    handle_t *h = NULL;
    for (int i = 0; h == NULL && i < MAX_HANDLES; i++)
        if (g_handles[i].type == H_FREE) h = &g_handles[i];
    if (h == NULL) return NULL;
    memset(h, 0, sizeof *h);
    h->type = type;
    h->value = g_next;
    g_next += 4;
    return h;
}

static void set_event(intptr_t value)
{
    handle_t *h = find(value, H_EVENT);
    if (h != NULL) h->signaled = 1;
    pthread_cond_broadcast(&g_changed);
}

static void reset_event(intptr_t value)
{
    handle_t *h = find(value, H_EVENT);
    if (h != NULL) h->signaled = 0;
}

static op_t *find_op(device_t *d, intptr_t event)
{
    for (int i = 0; i < MAX_OPS; i++)
        if (d->ops[i].event == event) return &d->ops[i];
    return NULL;
}

/* The call that uses this event, started afresh: its event unsignaled. */
static op_t *start_op(device_t *d, OVERLAPPED *ov)
{
    op_t *op = find_op(d, ov->hEvent);
    if (op == NULL) op = find_op(d, 0);
    if (op == NULL || op->pending) return NULL;
    memset(op, 0, sizeof *op);
    op->event = ov->hEvent;
    reset_event(op->event);
    return op;
}

static void complete(op_t *op, DWORD count, DWORD error)
{
    op->pending = 0;
    op->buffer = NULL;
    op->count = count;
    op->error = error;
    set_event(op->event);
}

/* Hands queued bytes to a pending read. */
static void fill_reads(device_t *d)
{
    for (int i = 0; i < MAX_OPS && d->length > 0; i++) {
        op_t *op = &d->ops[i];
        if (!op->pending || op->buffer == NULL) continue;
        DWORD n = d->length < op->size ? (DWORD)d->length : op->size;
        memcpy(op->buffer, d->queue, n);
        memmove(d->queue, d->queue + n, d->length - n);
        d->length -= n;
        complete(op, n, 0);
    }
}

static void fail_pending(device_t *d, DWORD error)
{
    for (int i = 0; i < MAX_OPS; i++)
        if (d->ops[i].pending) complete(&d->ops[i], 0, error);
}

static void release(device_t *d)
{
    if (--d->refs > 0) return;
    close(d->sock);
    free(d->queue);
    free(d);
}

static void close_device(handle_t *h)
{
    device_t *d = h->device;
    h->type = H_FREE;
    d->connected = 0;
    fail_pending(d, ERROR_OPERATION_ABORTED);
    shutdown(d->sock, SHUT_RDWR);
    release(d);
}

/* Fills the receive queue from the socket until the connection ends. */
static void *reader(void *arg)
{
    device_t *d = arg;
    unsigned char buffer[65536];
    ssize_t n;

    while ((n = recv(d->sock, buffer, sizeof buffer, 0)) > 0) {
        pthread_mutex_lock(&g_lock);
        if (d->length + n > d->capacity) {
            size_t capacity = (d->length + n) * 2;
            unsigned char *queue = realloc(d->queue, capacity);
            if (queue == NULL) { pthread_mutex_unlock(&g_lock); break; }
            d->queue = queue;
            d->capacity = capacity;
        }
        memcpy(d->queue + d->length, buffer, n);
        d->length += n;
        fill_reads(d);
        pthread_mutex_unlock(&g_lock);
    }
    pthread_mutex_lock(&g_lock);
    d->connected = 0;
    fail_pending(d, ERROR_DEVICE_NOT_CONNECTED);
    release(d);
    pthread_mutex_unlock(&g_lock);
    return NULL;
}

static int connect_stand_in(void)
{
    const char *address = getenv(ENV_ADDRESS);
    char host[256];
    const char *colon;
    struct addrinfo hints = { .ai_family = AF_UNSPEC, .ai_socktype = SOCK_STREAM }, *ai;
    int sock, one = 1;

    if (address == NULL || (colon = strrchr(address, ':')) == NULL || colon - address >= (int)sizeof host) return -1;
    memcpy(host, address, colon - address);
    host[colon - address] = 0;
    if (getaddrinfo(host, colon + 1, &hints, &ai) != 0) return -1;
    sock = socket(ai->ai_family, SOCK_STREAM, 0);
    if (sock >= 0 && connect(sock, ai->ai_addr, ai->ai_addrlen) != 0) {
        close(sock);
        sock = -1;
    }
    freeaddrinfo(ai);
    if (sock >= 0) setsockopt(sock, IPPROTO_TCP, TCP_NODELAY, &one, sizeof one);
    return sock;
}

intptr_t CreateFile(const char *name, DWORD access, DWORD share, void *security, DWORD disposition, DWORD flags, intptr_t template_file)
{
    handle_t *h;
    device_t *d;
    pthread_t thread;
    int sock;

    if (getenv(ENV_ADDRESS) == NULL || strncmp(name, "\\\\.\\", 4) != 0 || strcasecmp(name + 4, DEVICE_NAME) != 0)
        return fail(ERROR_FILE_NOT_FOUND), INVALID_HANDLE_VALUE;

    pthread_mutex_lock(&g_lock);
    for (int i = 0; i < MAX_HANDLES; i++)
        if (g_handles[i].type == H_DEVICE) close_device(&g_handles[i]);
    pthread_mutex_unlock(&g_lock);

    if ((sock = connect_stand_in()) < 0) return fail(ERROR_DEVICE_NOT_CONNECTED), INVALID_HANDLE_VALUE;
    d = calloc(1, sizeof *d);
    d->sock = sock;
    d->connected = 1;
    d->refs = 2;
    pthread_mutex_lock(&g_lock);
    h = add_handle(H_DEVICE);
    if (h == NULL) {
        pthread_mutex_unlock(&g_lock);
        close(sock);
        free(d);
        return fail(ERROR_NOT_ENOUGH_MEMORY), INVALID_HANDLE_VALUE;
    }
    h->device = d;
    pthread_create(&thread, NULL, reader, d);
    pthread_detach(thread);
    intptr_t value = h->value;
    pthread_mutex_unlock(&g_lock);
    errno = 0;
    return value;
}

intptr_t CreateEvent(void *security, BOOL manual_reset, BOOL initial_state, const char *name)
{
    pthread_mutex_lock(&g_lock);
    handle_t *h = add_handle(H_EVENT);
    if (h != NULL) {
        h->manual = manual_reset;
        h->signaled = initial_state;
    }
    pthread_mutex_unlock(&g_lock);
    if (h == NULL) return fail(ERROR_NOT_ENOUGH_MEMORY);
    errno = 0;
    return h->value;
}

BOOL ResetEvent(intptr_t event)
{
    pthread_mutex_lock(&g_lock);
    handle_t *h = find(event, H_EVENT);
    if (h != NULL) h->signaled = 0;
    pthread_mutex_unlock(&g_lock);
    return h == NULL ? fail(ERROR_INVALID_HANDLE) : 1;
}

DWORD WaitForSingleObject(intptr_t handle, DWORD milliseconds)
{
    struct timespec deadline;
    handle_t *h;
    DWORD result = WAIT_OBJECT_0;

    clock_gettime(CLOCK_MONOTONIC, &deadline);
    deadline.tv_sec += milliseconds / 1000;
    deadline.tv_nsec += (long)(milliseconds % 1000) * 1000000;
    if (deadline.tv_nsec >= 1000000000) { deadline.tv_sec++; deadline.tv_nsec -= 1000000000; }

    pthread_mutex_lock(&g_lock);
    while ((h = find(handle, H_EVENT)) != NULL && !h->signaled) {
        if (milliseconds == INFINITE) pthread_cond_wait(&g_changed, &g_lock);
        else if (pthread_cond_timedwait(&g_changed, &g_lock, &deadline) == ETIMEDOUT) break;
    }
    if (h == NULL) result = WAIT_FAILED;
    else if (!h->signaled) result = WAIT_TIMEOUT;
    else if (!h->manual) h->signaled = 0;
    pthread_mutex_unlock(&g_lock);
    if (result == WAIT_FAILED) fail(ERROR_INVALID_HANDLE);
    return result;
}

BOOL ReadFile(intptr_t file, unsigned char *buffer, DWORD size, DWORD *read, OVERLAPPED *ov)
{
    handle_t *h;
    op_t *op;
    int error = 0;

    pthread_mutex_lock(&g_lock);
    if ((h = find(file, H_DEVICE)) == NULL) error = ERROR_INVALID_HANDLE;
    else if (!h->device->connected) error = ERROR_DEVICE_NOT_CONNECTED;
    else if ((op = start_op(h->device, ov)) == NULL) error = ERROR_INVALID_PARAMETER;
    else {
        op->pending = 1;
        op->buffer = buffer;
        op->size = size;
        fill_reads(h->device);
        if (op->pending) {
            ov->Internal = STATUS_PENDING;
            error = ERROR_IO_PENDING;
        } else {
            ov->Internal = 0;
            ov->InternalHigh = op->count;
            if (read != NULL) *read = op->count;
        }
    }
    pthread_mutex_unlock(&g_lock);
    return error ? fail(error) : 1;
}

BOOL WriteFile(intptr_t file, const unsigned char *buffer, DWORD size, DWORD *written, OVERLAPPED *ov)
{
    handle_t *h;
    device_t *d = NULL;
    op_t *op = NULL;
    unsigned char *packet;
    int error = 0;

    pthread_mutex_lock(&g_lock);
    if ((h = find(file, H_DEVICE)) == NULL) error = ERROR_INVALID_HANDLE;
    else if (!h->device->connected) error = ERROR_DEVICE_NOT_CONNECTED;
    else if ((op = start_op(h->device, ov)) == NULL) error = ERROR_INVALID_PARAMETER;
    else {
        d = h->device;
        d->refs++;
        op->pending = 1;
    }
    pthread_mutex_unlock(&g_lock);
    if (error) return fail(error);

    /* Sent outside the lock, so the reader thread keeps draining the socket meanwhile. */
    packet = malloc(size + 4);
    packet[0] = size >> 24; packet[1] = size >> 16; packet[2] = size >> 8; packet[3] = size;
    memcpy(packet + 4, buffer, size);
    if (send(d->sock, packet, size + 4, MSG_NOSIGNAL) != (ssize_t)size + 4) error = ERROR_DEVICE_NOT_CONNECTED;
    free(packet);

    pthread_mutex_lock(&g_lock);
    if (op->pending) complete(op, error ? 0 : size, error);
    if (!op->error) {
        ov->Internal = 0;
        ov->InternalHigh = op->count;
        if (written != NULL) *written = op->count;
    }
    error = op->error;
    release(d);
    pthread_mutex_unlock(&g_lock);
    return error ? fail(error) : 1;
}

BOOL DeviceIoControl(intptr_t device, DWORD code, void *in, DWORD in_size, unsigned char *out, DWORD out_size, DWORD *returned, OVERLAPPED *ov)
{
    handle_t *h;
    device_t *d;
    op_t *op;
    int error = 0;
    DWORD count = 0;

    pthread_mutex_lock(&g_lock);
    if ((h = find(device, H_DEVICE)) == NULL) error = ERROR_INVALID_HANDLE;
    else if (!(d = h->device)->connected) error = ERROR_DEVICE_NOT_CONNECTED;
    else if ((op = start_op(d, ov)) == NULL) error = ERROR_INVALID_PARAMETER;
    else {
        if (code == IOCTL_GETQUEUESIZE) {
            /* The byte count as a little-endian DWORD, as BitConverter.ToUInt32 reads it. */
            if (out == NULL || out_size < 4) error = ERROR_INSUFFICIENT_BUFFER;
            else {
                DWORD length = (DWORD)d->length;
                memcpy(out, &length, 4);
                count = 4;
            }
        } else if (code == IOCTL_CLEARRECEIVEQUEUE) {
            d->length = 0;
        } else {
            error = ERROR_INVALID_FUNCTION;
        }
        complete(op, count, error);
        ov->Internal = 0;
        ov->InternalHigh = count;
        if (returned != NULL) *returned = count;
    }
    pthread_mutex_unlock(&g_lock);
    return error ? fail(error) : 1;
}

BOOL GetOverlappedResult(intptr_t file, OVERLAPPED *ov, DWORD *transferred, BOOL wait)
{
    handle_t *h;
    device_t *d = NULL;
    op_t *op = NULL;
    int error = 0;

    pthread_mutex_lock(&g_lock);
    if ((h = find(file, H_DEVICE)) == NULL) error = ERROR_INVALID_HANDLE;
    else if ((op = find_op(d = h->device, ov->hEvent)) == NULL) error = ERROR_INVALID_PARAMETER;
    else {
        d->refs++;
        while (wait && op->pending) pthread_cond_wait(&g_changed, &g_lock);
        if (op->pending) error = ERROR_IO_INCOMPLETE;
        else {
            ov->InternalHigh = *transferred = op->count;
            error = op->error;
        }
        release(d);
    }
    pthread_mutex_unlock(&g_lock);
    return error ? fail(error) : 1;
}

BOOL CancelIoEx(intptr_t file, OVERLAPPED *ov)
{
    handle_t *h;
    int error = ERROR_NOT_FOUND;

    pthread_mutex_lock(&g_lock);
    if ((h = find(file, H_DEVICE)) == NULL) error = ERROR_INVALID_HANDLE;
    else {
        for (int i = 0; i < MAX_OPS; i++) {
            op_t *op = &h->device->ops[i];
            if (op->pending && (ov == NULL || op->event == ov->hEvent)) {
                complete(op, 0, ERROR_OPERATION_ABORTED);
                error = 0;
            }
        }
    }
    pthread_mutex_unlock(&g_lock);
    return error ? fail(error) : 1;
}

BOOL CloseHandle(intptr_t handle)
{
    handle_t *h;

    pthread_mutex_lock(&g_lock);
    if ((h = find(handle, H_EVENT)) != NULL) h->type = H_FREE;
    else if ((h = find(handle, H_DEVICE)) != NULL) close_device(h);
    pthread_mutex_unlock(&g_lock);
    return h == NULL ? fail(ERROR_INVALID_HANDLE) : 1;
}

/* With no name, the list of DOS device names (a multi-string); with a name, its target. */
DWORD QueryDosDevice(const char *name, char *target, DWORD max)
{
    char text[64];
    DWORD length;

    memset(text, 0, sizeof text);
    if (name == NULL) {
        if (getenv(ENV_ADDRESS) != NULL) strcpy(text, DEVICE_NAME);
        length = strlen(text) + 2;
    } else if (getenv(ENV_ADDRESS) != NULL && strcasecmp(name, DEVICE_NAME) == 0) {
        strcpy(text, "\\Device\\" DEVICE_NAME);
        length = strlen(text) + 2;
    } else {
        return fail(ERROR_FILE_NOT_FOUND);
    }
    if (length > max) return fail(ERROR_INSUFFICIENT_BUFFER);
    memcpy(target, text, length);
    errno = 0;
    return length;
}
