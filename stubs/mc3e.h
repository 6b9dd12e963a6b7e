/* mc3e.h - shared codec for the stand-ins libPLCLib.so (stand-in for the Windows PLCLib.dll)
 * and mcsim (stand-in PLC). MC protocol 3E/4E binary frames. Little endian on the wire. */
#ifndef MC3E_H
#define MC3E_H
#include <stdint.h>

/* per-request limits (kept as constants) */
#define MC_BLK_WORDS_MAX   960   /* 0401/1401 word units */
#define MC_BLK_BITS_MAX    7168  /* 0401/1401 bit units */
#define MC_RND_READ_MAX    192   /* 0403 word points */
#define MC_RND_WRITE_MAX   160   /* 1402/0000 word points */
#define MC_RND_BITS_MAX    188   /* 1402/0001 bit points */
#define MC_FRAME_MAX       4096

/* commands / subcommands */
#define MC_CMD_BLK_READ    0x0401
#define MC_CMD_BLK_WRITE   0x1401
#define MC_CMD_RND_READ    0x0403
#define MC_CMD_RND_WRITE   0x1402
#define MC_SUB_WORD        0x0000
#define MC_SUB_BIT         0x0001

/* end codes used by mcsim */
#define MC_END_POINTS      0xC051
#define MC_END_ADDRESS     0xC056
#define MC_END_COMMAND     0xC059
#define MC_END_DEVICE      0xC05B
#define MC_END_CONTENT     0xC05C
#define MC_END_LENGTH      0xC061

/* MITSUBISHI device index (PLCDev enum, 0..27) -> MC binary code and kind (1 = word device) */
static const struct { uint8_t code; uint8_t word; const char *name; } mc_dev[28] = {
    {0x91,0,"SM"},{0xA9,1,"SD"},{0x9C,0,"X"},{0x9D,0,"Y"},{0x90,0,"M"},{0x92,0,"L"},
    {0x93,0,"F"},{0x94,0,"V"},{0xA0,0,"B"},{0xA8,1,"D"},{0xB4,1,"W"},{0xC1,0,"TS"},
    {0xC0,0,"TC"},{0xC2,1,"TN"},{0xC7,0,"SS"},{0xC6,0,"SC"},{0xC8,1,"SN"},{0xC4,0,"CS"},
    {0xC3,0,"CC"},{0xC5,1,"CN"},{0xA1,0,"SB"},{0xB5,1,"SW"},{0x98,0,"S"},{0xA2,0,"DX"},
    {0xA3,0,"DY"},{0xCC,1,"Z"},{0xAF,1,"R"},{0xB0,1,"ZR"}};
#define MC_NDEV 28

/* index in mc_dev of an MC code, or -1 */
static inline int mc_find(uint8_t code)
{
    for (int i = 0; i < MC_NDEV; i++) if (mc_dev[i].code == code) return i;
    return -1;
}
/* contacts and coils of timers/counters cannot be read by 0403 */
static inline int mc_no_random(uint8_t code)
{
    return code == 0xC1 || code == 0xC0 || code == 0xC7 || code == 0xC6 || code == 0xC4 || code == 0xC3;
}

static inline void mc_put16(uint8_t *p, unsigned v) { p[0] = v & 0xFF; p[1] = (v >> 8) & 0xFF; }
static inline unsigned mc_get16(const uint8_t *p) { return p[0] | (p[1] << 8); }
static inline void mc_put24(uint8_t *p, unsigned v) { p[0] = v & 0xFF; p[1] = (v >> 8) & 0xFF; p[2] = (v >> 16) & 0xFF; }
static inline unsigned mc_get24(const uint8_t *p) { return p[0] | (p[1] << 8) | ((unsigned)p[2] << 16); }
/* device specification: number (3 bytes) + code (1 byte) */
static inline void mc_put_dev(uint8_t *p, unsigned devno, uint8_t code) { mc_put24(p, devno); p[3] = code; }

/* Routing header common to request and response: net, pc, io(2), stn. */
typedef struct { uint8_t net, pc; uint16_t io; uint8_t stn; } mc_route;

/* Subheader + (4E: serial, 00 00) + route + LEN. Returns the header length (9 or 13).
 * sub0 is 0x50 (request) or 0xD0 (response); 4E adds 4 to it (0x54 / 0xD4). */
static inline int mc_put_header(uint8_t *p, int is4e, uint8_t sub0, uint16_t serial, const mc_route *r, unsigned len)
{
    int o = 0;
    p[o++] = sub0 + (is4e ? 4 : 0); p[o++] = 0;
    if (is4e) { mc_put16(p + o, serial); p[o + 2] = 0; p[o + 3] = 0; o += 4; }
    p[o++] = r->net; p[o++] = r->pc; mc_put16(p + o, r->io); o += 2; p[o++] = r->stn;
    mc_put16(p + o, len); o += 2;
    return o;
}
/* Parses a header whose first byte is sub0 (3E) or sub0+4 (4E). Needs n >= 13 for 4E, 9 for 3E.
 * Returns header length, 0 if more bytes are needed, -1 if the subheader is not ours. */
static inline int mc_get_header(const uint8_t *p, int n, uint8_t sub0, int *is4e, uint16_t *serial, mc_route *r, unsigned *len)
{
    if (n < 2) return 0;
    if (p[1] != 0 || (p[0] != sub0 && p[0] != sub0 + 4)) return -1;
    int e = p[0] == sub0 + 4, o = 2;
    if (n < (e ? 13 : 9)) return 0;
    if (e) { *serial = mc_get16(p + 2); o = 6; } else *serial = 0;
    r->net = p[o]; r->pc = p[o + 1]; r->io = mc_get16(p + o + 2); r->stn = p[o + 4];
    *len = mc_get16(p + o + 5);
    *is4e = e;
    return o + 7;
}
#endif
