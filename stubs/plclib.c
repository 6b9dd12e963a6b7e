/* plclib.c - libPLCLib.so: a stand-in for the Windows PLCLib.dll, written from the callers in
 * CtrlLib/src (PLC.vb, AppRegistry.vb).
 * It speaks MC protocol 3E (or 4E) binary frames over TCP/UDP to the configured IP:port, for
 * vendor MITSUBISHI (0) and KEYENCE (2, limited device set mapped to MC codes). Every other
 * protocol is refused at PLC_Open. The licence functions always refuse.
 * Communication log (setIsLogging): $PLCLIB_LOG_DIR/PLCLib_cn<N>.log, default directory /tmp. */
#define _GNU_SOURCE
#include <arpa/inet.h>
#include <errno.h>
#include <fcntl.h>
#include <ifaddrs.h>
#include <net/if.h>
#include <netinet/in.h>
#include <netinet/tcp.h>
#include <poll.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/socket.h>
#include <time.h>
#include <unistd.h>
#include "mc3e.h"

#define EXPORT __attribute__((visibility("default")))

#define RET_COMPLETED              0
#define RET_ALREADY_PROCESSING     (-1)
#define RET_PARAMETER_ERROR        0x01000000
#define RET_SOCKET_ERROR           0x02000000
#define RET_CONNECTION_TIMEOUT     0x03000000
#define RET_SEND_FAILURED          0x04000000
#define RET_COMMUNICATION_TIMEOUT  0x05000000
#define RET_NOT_OPENED             0x06000000
#define RET_INVALID_ARGUMENT       0x07000000
#define RET_HEADER_INFO_ERROR      0x08000000
#define RET_RECV_LENGTH_ERROR      0x09000000
#define RET_DEVICE_CODE_ERROR      0x0A000000
#define RET_NOT_AVAILABLE_COMMAND  0x0B000000
#define RET_COM_OPEN_ERROR         0x10000000

#define NCONN 8
#define ADAPTER_LEN 131

typedef struct {
    int timeout, vendor, protocol, mcformat, isudp, isascii, port, bindport;
    int comport, baud, parity, databit, stopbit, logging;
    int accstn, net, pc, reqio, reqstn, cpuwatch, stnc24, nosum;
    int gct, dna, da1, da2, sna, sa1, sa2, unit, reswait, cpunum, stationno, waittimer;
    char ip[32], adapter[ADAPTER_LEN + 1];
    int fd, is4e;
    uint16_t serial;
    uint32_t last_ms;
    pthread_mutex_t mu;
} Conn;

static Conn C[NCONN];
#define CN_OK(cn) ((cn) >= 0 && (cn) < NCONN)

__attribute__((constructor)) static void plc_init(void)
{
    for (int i = 0; i < NCONN; i++) {
        Conn *c = &C[i];
        memset(c, 0, sizeof *c);
        c->timeout = 5000; c->protocol = 1; c->mcformat = 1; c->port = 5000;
        strcpy(c->ip, "127.0.0.1");
        c->comport = 1; c->baud = 9600; c->databit = 8;
        c->pc = 255; c->reqio = 1023; c->cpuwatch = 20; c->cpunum = 1;
        c->fd = -1;
        pthread_mutex_init(&c->mu, NULL);
    }
}

/* ---------------------------------------------------------------- settings */
#define GETSET(Name, field) \
    EXPORT int32_t get##Name(int32_t cn) { return CN_OK(cn) ? C[cn].field : 0; } \
    EXPORT void set##Name(int32_t cn, int32_t v) { if (CN_OK(cn)) C[cn].field = v; }
GETSET(Timeout, timeout)        GETSET(PLCVender, vendor)      GETSET(Protocol, protocol)
GETSET(MCFormat, mcformat)      GETSET(IsUDP, isudp)           GETSET(IsAscii, isascii)
GETSET(PortNumber, port)        GETSET(BindPort, bindport)     GETSET(COMPort, comport)
GETSET(BaudRate, baud)          GETSET(Parity, parity)         GETSET(DataBit, databit)
GETSET(StopBit, stopbit)        GETSET(IsLogging, logging)     GETSET(AccessStnType, accstn)
GETSET(NetworkNumber, net)      GETSET(PCNumber, pc)           GETSET(RequestIONo, reqio)
GETSET(RequestStnNo, reqstn)    GETSET(CpuWatchTimer, cpuwatch) GETSET(StnNoC24, stnc24)
GETSET(NoSumCheckFlag, nosum)   GETSET(GCT, gct)               GETSET(DNA, dna)
GETSET(DA1, da1)                GETSET(DA2, da2)               GETSET(SNA, sna)
GETSET(SA1, sa1)                GETSET(SA2, sa2)               GETSET(UnitNumber, unit)
GETSET(ResponseWaitTime, reswait) GETSET(CPUNumber, cpunum)    GETSET(StationNo, stationno)
GETSET(WaitTimer, waittimer)

