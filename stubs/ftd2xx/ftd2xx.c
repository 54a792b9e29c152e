/*
 * ftd2xx.c - stand-in for the FTDI D2XX driver (libftd2xx.so) and for the MiveVia USB dome-control
 * card behind it, written for this project. It is not FTDI's driver and not the card's firmware: it
 * is a plain in-memory device that answers the two card protocols the project's C# libraries speak
 * (002_DCMlib351 "3.51": AA len cmd crc data; 004_DCMlib20 "2.0": 44 43 cmd p1 p2 xor) well enough
 * for those libraries and the driver program above them to run without hardware.
 *
 * Mono loads it for [DllImport("ftd2xx.dll")] when it sits in the program's folder as libftd2xx.so.
 * The exported functions follow the C# declarations, not ftd2xx.h: handles are 32-bit (out-params get
 * 4 bytes), FT_ListDevices' index arrives in a pointer slot (low 32 bits are used), and
 * FT_GetComPortNumber writes a 16-bit value.
 *
 * One device is listed: serial "MVSTUB01", description "MiveViaUSB Card v2", handle 1. Opening is
 * counted, so an open while already open succeeds too (the driver program sometimes reconnects
 * without closing first).
 *
 * The card:
 *  - 40-bit state word. Outputs: 0 rotate CCW, 1 rotate CW, 2/3 shutter 1 open/close, 4-7 fan,
 *    light, CCD, telescope, 20-23 REL1-4, 24/25 shutter 2 open/close, 28-31 virtual. Inputs:
 *    12 az pulse (counter parity), 13 at home, 14/15 shutter 1 open/closed limit, 16 free input,
 *    17 scope at home, 18 observatory safe, 19 cloud, 26/27 shutter 2 open/closed limit, 32 rain.
 *    Set/ClearDigitalChannel take the bit index (library channel - 1); input bits cannot be set.
 *  - Azimuth: counter c rises turning CCW and falls turning CW (the program's azimuth is
 *    home + 360/N * (N - c)). GetCounter reports c mod N, GetCounterExt the signed rotate counter.
 *    CW/CCWRotation(n) set their relay bit, move n counts at N/TURN_SECONDS counts per second and
 *    drop the bit at the end. A rotate relay bit set by SetDigitalChannel jogs until cleared or
 *    Stop. FindHome turns CCW to c mod N == 0 and zeroes both counters there; GoHome turns there
 *    without zeroing; FullSystemCal turns home plus one full turn (GetStatus is 1 meanwhile).
 *    At home (c mod N == 0) input bit 13 is set. N comes from SetImpPerTurn (default 1000).
 *    Stop ends rotation only (shutters stop at their limits or when their relay is cleared).
 *  - Shutters 1 and 2 start closed; while the open (close) relay alone is set they move and need
 *    SHUTTER_SECONDS for the full travel; the limit they leave is released at once, the one they
 *    reach is set and the card clears the relay itself there.
 *  - Power: GetPowerState 0 (powered) at start and after StandbyOff, 1 after StandbyOn (which
 *    also stops rotation and the shutters). Get230 0 (mains present), link strength 100,
 *    batteries/internal supplies about 13 V, constant temperatures, humidity and pressure.
 *  - Every setter is acknowledged and its getter echoes the value. Commands neither library sends
 *    are refused with the protocol's "function not supported" reply (3.51: cmd 02, 2.0: ack 2);
 *    frames with a bad CRC/XOR are ignored (the library then sees a read timeout and retries).
 *
 * Environment (read once, at the first call):
 *  MIVEVIA_CARD_FIRMWARE  which firmware the card reports. A card name or part of one:
 *                         "f3.6" / "v21" (default for protocol 3.51: main word 352, rotary byte 27,
 *                         shown as 3.52 / 3.6), "f3.2" / "v201" (350 / 26, shown as 3.5 / 3.5),
 *                         "f2.9" / "v20" (protocol 2.0: 20 / 20, shown as 2.9 / 2.9, the 2.0
 *                         default anyway); so "MiveViaUSB v2.0 f3.2" works as is. Or raw values
 *                         "MAIN/ROTARY", e.g. "352/27", used by both protocols (2.0 takes the low
 *                         byte of each).
 *  MIVEVIA_CARD_TURN_SECONDS     time of one full turn, default 15.
 *  MIVEVIA_CARD_SHUTTER_SECONDS  full shutter travel time, default 6.
 *  MIVEVIA_CARD_INPUTS    mask of input bits held active, e.g. 0x100000000 (rain), default 0.
 *  MIVEVIA_CARD_LOG       file to append every request and reply to, in hex (off by default).
 *
 * All state lives in memory; every FT_* call is serialised by one mutex, and motion is advanced
 * from the monotonic clock on each call.
 */
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>

typedef unsigned int DWORD;

