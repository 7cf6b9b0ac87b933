/*
 * Stand-in for the capture card and its driver, AngeloRTV.dll, which this machine lacks.
 * Built as libAngeloRTV.so beside ChannelExt.exe, where Mono looks for AngeloRTV.dll.
 * Four ports, 0-3; a started port's thread draws moving bars, coloured by channel, into each
 * selected channel's own buffer in turn at a video-like pace, and calls the frame callback.
 * Every function returns 0, or -1 for a port outside 0-3 or a setting it does not know.
 */
#include <pthread.h>
#include <stdint.h>
#include <stdlib.h>
#include <time.h>

#define PORTS 4
#define CHANNELS 4
#define MAX_BYTES (768 * 576 * 4)

typedef void (*callback_t)(void *buffer, int16_t port);

struct port {
    int ready;
    unsigned generation;
    callback_t callback;
    int bytes_pixel, width, height, frame_ns, mask;
    int32_t status;
    int last_size;
    unsigned char *last;
};

static struct port ports[PORTS];
static unsigned char buffers[PORTS][CHANNELS][MAX_BYTES];
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

static struct port *get(int16_t port)
{
    return port >= 0 && port < PORTS ? &ports[port] : NULL;
}

int32_t AngeloRTV_Initial(int16_t port)
{
    struct port *p = get(port);
    if (!p)
        return -1;
    pthread_mutex_lock(&lock);
    p->ready = 1;
    p->bytes_pixel = 3;
    p->width = 640;
    p->height = 480;
    p->frame_ns = 1000000000 / 30;
    p->mask = 1;
    pthread_mutex_unlock(&lock);
    return 0;
}

int32_t AngeloRTV_Capture_Stop(int16_t port)
{
    struct port *p = get(port);
    if (!p)
        return -1;
    /* The capture thread sees the new generation and ends by itself: no wait here, so a
       callback still waiting on this thread cannot deadlock it. */
    pthread_mutex_lock(&lock);
    p->generation++;
    pthread_mutex_unlock(&lock);
    return 0;
}

int32_t AngeloRTV_Close(int16_t port)
{
    struct port *p = get(port);
    if (!p)
        return -1;
    AngeloRTV_Capture_Stop(port);
    pthread_mutex_lock(&lock);
    p->ready = 0;
    p->callback = NULL;
    pthread_mutex_unlock(&lock);
    return 0;
}

int32_t AngeloRTV_Set_Callback(int16_t port, callback_t callback)
{
    struct port *p = get(port);
    if (!p)
        return -1;
    pthread_mutex_lock(&lock);
    p->callback = callback;
    pthread_mutex_unlock(&lock);
    return 0;
}

int32_t AngeloRTV_Set_Color_Format(int16_t port, uint8_t bytes_pixel)
{
    struct port *p = get(port);
    if (!p || bytes_pixel < 1 || bytes_pixel > 4)
        return -1;
    pthread_mutex_lock(&lock);
    p->bytes_pixel = bytes_pixel;
    pthread_mutex_unlock(&lock);
    return 0;
}

int32_t AngeloRTV_Set_Video_Format(int16_t port, uint8_t format)
{
    struct port *p = get(port);
    if (!p || (format != 0x2 && format != 0x3))
        return -1;
    pthread_mutex_lock(&lock);
    p->width = format == 0x2 ? 640 : 768;
    p->height = format == 0x2 ? 480 : 576;
    p->frame_ns = 1000000000 / (format == 0x2 ? 30 : 25);
    pthread_mutex_unlock(&lock);
    return 0;
}

int32_t AngeloRTV_Set_Image_Config(int16_t port, int32_t config, int32_t value)
{
    (void)config;
    (void)value;
    return get(port) ? 0 : -1;
}