/* String setters get VB buffers: read only, NULL means "". Getters write into a
 * StringBuilder of 32 (IP) or 132 (adapter) characters: bounded copies. */
static void set_str(int cn, char *dst, size_t cap, const char *s)
{
    if (!CN_OK(cn)) return;
    pthread_mutex_lock(&C[cn].mu);
    snprintf(dst, cap, "%s", s ? s : "");
    pthread_mutex_unlock(&C[cn].mu);
}
static void get_str(int cn, char *out, size_t cap, const char *src)
{
    if (!out) return;
    if (!CN_OK(cn)) { out[0] = 0; return; }
    pthread_mutex_lock(&C[cn].mu);
    snprintf(out, cap, "%s", src);
    pthread_mutex_unlock(&C[cn].mu);
}
EXPORT void getIPAddress(int32_t cn, char *s) { get_str(cn, s, 32, CN_OK(cn) ? C[cn].ip : ""); }
EXPORT void setIPAddress(int32_t cn, const char *s) { if (CN_OK(cn)) set_str(cn, C[cn].ip, sizeof C[cn].ip, s); }
EXPORT void getBindAdapter(int32_t cn, char *s) { get_str(cn, s, ADAPTER_LEN + 1, CN_OK(cn) ? C[cn].adapter : ""); }
EXPORT void setBindAdapter(int32_t cn, const char *s) { if (CN_OK(cn)) set_str(cn, C[cn].adapter, sizeof C[cn].adapter, s); }

EXPORT int32_t getIsAvailableCOM(int32_t port) { (void)port; return 0; }
EXPORT uint32_t GetLastProcesssingTime(int32_t cn) { return CN_OK(cn) ? C[cn].last_ms : 0; }

/* ---------------------------------------------------------------- adapters
 * IPv4 interfaces as "name (a.b.c.d)". The list is cached by getAdapterNumber so that
 * getAdapterNameList never writes more than the count announced just before. */
static pthread_mutex_t adapt_mu = PTHREAD_MUTEX_INITIALIZER;
static char adapt_names[16][ADAPTER_LEN + 1];
static struct in_addr adapt_addr[16];
static int adapt_n = -1;

static int adapters_scan(char names[][ADAPTER_LEN + 1], struct in_addr *addr)
{
    struct ifaddrs *ifa, *p;
    int n = 0;
    if (getifaddrs(&ifa) != 0) return 0;
    for (p = ifa; p && n < 16; p = p->ifa_next) {
        if (!p->ifa_addr || p->ifa_addr->sa_family != AF_INET) continue;
        struct in_addr a = ((struct sockaddr_in *)p->ifa_addr)->sin_addr;
        char ip[INET_ADDRSTRLEN];
        inet_ntop(AF_INET, &a, ip, sizeof ip);
        snprintf(names[n], ADAPTER_LEN + 1, "%s (%s)", p->ifa_name, ip);
        addr[n++] = a;
    }
    freeifaddrs(ifa);
    return n;
}
EXPORT int32_t getAdapterNumber(void)
{
    pthread_mutex_lock(&adapt_mu);
    int n = adapt_n = adapters_scan(adapt_names, adapt_addr);
    pthread_mutex_unlock(&adapt_mu);
    return n;
}
EXPORT void getAdapterNameList(char *out)
{
    if (!out) return;
    pthread_mutex_lock(&adapt_mu);
    if (adapt_n < 0) adapt_n = adapters_scan(adapt_names, adapt_addr);
    size_t o = 0;
    for (int i = 0; i < adapt_n; i++) {   /* at most n*131 + (n-1) LF + NUL = n*132 bytes */
        if (i) out[o++] = '\n';
        size_t l = strlen(adapt_names[i]);
        memcpy(out + o, adapt_names[i], l);
        o += l;
    }
    out[o] = 0;
    pthread_mutex_unlock(&adapt_mu);
}
/* Adapter text -> IPv4 address: a listed "name (ip)", an interface name, or an IPv4 text.
 * Scans into a local list so that the cache above never changes here. */