enum { FT_OK = 0, FT_INVALID_HANDLE = 1, FT_DEVICE_NOT_FOUND = 2, FT_INVALID_PARAMETER = 6 };
#define FT_OPEN_BY_SERIAL_NUMBER 1u
#define FT_OPEN_BY_DESCRIPTION 2u
#define FT_LIST_NUMBER_ONLY 0x80000000u
#define FT_LIST_BY_INDEX 0x40000000u
#define FT_LIST_ALL 0x20000000u

#define HANDLE 1u
static const char SERIAL[] = "MVSTUB01";
static const char DESCRIPTION[] = "MiveViaUSB Card v2";

#define BIT(n) (1ULL << (n))
#define INPUT_BITS (BIT(12) | BIT(13) | BIT(14) | BIT(15) | BIT(16) | BIT(17) | BIT(18) | BIT(19) | \
                    BIT(26) | BIT(27) | BIT(32))
#define WORD_BITS 0xFFFFFFFFFFULL
#define OUTPUT_BITS (0xFFULL | (0x3FULL << 20) | (0xFULL << 28))

static pthread_mutex_t mtx = PTHREAD_MUTEX_INITIALIZER;
static int inited, open_count;
static unsigned read_timeout_ms;
static FILE *logf;

/* link: bytes from the host not yet parsed, bytes queued for the host */
static unsigned char inbuf[600];
static unsigned inlen;
static double last_write;
static unsigned char rxq[8192];
static unsigned rxlen;

/* card */
static uint64_t outputs, forced_inputs;
static long long az, ext;           /* azimuth counter (CCW +) and signed rotate counter */
static double frac, last_t, turn_s = 15, shutter_s = 6;
enum { MOVE_NONE, MOVE_COUNT, MOVE_HOME, MOVE_GOHOME, MOVE_CAL };
static int move_mode, move_dir;
static long long move_left;
static struct { double pos; int open_bit, close_bit, open_lim, closed_lim; long long rot0; } sh[2] = {
    {0, 2, 3, 14, 15, 0}, {0, 24, 25, 26, 27, 0}};
static unsigned fw351 = 352, rot351 = 27, fw20 = 20, rot20 = 20;
static unsigned imp = 1000, standby, possave, autoclose, comm_mode, power_only_home, neg_home;
static int cmax_ext, cmin_ext;
static int home_pos;
static unsigned stop_time = 20, deb_ext = 10, deb_inputs = 10, lowv_main = 105, lowv_rot = 105;
static unsigned ac_events, ac_time = 60, ac_order, shutter_cfg;
static unsigned char tmode[3], tout1[3], tout2[3];
static short thist[3], tval[3];

static double now_s(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return ts.tv_sec + ts.tv_nsec / 1e9;
}

static long long imod(long long a, long long n) { long long r = a % n; return r < 0 ? r + n : r; }
static long long turn_n(void) { return imp ? imp : 1000; }

static void init(void)
{
    const char *s;
    unsigned a, b;
    int n = 0;
    if (inited) return;
    inited = 1;
    last_t = now_s();
    if ((s = getenv("MIVEVIA_CARD_FIRMWARE")) && *s) {
        if (sscanf(s, "%u/%u%n", &a, &b, &n) == 2 && s[n] == 0) {
            fw351 = a; rot351 = b; fw20 = a & 0xFF; rot20 = b & 0xFF;
        } else if (strstr(s, "3.2") || strstr(s, "v201")) {
            fw351 = 350; rot351 = 26;
        } else if (strstr(s, "3.6") || strstr(s, "v21")) {
            fw351 = 352; rot351 = 27;
        } else if (strstr(s, "2.9") || strstr(s, "v20")) {
            fw20 = 20; rot20 = 20;
        }
    }
    if ((s = getenv("MIVEVIA_CARD_TURN_SECONDS")) && atof(s) > 0) turn_s = atof(s);
    if ((s = getenv("MIVEVIA_CARD_SHUTTER_SECONDS")) && atof(s) > 0) shutter_s = atof(s);
    if ((s = getenv("MIVEVIA_CARD_INPUTS"))) forced_inputs = strtoull(s, NULL, 0) & INPUT_BITS;
    if ((s = getenv("MIVEVIA_CARD_LOG")) && *s) logf = fopen(s, "a");
}

static void log_bytes(const char *dir, const unsigned char *p, unsigned n)
{
    if (!logf) return;
    fprintf(logf, "%.3f %s", now_s(), dir);
    for (unsigned i = 0; i < n; i++) fprintf(logf, " %02x", p[i]);
    fputc('\n', logf);
    fflush(logf);
}

/* ---- card behaviour ---------------------------------------------------------------------- */

static void end_move(void)
{
    if (move_mode == MOVE_HOME || move_mode == MOVE_CAL) az = ext = 0;
    move_mode = MOVE_NONE;
    outputs &= ~(BIT(0) | BIT(1));
    frac = 0;
}