int32_t AngeloRTV_Select_Channel(int16_t port, int32_t mask)
{
    struct port *p = get(port);
    if (!p || (mask & 0xF) == 0)
        return -1;
    pthread_mutex_lock(&lock);
    p->mask = mask & 0xF;
    pthread_mutex_unlock(&lock);
    return 0;
}

int32_t AngeloRTV_Get_Int_Status(int16_t port, int32_t *status)
{
    struct port *p = get(port);
    if (!p)
        return -1;
    pthread_mutex_lock(&lock);
    *status = p->status;
    pthread_mutex_unlock(&lock);
    return 0;
}

int32_t AngeloRTV_Get_Frame(int16_t port, void **buffer, int32_t *width, int32_t *height, int32_t *size)
{
    struct port *p = get(port);
    if (!p)
        return -1;
    pthread_mutex_lock(&lock);
    *buffer = p->last;
    *width = p->width;
    *height = p->height;
    *size = p->last_size;
    pthread_mutex_unlock(&lock);
    return 0;
}

/* Vertical bars 64 pixels wide that move 8 pixels a frame, in the channel's colour on grey. */
static void draw(unsigned char *buf, int channel, unsigned frame, int width, int height, int bytes_pixel)
{
    static const unsigned char colours[CHANNELS][3] = {
        {0, 0, 255}, {0, 255, 0}, {255, 0, 0}, {0, 255, 255}};  /* B, G, R: red, green, blue, yellow */
    for (int y = 0; y < height; y++)
        for (int x = 0; x < width; x++) {
            unsigned char *px = buf + ((size_t)y * width + x) * bytes_pixel;
            int bar = ((x + frame * 8) / 64) % 2;
            for (int b = 0; b < bytes_pixel; b++)
                px[b] = bar && b < 3 ? colours[channel][b] : 64;
        }
}

struct run {
    int16_t port;
    unsigned generation;
    int count;
};

static void *capture(void *arg)
{
    struct run run = *(struct run *)arg;
    free(arg);
    struct port *p = &ports[run.port];
    int channel = -1;
    struct timespec next;
    clock_gettime(CLOCK_MONOTONIC, &next);
    for (unsigned frame = 0; run.count < 0 || frame < (unsigned)run.count; frame++) {
        pthread_mutex_lock(&lock);
        int live = p->generation == run.generation;
        next.tv_nsec += p->frame_ns;
        if (next.tv_nsec >= 1000000000) {
            next.tv_sec++;
            next.tv_nsec -= 1000000000;
        }
        do
            channel = (channel + 1) % CHANNELS;
        while (!(p->mask & (1 << channel)));
        int width = p->width, height = p->height, bytes_pixel = p->bytes_pixel;
        pthread_mutex_unlock(&lock);
        if (!live)
            break;

        unsigned char *buf = buffers[run.port][channel];
        draw(buf, channel, frame, width, height, bytes_pixel);

        pthread_mutex_lock(&lock);
        live = p->generation == run.generation;
        callback_t callback = p->callback;
        if (live) {
            p->last = buf;
            p->last_size = width * height * bytes_pixel;
            p->status = 1 << (channel + 1);
        }
        pthread_mutex_unlock(&lock);
        if (!live)
            break;
        if (callback)
            callback(buf, run.port);
        clock_nanosleep(CLOCK_MONOTONIC, TIMER_ABSTIME, &next, NULL);
    }
    return NULL;
}

int32_t AngeloRTV_Capture_Start(int16_t port, int32_t count)
{
    struct port *p = get(port);
    pthread_t thread;
    int failed = 1;
    if (!p)
        return -1;
    pthread_mutex_lock(&lock);
    struct run *run = p->ready ? malloc(sizeof *run) : NULL;
    if (run) {
        *run = (struct run){port, ++p->generation, count};
        failed = pthread_create(&thread, NULL, capture, run);
        if (failed)
            free(run);
        else
            pthread_detach(thread);
    }
    pthread_mutex_unlock(&lock);
    return failed ? -1 : 0;
}