static int adapter_addr(const char *name, struct in_addr *a)
{
    char names[16][ADAPTER_LEN + 1];
    struct in_addr addr[16];
    if (inet_pton(AF_INET, name, a) == 1) return 1;
    int n = adapters_scan(names, addr);
    for (int i = 0; i < n; i++) {
        size_t l = strcspn(names[i], " ");
        if (!strcmp(names[i], name) || (strlen(name) == l && !strncmp(names[i], name, l))) { *a = addr[i]; return 1; }
    }
    return 0;
}

/* ---------------------------------------------------------------- helpers */
static int64_t now_ms(void)
{
    struct timespec ts;
    clock_gettime(CLOCK_MONOTONIC, &ts);
    return (int64_t)ts.tv_sec * 1000 + ts.tv_nsec / 1000000;
}
static int tmo(const Conn *c) { return c->timeout > 0 ? c->timeout : 5000; }

static void close_fd(Conn *c)
{
    if (c->fd >= 0) close(c->fd);
    c->fd = -1;
}

static void log_dump(int cn, const char *dir, const uint8_t *p, int n)
{
    const char *d = getenv("PLCLIB_LOG_DIR");
    char path[4096];
    snprintf(path, sizeof path, "%s/PLCLib_cn%d.log", d && *d ? d : "/tmp", cn);
    FILE *f = fopen(path, "a");
    if (!f) return;
    struct timespec ts;
    struct tm tm;
    clock_gettime(CLOCK_REALTIME, &ts);
    localtime_r(&ts.tv_sec, &tm);
    fprintf(f, "%04d-%02d-%02d %02d:%02d:%02d.%03ld %s %d:", tm.tm_year + 1900, tm.tm_mon + 1, tm.tm_mday,
            tm.tm_hour, tm.tm_min, tm.tm_sec, ts.tv_nsec / 1000000, dir, n);
    for (int i = 0; i < n; i++) fprintf(f, " %02X", p[i]);
    fputc('\n', f);
    fclose(f);
}

/* Receive exactly n bytes before the deadline (TCP). 0 ok, else RET_* (caller closes). */
static int recv_exact(int fd, uint8_t *p, int n, int64_t deadline)
{
    while (n > 0) {
        int left = (int)(deadline - now_ms());
        struct pollfd pf = { fd, POLLIN, 0 };
        int pr = left > 0 ? poll(&pf, 1, left) : 0;
        if (pr < 0 && errno == EINTR) continue;     /* e.g. Mono's GC suspend signals */
        if (pr <= 0) return RET_COMMUNICATION_TIMEOUT;
        ssize_t r = recv(fd, p, n, 0);
        if (r == 0) return RET_COMMUNICATION_TIMEOUT;
        if (r < 0) { if (errno == EINTR || errno == EAGAIN) continue; return RET_COMMUNICATION_TIMEOUT; }
        p += r; n -= (int)r;
    }
    return 0;
}

/* One MC transaction. On success out[0..outlen) holds the response data after the end code.
 * Transport or framing errors close the line; an end code != 0 keeps it open. */