static void advance(void)
{
    double t = now_s(), dt = t - last_t;
    int dir = 0;
    last_t = t;
    if (dt < 0) dt = 0;

    if (move_mode != MOVE_NONE) {
        dir = move_dir;
    } else if ((outputs & 3) == BIT(0)) {
        dir = 1;                        /* jog CCW */
    } else if ((outputs & 3) == BIT(1)) {
        dir = -1;                       /* jog CW */
    }
    if (dir) {
        long long steps;
        int done = 0;
        frac += dt * turn_n() / turn_s;
        steps = (long long)frac;
        frac -= steps;
        if (move_mode != MOVE_NONE) {
            if (steps >= move_left) { steps = move_left; done = 1; }
            move_left -= steps;
        }
        az += dir * steps;
        ext += dir * steps;
        if (done) end_move();
    } else {
        frac = 0;
    }

    for (int i = 0; i < 2; i++) {
        int o = (outputs >> sh[i].open_bit) & 1, c = (outputs >> sh[i].close_bit) & 1;
        if (o && !c) {
            sh[i].pos += dt / shutter_s;
            if (sh[i].pos >= 1) { sh[i].pos = 1; outputs &= ~BIT(sh[i].open_bit); }
        } else if (c && !o) {
            sh[i].pos -= dt / shutter_s;
            if (sh[i].pos <= 0) { sh[i].pos = 0; outputs &= ~BIT(sh[i].close_bit); }
        }
    }
}

static uint64_t state_word(void)
{
    uint64_t w = (outputs & ~INPUT_BITS) | forced_inputs;
    if (imod(az, turn_n()) == 0) w |= BIT(13);
    if (az & 1) w |= BIT(12);
    for (int i = 0; i < 2; i++) {
        if (sh[i].pos >= 1) w |= BIT(sh[i].open_lim);
        if (sh[i].pos <= 0) w |= BIT(sh[i].closed_lim);
    }
    return w & WORD_BITS;
}

/* Direct output changes; touching a rotate relay hands rotation over to the relays (jog). */
static void set_outputs(uint64_t v)
{
    v &= WORD_BITS & ~INPUT_BITS;
    if ((v ^ outputs) & 3) { move_mode = MOVE_NONE; frac = 0; }
    outputs = v;
}

static void stop_rotation(void)
{
    move_mode = MOVE_NONE;
    outputs &= ~(BIT(0) | BIT(1));
    frac = 0;
}

static void rotate(int dir, long long counts, int mode)
{
    stop_rotation();
    if (counts <= 0) {
        if (mode == MOVE_HOME) az = ext = 0;
        return;
    }
    move_mode = mode;
    move_dir = dir;
    move_left = counts;
    outputs |= BIT(dir > 0 ? 0 : 1);
}

static long long to_home_ccw(void) { return imod(turn_n() - imod(az, turn_n()), turn_n()); }

static void shutter_relay(int i, int open)
{
    outputs &= ~(BIT(sh[i].open_bit) | BIT(sh[i].close_bit));
    outputs |= BIT(open ? sh[i].open_bit : sh[i].close_bit);
}

static int rotary_counter(int i) { return (int)((long long)(sh[i].pos * 1000 + 0.5) - sh[i].rot0); }

static void standby_on(void)
{
    standby = 1;
    stop_rotation();
    outputs &= ~(BIT(2) | BIT(3) | BIT(24) | BIT(25));
}

/* ---- replies ------------------------------------------------------------------------------ */

static unsigned char rb[8];     /* data of the reply being built */
static unsigned rn;             /* its length */

static void put(const void *p, unsigned n) { memcpy(rb, p, n); rn = n; }
static void r8(unsigned v) { rb[0] = (unsigned char)v; rn = 1; }
static void r16(unsigned v) { rb[0] = v & 0xFF; rb[1] = (v >> 8) & 0xFF; rn = 2; }
static void r32(unsigned v) { for (int i = 0; i < 4; i++) rb[i] = (v >> (8 * i)) & 0xFF; rn = 4; }
static void rf(float f) { put(&f, 4); }
static void rword(void)
{
    uint64_t w = state_word();
    for (int i = 0; i < 5; i++) rb[i] = (w >> (8 * i)) & 0xFF;
    rn = 5;
}

static void queue(const unsigned char *p, unsigned n)
{
    log_bytes("<-", p, n);
    if (rxlen + n > sizeof rxq) return;     /* nobody reads: drop */
    memcpy(rxq + rxlen, p, n);
    rxlen += n;
}

