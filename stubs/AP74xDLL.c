/*
 * Stand-in for the board's driver library AP74xDLL and the board behind it (no real device here).
 * It exports only what the six programs call, under the entry names of AP74XDLL.vb's Declare
 * statements, and models the handshake window at &H91000000 that mdlHndl names: the firmware's
 * strobe/acknowledge, its status word and the commands the forms write to REQ.
 * The analog inputs come from the environment variable AP74X_AIN (up to six voltages, separated by
 * spaces or commas); what the analog outputs put out is printed on standard output.
 * Build: gcc -shared -fPIC -o stubs/libAP74xDLL.so stubs/AP74xDLL.c -lm
 */
#include <math.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define RTOK 0
#define RTNG3 (-3)
#define RTNG5 (-5)
#define RTNG11 (-11)
#define BOARD_MAX 16

#define WINDOW 0x91000000u
#define WINDOW_SIZE 0x100u
#define STRB 0x00
#define ACK 0x04
#define STS 0x08
#define REQ 0x0C
#define ADDTB 0x10
#define ADDTF 0x28
#define DADTF 0x40
#define PROD 0x54
#define AMP 0x58

#define CMD_AI 2
#define CMD_AIENDINT 3
#define CMD_AIEXTCLK 4
#define CMD_AITMR 5
#define CMD_AO 6
#define CMD_AOTMR 7
#define CMD_DMY 10
#define CMD_EXIT 99

static unsigned char window[WINDOW_SIZE];
static int loaded, elf, running, command;

static int32_t get_int(unsigned off) { int32_t v; memcpy(&v, window + off, 4); return v; }
static float get_float(unsigned off) { float v; memcpy(&v, window + off, 4); return v; }
static void set_int(unsigned off, int32_t v) { memcpy(window + off, &v, 4); }
static void set_float(unsigned off, float v) { memcpy(window + off, &v, 4); }

/* Byte offset of [src, src + 4 * words) inside the window, or -1 when any part lies outside. */
static long offset_of(int src, int words)
{
    uint32_t off = (uint32_t)src - WINDOW;
    if (words < 0 || off >= WINDOW_SIZE || WINDOW_SIZE - off < 4u * (uint32_t)words) return -1;
    return (long)off;
}

/* The six channel voltages from AP74X_AIN: codes at ADDTB, volts at ADDTF, or the Normalize status. */
static void analog_input(int done)
{
    const char *p = getenv("AP74X_AIN");
    double v[6] = {0};
    char *end;
    int i;
    for (i = 0; p && i < 6; i++) {
        p += strspn(p, " ,");
        v[i] = strtod(p, &end);
        if (end == p) break;
        p = end;
    }
    for (i = 0; i < 6; i++)
        if (v[i] < -10 || v[i] > 10) { set_int(STS, 2); return; }
    for (i = 0; i < 6; i++) {
        set_int(ADDTB + 4 * i, (uint16_t)(int16_t)lround(v[i] * 32767 / 10));
        set_float(ADDTF + 4 * i, (float)v[i]);
    }
    set_int(STS, done);
}

static void analog_output(void)
{
    int i;
    for (i = 0; i < 4; i++)
        if (fabsf(get_float(DADTF + 4 * i)) > 10) { set_int(STS, 4); return; }
    printf("AO: %g %g %g %g V\n", get_float(DADTF), get_float(DADTF + 4), get_float(DADTF + 8), get_float(DADTF + 12));
    fflush(stdout);
    set_int(STS, 15);
}

static void analog_output_timer(void)
{
    float amp = get_float(AMP);
    if (amp < 0 || amp > 10) { set_int(STS, 4); return; }
    if (get_int(PROD) <= 0) { set_int(STS, 5); return; }
    printf("AOTMR: period %d usec, amplitude %g V\n", get_int(PROD), amp);
    fflush(stdout);
    set_int(STS, 15);
}

static void execute(int cmd)
{
    switch (cmd) {
    case CMD_AI: analog_input(13); break;
    case CMD_AIENDINT: analog_input(0x13); break;
    case CMD_AIEXTCLK: analog_input(18); break;
    case CMD_AITMR:
        if (get_int(PROD) <= 0) set_int(STS, 6);
        else analog_input(16);
        break;
    case CMD_AO: analog_output(); break;
    case CMD_AOTMR: analog_output_timer(); break;
    }
}

/* A word written by the host; the running firmware answers the strobe and the commands. */
static void put_word(unsigned off, const void *src)
{
    float req;
    memcpy(window + off, src, 4);
    if (!running) return;
    if (off == STRB) {
        if (get_int(STRB) == 1) set_int(ACK, 1);
        else if (get_int(STRB) == 0) { set_int(ACK, 0); set_int(STS, 0); }
    } else if (off == REQ) {
        req = get_float(REQ);
        if (req == CMD_EXIT) running = 0;
        else if (req == CMD_DMY) execute(command);
        else command = (int)req;
    }
}

int AP74X_OpenDevice(void) { return RTOK; }

/* The stand-in holds no handle to release: the board keeps its memory, as a real one does. */
void AP74X_CloseDevice(void) {}

int AP74X_SelBd(int bdno)
{
    if (bdno < 0 || bdno >= BOARD_MAX) return RTNG3;
    return bdno == 0 ? RTOK : RTNG11;
}

int _AP74X_ResetBd(void)
{
    memset(window, 0, sizeof window);
    running = 0;
    return RTOK;
}

/* The firmware's name, with backslashes read as slashes and a leading one as the current folder.
 * Any file loads; only one that starts with the ELF magic is a firmware that Run can start. */
int _AP74X_Load(const char *name)
{
    char path[4096], magic[4];
    FILE *f;
    size_t i;
    snprintf(path, sizeof path, "%s%s", name[0] == '\\' ? "." : "", name);
    for (i = 0; path[i]; i++)
        if (path[i] == '\\') path[i] = '/';
    f = fopen(path, "rb");
    loaded = f != NULL;
    if (!f) return RTNG3;
    elf = fread(magic, 1, 4, f) == 4 && memcmp(magic, "\177ELF", 4) == 0;
    fclose(f);
    return RTOK;
}

/* A file that is no firmware leaves the board as reset: it never reports 11 (initialised). */
int _AP74X_Run(void)
{
    if (!loaded) return RTNG5;
    if (!elf) return RTOK;
    running = 1;
    command = 0;
    set_int(STS, 11);
    set_int(ACK, 0);
    return RTOK;
}

int _AP74X_GetArray(int src, int length, void *dest)
{
    long off = offset_of(src, length);
    if (off < 0) return RTNG3;
    memcpy(dest, window + off, 4u * (unsigned)length);
    return RTOK;
}

int _AP74X_GetMem(int src, void *dest) { return _AP74X_GetArray(src, 1, dest); }

int _AP74X_PutArray(int src, int length, const void *dest, int chk)
{
    long off = offset_of(src, length);
    int i;
    (void)chk;
    if (off < 0) return RTNG3;
    for (i = 0; i < length; i++) put_word((unsigned)off + 4u * i, (const char *)dest + 4 * i);
    return RTOK;
}

int _AP74X_PutMem(int src, const void *dest, int chk) { return _AP74X_PutArray(src, 1, dest, chk); }