static int txn(int cn, unsigned cmd, unsigned sub, const uint8_t *d, int dl, uint8_t *out, int outlen)
{
    Conn *c = &C[cn];
    uint8_t req[MC_FRAME_MAX], rsp[MC_FRAME_MAX];
    mc_route rt = { (uint8_t)c->net, (uint8_t)c->pc, (uint16_t)c->reqio, (uint8_t)c->reqstn };
    uint16_t serial = ++c->serial;
    int h = mc_put_header(req, c->is4e, 0x50, serial, &rt, 6 + dl);
    mc_put16(req + h, c->cpuwatch); mc_put16(req + h + 2, cmd); mc_put16(req + h + 4, sub);
    memcpy(req + h + 6, d, dl);
    int n = h + 6 + dl, ret;
    if (c->fd < 0) return RET_NOT_OPENED;
    if (c->isudp) {                         /* drop stale datagrams */
        while (recv(c->fd, rsp, sizeof rsp, MSG_DONTWAIT) > 0) {}
    }
    if (c->logging) log_dump(cn, "SEND", req, n);
    if (send(c->fd, req, n, MSG_NOSIGNAL) != n) { close_fd(c); return RET_SEND_FAILURED; }

    int64_t deadline = now_ms() + tmo(c);
    int is4e, rn;
    uint16_t rserial;
    mc_route rr;
    unsigned len;
    for (;;) {
        if (c->isudp) {
            int left = (int)(deadline - now_ms());
            struct pollfd pf = { c->fd, POLLIN, 0 };
            int pr = left > 0 ? poll(&pf, 1, left) : 0;
            if (pr < 0 && errno == EINTR) continue;
            if (pr <= 0) { close_fd(c); return RET_COMMUNICATION_TIMEOUT; }
            ssize_t r = recv(c->fd, rsp, sizeof rsp, 0);
            if (r < 0) { if (errno == EINTR) continue; close_fd(c); return RET_COMMUNICATION_TIMEOUT; }
            rn = (int)r;
            h = mc_get_header(rsp, rn, 0xD0, &is4e, &rserial, &rr, &len);
            if (h <= 0 || is4e != c->is4e || (is4e && rserial != serial)) continue;   /* not ours: keep waiting */
            if (c->logging) log_dump(cn, "RECV", rsp, rn);
            if ((int)len != rn - h) { close_fd(c); return RET_RECV_LENGTH_ERROR; }
            break;
        }
        h = c->is4e ? 13 : 9;
        if ((ret = recv_exact(c->fd, rsp, h, deadline))) { close_fd(c); return ret; }
        if (mc_get_header(rsp, h, 0xD0, &is4e, &rserial, &rr, &len) != h || is4e != c->is4e ||
            (is4e && rserial != serial) || len < 2 || h + len > sizeof rsp) {
            if (c->logging) log_dump(cn, "RECV", rsp, h);
            close_fd(c); return RET_RECV_LENGTH_ERROR;
        }
        ret = recv_exact(c->fd, rsp + h, (int)len, deadline);
        if (c->logging) log_dump(cn, "RECV", rsp, ret ? h : h + (int)len);
        if (ret) { close_fd(c); return ret; }
        break;
    }
    if (len < 2) { close_fd(c); return RET_RECV_LENGTH_ERROR; }
    unsigned end = mc_get16(rsp + h);
    if (end) return RET_HEADER_INFO_ERROR | (int)end;
    if ((int)len - 2 != outlen) { close_fd(c); return RET_RECV_LENGTH_ERROR; }
    if (outlen) memcpy(out, rsp + h + 2, outlen);
    return 0;
}

/* Vendor device index -> MC code. KEYENCE (limited set): relays arrive packed
 * channel*16+bit; EM has no agreed MC counterpart and is refused. */
static int map_dev(int cn, int devcode, uint8_t *code, int *isword)
{
    int v = C[cn].vendor, i = -1;
    if (v == 0) { if (devcode >= 0 && devcode < MC_NDEV) i = devcode; }
    else if (v == 2) {
        static const signed char k[27] = { 2, 8, 4, 5, 0, -1, 9, -1, 26, 27, 10, -1, -1, 11, 13, -1, 17, 19,
                                           -1, -1, -1, -1, -1, -1, -1, -1, 1 };
        /* R->X, B->B, MR->M, LR->L, CR->SM, DM->D, FM->R, ZF->ZR, W->W, T->TS, TN->TN, C->CS, CN->CN, CM->SD */
        if (devcode >= 0 && devcode < 27) i = k[devcode];
    }
    if (i < 0) return RET_DEVICE_CODE_ERROR;
    *code = mc_dev[i].code; *isword = mc_dev[i].word;
    return 0;
}

/* Common entry: lock, check open; timing is recorded by LEAVE. */
#define ENTER(cn) \
    if (!CN_OK(cn)) return RET_NOT_OPENED; \
    Conn *c = &C[cn]; \
    pthread_mutex_lock(&c->mu); \
    int64_t t0 = now_ms(); \
    int ret; \
    if (c->fd < 0) { ret = RET_NOT_OPENED; goto out; }
#define LEAVE \
    out: c->last_ms = (uint32_t)(now_ms() - t0); \
    pthread_mutex_unlock(&c->mu); \
    return ret;