/* Sensor readings shared by both protocols, as float32 replies. */
enum { S_HUM, S_TEMPHUM, S_AN1, S_AN2, S_MAIN1, S_MAIN2, S_PRESS, S_TIN, S_TOUT };
static void sensor(int s)
{
    static const float v[] = {55.0f, 17.5f, 12.9f, 13.0f, 13.1f, 13.0f, 1013.2f, 18.5f, 12.0f};
    rf(v[s]);
}

/* Thermostats, field f of thermostat t: 0-4 set mode, out1, out2, hist, val; 5-9 the gets. */
static void thermostat(int t, int f, int v)
{
    switch (f) {
    case 0: tmode[t] = v; break;
    case 1: tout1[t] = v; break;
    case 2: tout2[t] = v; break;
    case 3: thist[t] = v; break;
    case 4: tval[t] = v; break;
    case 5: r8(tmode[t]); break;
    case 6: r8(tout1[t]); break;
    case 7: r8(tout2[t]); break;
    case 8: r16((unsigned short)thist[t]); break;
    case 9: r16((unsigned short)tval[t]); break;
    }
}

/* ---- protocol 3.51 ------------------------------------------------------------------------ */

static unsigned char crc8(unsigned char crc, unsigned char d)
{
    crc ^= d;
    for (int i = 0; i < 8; i++) crc = (crc & 1) ? (crc >> 1) ^ 0x8C : crc >> 1;
    return crc;
}

static void reply351(unsigned char cmd)
{
    unsigned char b[4 + 8];
    unsigned char c;
    b[0] = 0xAA; b[1] = rn; b[2] = cmd;
    memcpy(b + 4, rb, rn);
    c = crc8(crc8(crc8(0, b[0]), b[1]), b[2]);
    for (unsigned i = 0; i < rn; i++) c = crc8(c, rb[i]);
    b[3] = c;
    queue(b, 4 + rn);
}