static int blk_read_words(int cn, uint8_t code, int devno, int n, uint16_t *w)
{
    uint8_t d[6], buf[2 * MC_BLK_WORDS_MAX];
    int isword = mc_dev[mc_find(code)].word;
    while (n > 0) {
        int k = n > MC_BLK_WORDS_MAX ? MC_BLK_WORDS_MAX : n;
        mc_put_dev(d, devno, code); mc_put16(d + 4, k);
        int r = txn(cn, MC_CMD_BLK_READ, MC_SUB_WORD, d, 6, buf, 2 * k);
        if (r) return r;
        for (int i = 0; i < k; i++) w[i] = mc_get16(buf + 2 * i);
        w += k; n -= k; devno += isword ? k : 16 * k;
    }
    return 0;
}
static int blk_write_words(int cn, uint8_t code, int devno, int n, const uint16_t *w)
{
    uint8_t d[6 + 2 * MC_BLK_WORDS_MAX];
    int isword = mc_dev[mc_find(code)].word;
    while (n > 0) {
        int k = n > MC_BLK_WORDS_MAX ? MC_BLK_WORDS_MAX : n;
        mc_put_dev(d, devno, code); mc_put16(d + 4, k);
        for (int i = 0; i < k; i++) mc_put16(d + 6 + 2 * i, w[i]);
        int r = txn(cn, MC_CMD_BLK_WRITE, MC_SUB_WORD, d, 6 + 2 * k, NULL, 0);
        if (r) return r;
        w += k; n -= k; devno += isword ? k : 16 * k;
    }
    return 0;
}
static int bit_write1(int cn, uint8_t code, int devno, int on)
{
    uint8_t d[7];
    mc_put_dev(d, devno, code); mc_put16(d + 4, 1); d[6] = on ? 0x10 : 0x00;
    return txn(cn, MC_CMD_BLK_WRITE, MC_SUB_BIT, d, 7, NULL, 0);
}
static int bit_read1(int cn, uint8_t code, int devno, int *on)
{
    uint8_t d[6], b;
    mc_put_dev(d, devno, code); mc_put16(d + 4, 1);
    int r = txn(cn, MC_CMD_BLK_READ, MC_SUB_BIT, d, 6, &b, 1);
    if (!r) *on = (b >> 4) & 1;
    return r;
}
/* read-modify-write of one bit of a word device (not atomic) ; op 0 reset, 1 set, 2 reverse */
static int word_bit(int cn, uint8_t code, int devno, int bitno, int op)
{
    uint16_t w;
    int r = blk_read_words(cn, code, devno, 1, &w);
    if (r) return r;
    uint16_t m = (uint16_t)(1u << bitno);
    w = op == 0 ? (w & ~m) : op == 1 ? (w | m) : (w ^ m);
    return blk_write_words(cn, code, devno, 1, &w);
}

/* ---------------------------------------------------------------- open / close */
static int do_open(int cn)
{
    if (!CN_OK(cn)) return RET_PARAMETER_ERROR;
    Conn *c = &C[cn];
    if (pthread_mutex_trylock(&c->mu) != 0) return RET_ALREADY_PROCESSING;
    int ret = 0, fd = -1;
    if (c->fd >= 0) goto out;
    if (c->protocol >= 6 && c->protocol <= 14) { ret = RET_COM_OPEN_ERROR; goto out; }
    if ((c->protocol != 1 && c->protocol != 2) || (c->vendor != 0 && c->vendor != 2) || c->isascii) {
        ret = RET_NOT_AVAILABLE_COMMAND; goto out;
    }
    struct sockaddr_in dst = { .sin_family = AF_INET }, loc = { .sin_family = AF_INET };
    if (inet_pton(AF_INET, c->ip, &dst.sin_addr) != 1 || c->port <= 0 || c->port > 65535 ||
        c->bindport < 0 || c->bindport > 65535) { ret = RET_PARAMETER_ERROR; goto out; }
    dst.sin_port = htons((uint16_t)c->port);
    loc.sin_addr.s_addr = htonl(INADDR_ANY);
    if (c->adapter[0] && !adapter_addr(c->adapter, &loc.sin_addr)) { ret = RET_PARAMETER_ERROR; goto out; }
    loc.sin_port = htons((uint16_t)c->bindport);

    fd = socket(AF_INET, (c->isudp ? SOCK_DGRAM : SOCK_STREAM) | SOCK_CLOEXEC | SOCK_NONBLOCK, 0);
    if (fd < 0) { ret = RET_SOCKET_ERROR; goto out; }
    if (c->adapter[0] || c->bindport) {
        int one = 1;
        setsockopt(fd, SOL_SOCKET, SO_REUSEADDR, &one, sizeof one);
        if (bind(fd, (struct sockaddr *)&loc, sizeof loc) != 0) { ret = RET_SOCKET_ERROR; goto out; }
    }
    if (connect(fd, (struct sockaddr *)&dst, sizeof dst) != 0) {
        if (c->isudp || errno != EINPROGRESS) { ret = RET_CONNECTION_TIMEOUT; goto out; }
        struct pollfd pf = { fd, POLLOUT, 0 };
        int err = 0;
        socklen_t el = sizeof err;
        int pr;
        do pr = poll(&pf, 1, tmo(c)); while (pr < 0 && errno == EINTR);
        if (pr <= 0 || getsockopt(fd, SOL_SOCKET, SO_ERROR, &err, &el) != 0 || err) {
            ret = RET_CONNECTION_TIMEOUT; goto out;
        }
    }
    if (!c->isudp) { int one = 1; setsockopt(fd, IPPROTO_TCP, TCP_NODELAY, &one, sizeof one); }
    c->fd = fd; fd = -1;
    c->is4e = c->protocol == 2;
out:
    if (fd >= 0) close(fd);
    pthread_mutex_unlock(&c->mu);
    return ret;
}
EXPORT int32_t PLC_Open(int32_t cn) { return do_open(cn); }
EXPORT int32_t PLC_Open2(int32_t cn, int32_t k1, int32_t *k2, int32_t k3) { (void)k1; (void)k2; (void)k3; return do_open(cn); }
EXPORT int32_t PLC_IsOpen(int32_t cn) { return CN_OK(cn) && C[cn].fd >= 0; }
EXPORT int32_t PLC_Close(int32_t cn)
{
    if (!CN_OK(cn)) return 0;
    pthread_mutex_lock(&C[cn].mu);
    close_fd(&C[cn]);
    pthread_mutex_unlock(&C[cn].mu);
    return 0;
}

/* ---------------------------------------------------------------- block / bit access */
EXPORT int32_t PLC_ReadDeviceBlock(int32_t cn, int32_t devcode, int32_t devno, int32_t size, int16_t *data, int32_t *rdlen)
{
    ENTER(cn)
    uint8_t code; int isword;
    if (size < 1 || !data || devno < 0 || devno > 0xFFFFFF) { ret = RET_INVALID_ARGUMENT; goto out; }
    if ((ret = map_dev(cn, devcode, &code, &isword))) goto out;
    ret = blk_read_words(cn, code, devno, size, (uint16_t *)data);
    if (!ret && rdlen) *rdlen = size;
    LEAVE
}
EXPORT int32_t PLC_WriteDeviceBlock(int32_t cn, int32_t devcode, int32_t devno, int32_t size, int16_t *data, int32_t *wrlen)
{
    ENTER(cn)
    uint8_t code; int isword;
    if (size < 1 || !data || devno < 0 || devno > 0xFFFFFF) { ret = RET_INVALID_ARGUMENT; goto out; }
    if ((ret = map_dev(cn, devcode, &code, &isword))) goto out;
    ret = blk_write_words(cn, code, devno, size, (const uint16_t *)data);
    if (!ret && wrlen) *wrlen = size;
    LEAVE
}
/* op: 0 reset, 1 set, 2 reverse */
static int bit_op(int cn, int devcode, int devno, int bitno, int op)
{
    ENTER(cn)
    uint8_t code; int isword, on = 0;
    if (devno < 0 || devno > 0xFFFFFF) { ret = RET_INVALID_ARGUMENT; goto out; }
    if ((ret = map_dev(cn, devcode, &code, &isword))) goto out;
    if (isword) {
        if (bitno < 0 || bitno > 15) { ret = RET_INVALID_ARGUMENT; goto out; }
        ret = word_bit(cn, code, devno, bitno, op);
    } else {
        if (bitno != -1) { ret = RET_INVALID_ARGUMENT; goto out; }
        if (op == 2 && (ret = bit_read1(cn, code, devno, &on))) goto out;
        ret = bit_write1(cn, code, devno, op == 2 ? !on : op);
    }
    LEAVE
}
EXPORT int32_t PLC_SetBitDevice(int32_t cn, int32_t devcode, int32_t devno, int32_t bitno) { return bit_op(cn, devcode, devno, bitno, 1); }
EXPORT int32_t PLC_ResetBitDevice(int32_t cn, int32_t devcode, int32_t devno, int32_t bitno) { return bit_op(cn, devcode, devno, bitno, 0); }
EXPORT int32_t PLC_ReverseBitDevice(int32_t cn, int32_t devcode, int32_t devno, int32_t bitno) { return bit_op(cn, devcode, devno, bitno, 2); }