static void handle351(const unsigned char *f, unsigned n)
{
    unsigned char cmd = f[2], len = f[1];
    const unsigned char *d = f + 4;
    unsigned char c = crc8(crc8(crc8(0, f[0]), f[1]), f[2]);
    int v16 = len >= 2 ? (short)(d[0] | d[1] << 8) : 0;
    unsigned u16 = len >= 2 ? (unsigned)(d[0] | d[1] << 8) : 0;
    unsigned u32 = len >= 4 ? (unsigned)(d[0] | d[1] << 8 | d[2] << 16 | (unsigned)d[3] << 24) : 0;
    int need = 0;

    for (unsigned i = 4; i < n; i++) c = crc8(c, f[i]);
    if (c != f[3]) return;              /* corrupt frame: no answer */
    rn = 0;

    switch (cmd) {                      /* commands that carry data and how much */
    case 0x11: case 0x13: case 0x14: case 0x1D: case 0x1E: case 0x3F: case 0x5C: case 0x5E:
    case 0x60: case 0x65: case 0x68: case 0x6B: case 0x6C: case 0x6E: case 0x70: case 0x74:
    case 0x95:
        need = 2; break;
    case 0x40: case 0x42: case 0x48:
        need = 4; break;
    default:
        if (cmd >= 0x75 && cmd <= 0x92 && (cmd - 0x75) % 10 < 5) need = 2;
    }
    if (len < need) { reply351(0x04); return; }    /* parameter error */

    switch (cmd) {
    case 0x0F: break;                                           /* ConnectionTest */
    case 0x10: set_outputs(outputs | OUTPUT_BITS); break;       /* SetAllDigital */
    case 0x11: if (u16 < 40) set_outputs(outputs & ~BIT(u16)); break;
    case 0x12: set_outputs(0); break;                           /* ClearAllDigital */
    case 0x13: if (u16 < 40) set_outputs(outputs | BIT(u16)); break;
    case 0x14: r8(u16 < 40 ? (state_word() >> u16) & 1 : 0); break;
    case 0x16: r16((unsigned)imod(az, turn_n())); break;        /* GetCounter */
    case 0x17: az = 0; break;                                   /* ResetCounter */
    case 0x1A: r16((unsigned)(turn_n() - 1)); break;            /* GetCounterMax */
    case 0x1C: r16(0); break;                                   /* GetCounterMin */
    case 0x1D: rotate(1, u16, MOVE_COUNT); break;               /* CCWRotation */
    case 0x1E: rotate(-1, u16, MOVE_COUNT); break;              /* CWRotation */
    case 0x27: r16(fw351); break;                               /* GetVersionFirmware */
    case 0x2B: r16(move_mode == MOVE_CAL); break;               /* GetStatus */
    case 0x32: sensor(S_HUM); break;
    case 0x33: sensor(S_TEMPHUM); break;
    case 0x34: sensor(S_AN1); break;
    case 0x35: sensor(S_AN2); break;
    case 0x36: r8(0); break;                                    /* Get230: mains present */
    case 0x37: autoclose = 1; break;
    case 0x38: autoclose = 0; break;
    case 0x39: r8(autoclose); break;
    case 0x3A: possave = 1; break;
    case 0x3B: possave = 0; break;
    case 0x3C: r8(possave); break;
    case 0x3D: r32((unsigned)ext); break;                       /* GetCounterExt */
    case 0x3E: ext = 0; break;                                  /* ResetCounterExt */
    case 0x3F: deb_ext = u16; break;
    case 0x40: cmax_ext = (int)u32; break;
    case 0x41: r32((unsigned)cmax_ext); break;
    case 0x42: cmin_ext = (int)u32; break;
    case 0x43: r32((unsigned)cmin_ext); break;
    case 0x44: rword(); break;                                  /* GetAllDigitalExt */
    case 0x45: standby = 0; break;                              /* StandbyOff */
    case 0x46: standby_on(); break;                             /* StandbyOn */
    case 0x47: r8(standby); break;                              /* GetPowerState */
    case 0x48: imp = u32; break;                                /* SetImpPerTurn */
    case 0x49: case 0x4A: case 0x4B: break;                     /* firmware updates: nothing */
    case 0x4C: rotate(1, to_home_ccw(), MOVE_GOHOME); break;    /* GoHome */
    case 0x4D: sensor(S_MAIN1); break;
    case 0x4E: sensor(S_MAIN2); break;
    case 0x4F: sensor(S_PRESS); break;
    case 0x50: sensor(S_TIN); break;
    case 0x51: sensor(S_TOUT); break;
    case 0x52: r32((unsigned)rotary_counter(0)); break;
    case 0x53: r32((unsigned)rotary_counter(1)); break;
    case 0x54: sh[0].rot0 += rotary_counter(0); break;
    case 0x55: sh[1].rot0 += rotary_counter(1); break;
    case 0x56: shutter_relay(0, 1); break;                      /* RotaryAutoOpen1 */
    case 0x57: shutter_relay(1, 1); break;
    case 0x58: shutter_relay(0, 0); break;                      /* RotaryAutoClose1 */
    case 0x59: shutter_relay(1, 0); break;
    case 0x5A: r8(100); break;                                  /* GetLinkStrength */
    case 0x5B: r16(lowv_main); break;
    case 0x5C: lowv_main = u16; break;
    case 0x5D: r16(lowv_rot); break;
    case 0x5E: lowv_rot = u16; break;
    case 0x5F: r32((unsigned)home_pos); break;
    case 0x60: home_pos = v16; break;
    case 0x61: r32(imp); break;                                 /* GetImpPerTurn */
    case 0x62: stop_rotation(); break;                          /* Stop */
    case 0x63: r16(0); break;                                   /* GetStartCnt */
    case 0x64: r8(1); break;                                    /* Ready */
    case 0x65: stop_time = d[0]; break;
    case 0x66: r8(stop_time); break;
    case 0x67: r16(deb_ext); break;
    case 0x68: deb_inputs = u16; break;
    case 0x69: r16(deb_inputs); break;
    case 0x6A: rotate(1, to_home_ccw(), MOVE_HOME); break;      /* FindHome */
    case 0x6B: neg_home = d[0]; break;
    case 0x6C: ac_events = d[0]; break;
    case 0x6D: r8(ac_events); break;
    case 0x6E: ac_time = d[0]; break;
    case 0x6F: r8(ac_time); break;
    case 0x70: shutter_cfg = d[0]; break;
    case 0x71: r8(shutter_cfg); break;
    case 0x72: r8(rot351); break;                               /* GetVersionFirmwareRotary */
    case 0x73: r8(comm_mode); break;
    case 0x74: comm_mode = d[0]; break;
    case 0x93: case 0x94: break;                                /* Start/StopSafeCommunication */
    case 0x95: ac_order = d[0]; break;
    case 0x96: r8(ac_order); break;
    case 0x97: rotate(1, to_home_ccw() + turn_n(), MOVE_CAL); break;   /* FullSystemCal */
    case 0x98: r8(0); break;                                    /* IsFullSystemCalReq */
    default:
        if (cmd >= 0x75 && cmd <= 0x92) {
            int k = cmd - 0x75;
            thermostat(k / 10, k % 10, k % 10 < 3 ? d[0] : v16);
            break;
        }
        rn = 0;
        reply351(0x02);                                         /* function not supported */
        return;
    }
    reply351(cmd);
}

/* ---- protocol 2.0 ------------------------------------------------------------------------- */

static void handle20(const unsigned char *f)
{
    unsigned char cmd = f[2], p1 = f[3], p2 = f[4], ack = 0;
    unsigned u16 = p1 | p2 << 8;
    int v16 = (short)u16;

    if ((f[0] ^ f[1] ^ f[2] ^ f[3] ^ f[4]) != f[5]) return;    /* corrupt frame: no answer */
    rn = 0;

    switch (cmd) {
    case 1: r8(2); break;                                       /* Authorisation: key 2 */
    case 2: set_outputs((outputs & ~0xFFULL) | p1); break;      /* WriteAllDigital */
    case 3: if (p1 < 40) set_outputs(outputs & ~BIT(p1)); break;
    case 4: set_outputs(0); break;
    case 5: if (p1 < 40) set_outputs(outputs | BIT(p1)); break;
    case 6: set_outputs(outputs | OUTPUT_BITS); break;
    case 7: r8(p1 < 40 ? (state_word() >> p1) & 1 : 0); break;
    case 9: r16((unsigned)imod(az, turn_n())); break;           /* ReadCounter */
    case 10: az = 0; break;
    case 14: rotate(1, u16, MOVE_COUNT); break;                 /* CCWRotation */
    case 15: rotate(-1, u16, MOVE_COUNT); break;                /* CWRotation */
    case 25: r16((unsigned)(turn_n() - 1)); break;              /* ReadCounterMax */
    case 26: r16(0); break;                                     /* ReadCounterMin */
    case 27: r8(fw20); break;                                   /* ReadVersionFirmware */
    case 39: sensor(S_HUM); break;
    case 40: sensor(S_TEMPHUM); break;
    case 41: sensor(S_AN1); break;
    case 42: sensor(S_AN2); break;
    case 43: r8(0); break;                                      /* READ230 */
    case 44: autoclose = 1; break;
    case 45: autoclose = 0; break;
    case 60: r8(autoclose); break;
    case 46: possave = 1; break;
    case 47: possave = 0; break;
    case 59: r8(possave); break;
    case 48: r32((unsigned)ext); break;                         /* ReadCounterExt */
    case 49: ext = 0; break;
    case 50: deb_ext = u16; break;
    case 95: r16(deb_ext); break;
    case 51: cmax_ext = (int)(((unsigned)cmax_ext & 0xFFFF0000u) | u16); break;
    case 63: cmax_ext = (int)(((unsigned)cmax_ext & 0xFFFFu) | u16 << 16); break;
    case 66: r32((unsigned)cmax_ext); break;
    case 52: cmin_ext = (int)(((unsigned)cmin_ext & 0xFFFF0000u) | u16); break;
    case 65: cmin_ext = (int)(((unsigned)cmin_ext & 0xFFFFu) | u16 << 16); break;
    case 64: r32((unsigned)cmin_ext); break;
    case 53: rotate(1, to_home_ccw(), MOVE_GOHOME); break;      /* GoHome */
    case 54: sensor(S_PRESS); break;
    case 55: sensor(S_TIN); break;
    case 56: sensor(S_TOUT); break;
    case 57: sensor(S_MAIN1); break;
    case 58: sensor(S_MAIN2); break;
    case 61: r32((unsigned)rotary_counter(0)); break;
    case 62: r32((unsigned)rotary_counter(1)); break;
    case 76: sh[0].rot0 += rotary_counter(0); break;
    case 77: sh[1].rot0 += rotary_counter(1); break;
    case 78: shutter_relay(0, 1); break;
    case 79: shutter_relay(1, 1); break;
    case 80: shutter_relay(0, 0); break;
    case 81: shutter_relay(1, 0); break;
    case 67: rword(); break;                                    /* ReadAllDigitalExt */
    case 68: standby = 0; break;
    case 69: standby_on(); break;
    case 70: r8(standby); break;                                /* GetPowerState */
    case 71: imp = (imp & 0xFFFF0000u) | u16; break;            /* SetImpPerTurn, low half */
    case 72: imp = (imp & 0xFFFFu) | u16 << 16; break;          /* high half */
    case 89: r32(imp); break;
    case 73: case 74: case 75: break;                           /* firmware updates: nothing */
    case 82: r8(100); break;                                    /* ReadLinkStrength */
    case 83: lowv_main = u16; break;
    case 84: r16(lowv_main); break;
    case 85: lowv_rot = u16; break;
    case 86: r16(lowv_rot); break;
    case 87: home_pos = v16; break;
    case 88: r16((unsigned)home_pos); break;
    case 90: stop_rotation(); break;                            /* Stop */
    case 91: r16(0); break;                                     /* ReadStartCnt */
    case 92: r8(1); break;                                      /* Ready */
    case 93: stop_time = p1; break;
    case 94: r8(stop_time); break;
    case 96: deb_inputs = u16; break;
    case 97: r16(deb_inputs); break;
    case 98: rotate(1, to_home_ccw(), MOVE_HOME); break;        /* FindHome */
    case 99: neg_home = p1; break;
    case 100: power_only_home = p1; break;
    case 101: ac_events = p1; break;
    case 102: r8(ac_events); break;
    case 103: ac_time = p1; break;
    case 104: r8(ac_time); break;
    case 105: shutter_cfg = p1; break;
    case 106: r8(shutter_cfg); break;
    case 107: r8(rot20); break;                                 /* ReadVersionFirmwareRotary */
    case 108: r8(comm_mode); break;
    case 109: comm_mode = p1; break;
    default:
        if (cmd >= 110 && cmd <= 139) {
            int k = cmd - 110;
            thermostat(k / 10, k % 10, k % 10 < 3 ? p1 : v16);
            break;
        }
        ack = 2;                                                /* function not supported */
    }
    queue(&ack, 1);
    if (!ack && rn) {
        unsigned char b[9], x = 0;
        for (unsigned i = 0; i < rn; i++) x ^= (b[i] = rb[i]);
        b[rn] = x;
        queue(b, rn + 1);
    }
}