/* ---------------------------------------------------------------- random access
 * device = size triples (devcode, devno, bitno). Everything is checked before any I/O. */
static int map_list(int cn, const int32_t *dev, int size, uint8_t *codes, int *isword)
{
    for (int i = 0; i < size; i++) {
        int r = map_dev(cn, dev[3 * i], &codes[i], &isword[i]);
        if (r) return r;
        if (dev[3 * i + 1] < 0 || dev[3 * i + 1] > 0xFFFFFF) return RET_INVALID_ARGUMENT;
    }
    return 0;
}
#define LIST_ALLOC \
    uint8_t *codes = malloc(size > 0 ? size : 1); int *isw = malloc(sizeof(int) * (size > 0 ? size : 1)); \
    uint16_t *tmp = malloc(2 * (size > 0 ? size : 1)); int *idx = malloc(sizeof(int) * (size > 0 ? size : 1)); \
    if (!codes || !isw || !tmp || !idx) { ret = RET_INVALID_ARGUMENT; goto done; }
#define LIST_FREE done: free(codes); free(isw); free(tmp); free(idx);

EXPORT int32_t PLC_ReadDeviceRandom(int32_t cn, int32_t *device, int32_t size, int16_t *data, int32_t *rdlen)
{
    ENTER(cn)
    if (size < 1 || !device || !data) { ret = RET_INVALID_ARGUMENT; goto out; }
    LIST_ALLOC
    if ((ret = map_list(cn, device, size, codes, isw))) goto done;
    int n = 0;
    for (int i = 0; i < size && !ret; i++) {      /* timer/counter contacts and coils: 1-word block reads */
        if (mc_no_random(codes[i])) ret = blk_read_words(cn, codes[i], device[3 * i + 1], 1, &tmp[i]);
        else idx[n++] = i;
    }
    for (int s = 0; s < n && !ret; s += MC_RND_READ_MAX) {
        int k = n - s > MC_RND_READ_MAX ? MC_RND_READ_MAX : n - s;
        uint8_t d[2 + 4 * MC_RND_READ_MAX], buf[2 * MC_RND_READ_MAX];
        d[0] = (uint8_t)k; d[1] = 0;
        for (int j = 0; j < k; j++) mc_put_dev(d + 2 + 4 * j, device[3 * idx[s + j] + 1], codes[idx[s + j]]);
        if (!(ret = txn(cn, MC_CMD_RND_READ, MC_SUB_WORD, d, 2 + 4 * k, buf, 2 * k)))
            for (int j = 0; j < k; j++) tmp[idx[s + j]] = mc_get16(buf + 2 * j);
    }
    if (!ret) { memcpy(data, tmp, 2 * size); if (rdlen) *rdlen = size; }
    LIST_FREE
    LEAVE
}
EXPORT int32_t PLC_WriteDeviceRandom(int32_t cn, int32_t *device, int32_t size, int16_t *data, int32_t *wrlen)
{
    ENTER(cn)
    if (size < 1 || !device || !data) { ret = RET_INVALID_ARGUMENT; goto out; }
    LIST_ALLOC
    if ((ret = map_list(cn, device, size, codes, isw))) goto done;
    for (int s = 0; s < size && !ret; s += MC_RND_WRITE_MAX) {
        int k = size - s > MC_RND_WRITE_MAX ? MC_RND_WRITE_MAX : size - s;
        uint8_t d[2 + 6 * MC_RND_WRITE_MAX];
        d[0] = (uint8_t)k; d[1] = 0;
        for (int j = 0; j < k; j++) {
            mc_put_dev(d + 2 + 6 * j, device[3 * (s + j) + 1], codes[s + j]);
            mc_put16(d + 6 + 6 * j, (uint16_t)data[s + j]);
        }
        ret = txn(cn, MC_CMD_RND_WRITE, MC_SUB_WORD, d, 2 + 6 * k, NULL, 0);
    }
    if (!ret && wrlen) *wrlen = size;
    LIST_FREE
    LEAVE
}
EXPORT int32_t PLC_WriteBitDeviceRandom(int32_t cn, int32_t *device, int32_t size, int16_t *data, int32_t *wrlen)
{
    ENTER(cn)
    if (size < 1 || !device || !data) { ret = RET_INVALID_ARGUMENT; goto out; }
    LIST_ALLOC
    if ((ret = map_list(cn, device, size, codes, isw))) goto done;
    int n = 0;
    for (int i = 0; i < size; i++) {
        int b = device[3 * i + 2];
        if (isw[i] ? (b < 0 || b > 15) : b != -1) { ret = RET_INVALID_ARGUMENT; goto done; }
        if (!isw[i]) idx[n++] = i;
    }
    for (int s = 0; s < n && !ret; s += MC_RND_BITS_MAX) {
        int k = n - s > MC_RND_BITS_MAX ? MC_RND_BITS_MAX : n - s;
        uint8_t d[1 + 5 * MC_RND_BITS_MAX];
        d[0] = (uint8_t)k;
        for (int j = 0; j < k; j++) {
            int i = idx[s + j];
            mc_put_dev(d + 1 + 5 * j, device[3 * i + 1], codes[i]);
            d[5 + 5 * j] = data[i] ? 1 : 0;
        }
        ret = txn(cn, MC_CMD_RND_WRITE, MC_SUB_BIT, d, 1 + 5 * k, NULL, 0);
    }
    for (int i = 0; i < size && !ret; i++)        /* word+bit entries: read-modify-write */
        if (isw[i]) ret = word_bit(cn, codes[i], device[3 * i + 1], device[3 * i + 2], data[i] ? 1 : 0);
    if (!ret && wrlen) *wrlen = size;
    LIST_FREE
    LEAVE
}