/* ---- byte stream from the host ------------------------------------------------------------ */

static void consume(unsigned n)
{
    memmove(inbuf, inbuf + n, inlen - n);
    inlen -= n;
}

static void feed(const unsigned char *p, unsigned n)
{
    double t = now_s();
    if (inlen && t - last_write > 0.05) inlen = 0;     /* stale partial frame: the card gave up */
    last_write = t;
    log_bytes("->", p, n);
    while (n) {
        unsigned k = n < sizeof inbuf - inlen ? n : (unsigned)sizeof inbuf - inlen;
        memcpy(inbuf + inlen, p, k);
        inlen += k; p += k; n -= k;
        while (inlen) {
            if (inbuf[0] == 0xAA) {
                unsigned need;
                if (inlen < 4) break;
                need = 4u + inbuf[1];
                if (inlen < need) break;
                handle351(inbuf, need);
                consume(need);
            } else if (inbuf[0] == 0x44) {
                if (inlen < 2) break;
                if (inbuf[1] != 0x43) { consume(1); continue; }
                if (inlen < 6) break;
                handle20(inbuf);
                consume(6);
            } else {
                consume(1);
            }
        }
    }
}

/* ---- the D2XX functions the libraries import ---------------------------------------------- */

#define LOCK() do { pthread_mutex_lock(&mtx); init(); advance(); } while (0)
#define UNLOCK() pthread_mutex_unlock(&mtx)
#define VALID(h) ((h) == HANDLE && open_count > 0)

static DWORD simple(DWORD h)
{
    DWORD r;
    LOCK();
    r = VALID(h) ? FT_OK : FT_INVALID_HANDLE;
    UNLOCK();
    return r;
}

DWORD FT_OpenEx(void *arg, DWORD flags, DWORD *handle)
{
    DWORD r = FT_DEVICE_NOT_FOUND;
    const char *want = flags == FT_OPEN_BY_SERIAL_NUMBER ? SERIAL : flags == FT_OPEN_BY_DESCRIPTION ? DESCRIPTION : NULL;
    LOCK();
    if (!handle) {
        r = FT_INVALID_PARAMETER;
    } else if (want && arg && strncmp((const char *)arg, want, 64) == 0) {
        open_count++;
        *handle = HANDLE;
        r = FT_OK;
    }
    UNLOCK();
    return r;
}

DWORD FT_Close(DWORD h)
{
    DWORD r = FT_INVALID_HANDLE;
    LOCK();
    if (VALID(h)) {
        if (--open_count == 0) rxlen = inlen = 0;
        r = FT_OK;
    }
    UNLOCK();
    return r;
}

DWORD FT_ListDevices(void *arg1, void *arg2, DWORD flags)
{
    DWORD r = FT_OK;
    const char *s = (flags & 3) == FT_OPEN_BY_SERIAL_NUMBER ? SERIAL : (flags & 3) == FT_OPEN_BY_DESCRIPTION ? DESCRIPTION : NULL;
    LOCK();
    if (flags & FT_LIST_NUMBER_ONLY) {
        if (arg1) *(DWORD *)arg1 = 1;
        else r = FT_INVALID_PARAMETER;
    } else if (flags & FT_LIST_BY_INDEX) {
        if ((DWORD)(uintptr_t)arg1 != 0) r = FT_DEVICE_NOT_FOUND;
        else if (!s || !arg2) r = FT_INVALID_PARAMETER;
        else strcpy((char *)arg2, s);
    } else if (flags & FT_LIST_ALL) {
        char **list = (char **)arg1;
        if (!s || !list) r = FT_INVALID_PARAMETER;
        else {
            if (list[0]) strcpy(list[0], s);
            if (arg2) *(DWORD *)arg2 = 1;
        }
    } else {
        r = FT_INVALID_PARAMETER;
    }
    UNLOCK();
    return r;
}

DWORD FT_Write(DWORD h, void *buf, DWORD n, DWORD *written)
{
    DWORD r = FT_INVALID_HANDLE;
    LOCK();
    if (VALID(h)) {
        if (buf && n) feed((const unsigned char *)buf, n);
        if (written) *written = n;
        r = FT_OK;
    }
    UNLOCK();
    return r;
}

DWORD FT_Read(DWORD h, void *buf, DWORD n, DWORD *got)
{
    DWORD r = FT_INVALID_HANDLE, k = 0;
    unsigned wait_ms = 0;
    LOCK();
    if (VALID(h)) {
        k = n < rxlen ? n : rxlen;
        if (buf && k) {
            memcpy(buf, rxq, k);
            memmove(rxq, rxq + k, rxlen - k);
            rxlen -= k;
        } else {
            k = 0;
        }
        if (got) *got = k;
        if (k < n) wait_ms = read_timeout_ms < 1000 ? read_timeout_ms : 1000;
        r = FT_OK;
    }
    UNLOCK();
    if (wait_ms) usleep(wait_ms * 1000);   /* a short read ends with the read timeout, as on the chip */
    return r;
}

DWORD FT_GetStatus(DWORD h, DWORD *rx, DWORD *tx, DWORD *ev)
{
    DWORD r = FT_INVALID_HANDLE;
    LOCK();
    if (VALID(h)) {
        if (rx) *rx = rxlen;
        if (tx) *tx = 0;
        if (ev) *ev = 0;
        r = FT_OK;
    }
    UNLOCK();
    return r;
}

DWORD FT_Purge(DWORD h, DWORD mask)
{
    DWORD r = FT_INVALID_HANDLE;
    LOCK();
    if (VALID(h)) {
        if (mask & 1) rxlen = 0;
        if (mask & 2) inlen = 0;
        r = FT_OK;
    }
    UNLOCK();
    return r;
}

DWORD FT_ResetDevice(DWORD h)
{
    DWORD r = FT_INVALID_HANDLE;
    LOCK();
    if (VALID(h)) { rxlen = inlen = 0; r = FT_OK; }
    UNLOCK();
    return r;
}

DWORD FT_CyclePort(DWORD h) { return FT_ResetDevice(h); }

DWORD FT_SetTimeouts(DWORD h, DWORD rd, DWORD wr)
{
    DWORD r = FT_INVALID_HANDLE;
    (void)wr;
    LOCK();
    if (VALID(h)) { read_timeout_ms = rd; r = FT_OK; }
    UNLOCK();
    return r;
}

DWORD FT_SetDivisor(DWORD h, unsigned short div) { (void)div; return simple(h); }
DWORD FT_SetBaudRate(DWORD h, DWORD baud) { (void)baud; return simple(h); }
DWORD FT_SetDataCharacteristics(DWORD h, unsigned char bits, unsigned char stop, unsigned char parity)
{
    (void)bits; (void)stop; (void)parity;
    return simple(h);
}
DWORD FT_SetFlowControl(DWORD h, unsigned short flow, unsigned char xon, unsigned char xoff)
{
    (void)flow; (void)xon; (void)xoff;
    return simple(h);
}
DWORD FT_SetUSBParameters(DWORD h, DWORD in, DWORD out) { (void)in; (void)out; return simple(h); }
DWORD FT_SetChars(DWORD h, unsigned char ev, unsigned char even, unsigned char er, unsigned char eren)
{
    (void)ev; (void)even; (void)er; (void)eren;
    return simple(h);
}
DWORD FT_SetLatencyTimer(DWORD h, unsigned char ms) { (void)ms; return simple(h); }
DWORD FT_SetResetPipeRetryCount(DWORD h, DWORD count) { (void)count; return simple(h); }

DWORD FT_GetDeviceInfo(DWORD h, DWORD *type, DWORD *id, char *serial, char *desc, void *dummy)
{
    DWORD r = FT_INVALID_HANDLE;
    (void)dummy;
    LOCK();
    if (VALID(h)) {
        if (type) *type = 5;                /* FT_DEVICE_232R */
        if (id) *id = 0x04036001;           /* VID 0403, PID 6001 */
        if (serial) strcpy(serial, SERIAL);
        if (desc) strcpy(desc, DESCRIPTION);
        r = FT_OK;
    }
    UNLOCK();
    return r;
}

DWORD FT_GetComPortNumber(DWORD h, short *port)
{
    DWORD r = FT_INVALID_HANDLE;
    LOCK();
    if (VALID(h)) {
        if (port) *port = 3;                /* shown as "COM3" */
        r = FT_OK;
    }
    UNLOCK();
    return r;
}

DWORD FT_GetLibraryVersion(DWORD *version)
{
    if (version) *version = 0x00010400;     /* "1.4.0" */
    return FT_OK;
}

DWORD FT_Reload(unsigned short vid, unsigned short pid)
{
    (void)vid; (void)pid;
    return FT_OK;
}