/* ---------------------------------------------------------------- not implemented */
EXPORT int32_t PLC_ReadBuffer(int32_t cn, int32_t utype, int32_t unit, int32_t addr, int32_t size, int16_t *data, int32_t *rdlen)
{ (void)cn; (void)utype; (void)unit; (void)addr; (void)size; (void)data; (void)rdlen; return RET_NOT_AVAILABLE_COMMAND; }
EXPORT int32_t PLC_WriteBuffer(int32_t cn, int32_t utype, int32_t unit, int32_t addr, int32_t size, int16_t *data, int32_t *wrlen)
{ (void)cn; (void)utype; (void)unit; (void)addr; (void)size; (void)data; (void)wrlen; return RET_NOT_AVAILABLE_COMMAND; }
EXPORT int32_t PLC_GetCpuType(int32_t cn, char *name, int16_t *type)
{ (void)cn; (void)name; (void)type; return RET_NOT_AVAILABLE_COMMAND; }

/* ---------------------------------------------------------------- licence: always refuse.
 * Nothing is registered, nothing is created or written, no output is touched. */
EXPORT int32_t IsRegistered(int32_t num) { (void)num; return 0; }
EXPORT void SetRegistry(int32_t num, int32_t flag) { (void)num; (void)flag; }
EXPORT void SetConfirmFlag(int32_t flag) { (void)flag; }
EXPORT int32_t MakeInstallFile(const char *path, int64_t dt, int32_t tick) { (void)path; (void)dt; (void)tick; return 0; }
EXPORT int32_t CheckInstallFile(const char *path, int64_t dt, int32_t *c1, int32_t *c2, int32_t *t)
{ (void)path; (void)dt; (void)c1; (void)c2; (void)t; return 0; }
EXPORT int32_t CheckRegistryFile(const char *path, int32_t t, int32_t *c1, int32_t *c2) { (void)path; (void)t; (void)c1; (void)c2; return 0; }
EXPORT int32_t CompareCode(int32_t c1, int32_t c2, int32_t r1, int32_t r2) { (void)c1; (void)c2; (void)r1; (void)r2; return 0; }
EXPORT int32_t WriteRegistryFile(const char *path, int32_t t, uint8_t *code) { (void)path; (void)t; (void)code; return 0; }
