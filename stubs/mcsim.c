/* mcsim.c - a stand-in for the PLC device: a small MC protocol 3E/4E binary server that holds
 * device memory, for testing libPLCLib.so. It listens on
 * 127.0.0.1 only, TCP and UDP on the same port.
 * Usage: mcsim [--port N] [--max-seconds N]      (defaults 5000 and 3600)
 * Memory: 65536 points (bit devices) or words (word devices) per MC device code, all zero at
 * start; only the protocol's write commands change it. */
#define _GNU_SOURCE
#include <arpa/inet.h>
#include <errno.h>
#include <netinet/in.h>
#include <poll.h>
#include <signal.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/socket.h>
#include <time.h>
#include <unistd.h>
#include "mc3e.h"

#define NPOINTS 65536
#define MAXCLI  32

static uint8_t *bits[MC_NDEV];     /* bit devices: one byte per point */
static uint16_t *words[MC_NDEV];   /* word devices */

/* word i of a device seen in word units from head (bit devices: 16 points per word) */
static uint16_t get_word(int di, unsigned head, unsigned i)
{
    if (mc_dev[di].word) return words[di][head + i];
    uint16_t w = 0;
    for (int k = 0; k < 16; k++) w |= (uint16_t)(bits[di][head + 16 * i + k] & 1) << k;
    return w;
}
static void put_word(int di, unsigned head, unsigned i, uint16_t w)
{
    if (mc_dev[di].word) { words[di][head + i] = w; return; }
    for (int k = 0; k < 16; k++) bits[di][head + 16 * i + k] = (w >> k) & 1;
}
/* device spec at p -> index, checks that 'span' points fit; returns 0 or an end code */
static unsigned dev_at(const uint8_t *p, unsigned npts_words, int wordunit, int *di, unsigned *no)
{
    *di = mc_find(p[3]);
    *no = mc_get24(p);
    if (*di < 0) return MC_END_DEVICE;
    unsigned span = (wordunit && !mc_dev[*di].word) ? 16 * npts_words : npts_words;
    if (*no + span > NPOINTS) return MC_END_ADDRESS;
    return 0;
}

/* Handles one command: d = request data after the subcommand, dl = its length.
 * Writes response data to out, sets *ol; returns the end code. */
static unsigned handle(unsigned cmd, unsigned sub, const uint8_t *d, int dl, uint8_t *out, int *ol)
{
    int di; unsigned no, e, n;
    *ol = 0;
    if ((cmd == MC_CMD_BLK_READ || cmd == MC_CMD_BLK_WRITE) && (sub == MC_SUB_WORD || sub == MC_SUB_BIT)) {
        if (dl < 6) return MC_END_LENGTH;
        n = mc_get16(d + 4);
        int wr = cmd == MC_CMD_BLK_WRITE, bit = sub == MC_SUB_BIT;
        if (dl != 6 + (wr ? (bit ? (int)(n + 1) / 2 : 2 * (int)n) : 0)) return MC_END_LENGTH;
        if (n == 0 || n > (bit ? MC_BLK_BITS_MAX : MC_BLK_WORDS_MAX)) return MC_END_POINTS;
        if ((e = dev_at(d, n, !bit, &di, &no))) return e;
        if (bit && mc_dev[di].word) return MC_END_CONTENT;
        for (unsigned i = 0; i < n; i++) {
            if (bit) {
                uint8_t *q = (wr ? (uint8_t *)d + 6 : out) + i / 2;
                int sh = (i & 1) ? 0 : 4;      /* first point in the high nibble */
                if (wr) bits[di][no + i] = (*q >> sh) & 1;
                else { if (!(i & 1)) *q = 0; *q |= (uint8_t)(bits[di][no + i] << sh); }
            } else if (wr) put_word(di, no, i, mc_get16(d + 6 + 2 * i));
            else mc_put16(out + 2 * i, get_word(di, no, i));
        }
        if (!wr) *ol = bit ? (int)(n + 1) / 2 : 2 * (int)n;
        return 0;
    }
    if (cmd == MC_CMD_RND_READ && sub == MC_SUB_WORD) {
        if (dl < 2) return MC_END_LENGTH;
        n = d[0];
        if (d[1] != 0) return MC_END_CONTENT;     /* dword access is not offered */
        if (dl != 2 + 4 * (int)n) return MC_END_LENGTH;
        if (n == 0 || n > MC_RND_READ_MAX) return MC_END_POINTS;
        for (unsigned i = 0; i < n; i++) {
            if (mc_no_random(d[2 + 4 * i + 3])) return MC_END_DEVICE;
            if ((e = dev_at(d + 2 + 4 * i, 1, 1, &di, &no))) return e;
        }
        for (unsigned i = 0; i < n; i++) {
            dev_at(d + 2 + 4 * i, 1, 1, &di, &no);
            mc_put16(out + 2 * i, get_word(di, no, 0));
        }
        *ol = 2 * (int)n;
        return 0;
    }
    if (cmd == MC_CMD_RND_WRITE && sub == MC_SUB_WORD) {
        if (dl < 2) return MC_END_LENGTH;
        n = d[0];
        if (d[1] != 0) return MC_END_CONTENT;
        if (dl != 2 + 6 * (int)n) return MC_END_LENGTH;
        if (n == 0 || n > MC_RND_WRITE_MAX) return MC_END_POINTS;
        for (unsigned i = 0; i < n; i++)
            if ((e = dev_at(d + 2 + 6 * i, 1, 1, &di, &no))) return e;
        for (unsigned i = 0; i < n; i++) {
            dev_at(d + 2 + 6 * i, 1, 1, &di, &no);
            put_word(di, no, 0, mc_get16(d + 6 + 6 * i));
        }
        return 0;
    }
    if (cmd == MC_CMD_RND_WRITE && sub == MC_SUB_BIT) {
        if (dl < 1) return MC_END_LENGTH;
        n = d[0];
        if (dl != 1 + 5 * (int)n) return MC_END_LENGTH;
        if (n == 0 || n > MC_RND_BITS_MAX) return MC_END_POINTS;
        for (unsigned i = 0; i < n; i++) {
            if ((e = dev_at(d + 1 + 5 * i, 1, 0, &di, &no))) return e;
            if (mc_dev[di].word) return MC_END_CONTENT;
        }
        for (unsigned i = 0; i < n; i++) {
            dev_at(d + 1 + 5 * i, 1, 0, &di, &no);
            bits[di][no] = d[5 + 5 * i] ? 1 : 0;
        }
        return 0;
    }
    return MC_END_COMMAND;
}

/* Builds the response to a complete request frame p[0..n). Returns its length, or -1 to drop. */
static int respond(const uint8_t *p, int n, uint8_t *r)
{
    int is4e; uint16_t serial; mc_route rt; unsigned len;
    int h = mc_get_header(p, n, 0x50, &is4e, &serial, &rt, &len);
    if (h <= 0) return -1;
    unsigned cmd = 0, sub = 0, end;
    uint8_t data[MC_FRAME_MAX];
    int ol = 0;
    if (n - h >= 6) { cmd = mc_get16(p + h + 2); sub = mc_get16(p + h + 4); }
    if (len < 6 || (int)len != n - h) end = MC_END_LENGTH;
    else end = handle(cmd, sub, p + h + 6, (int)len - 6, data, &ol);
    if (end) {       /* error info: net, pc, io(2), stn, cmd(2), sub(2) */
        int o = mc_put_header(r, is4e, 0xD0, serial, &rt, 11);
        mc_put16(r + o, end);
        r[o + 2] = rt.net; r[o + 3] = rt.pc; mc_put16(r + o + 4, rt.io); r[o + 6] = rt.stn;
        mc_put16(r + o + 7, cmd); mc_put16(r + o + 9, sub);
        return o + 11;
    }
    int o = mc_put_header(r, is4e, 0xD0, serial, &rt, 2 + ol);
    mc_put16(r + o, 0);
    memcpy(r + o + 2, data, ol);
    return o + 2 + ol;
}

typedef struct { int fd, n; uint8_t buf[MC_FRAME_MAX]; } Client;

static int send_all(int fd, const uint8_t *p, int n)
{
    while (n > 0) {
        ssize_t w = send(fd, p, n, MSG_NOSIGNAL);
        if (w < 0) { if (errno == EINTR) continue; return -1; }
        p += w; n -= (int)w;
    }
    return 0;
}

/* Processes all complete frames in a client's buffer; returns -1 to close it. */
static int tcp_frames(Client *c)
{
    uint8_t rsp[MC_FRAME_MAX];
    for (;;) {
        int is4e; uint16_t serial; mc_route rt; unsigned len;
        int h = mc_get_header(c->buf, c->n, 0x50, &is4e, &serial, &rt, &len);
        if (h < 0) return -1;                       /* not a 3E/4E request subheader */
        if (h == 0) return 0;
        if (h + (int)len > MC_FRAME_MAX) return -1;
        if (c->n < h + (int)len) return 0;
        int fl = h + (int)len, rl = respond(c->buf, fl, rsp);
        if (rl < 0 || send_all(c->fd, rsp, rl) < 0) return -1;
        memmove(c->buf, c->buf + fl, c->n - fl);
        c->n -= fl;
    }
}

int main(int argc, char **argv)
{
    int port = 5000, maxsec = 3600;
    for (int i = 1; i < argc; i++) {
        if (!strcmp(argv[i], "--port") && i + 1 < argc) port = atoi(argv[++i]);
        else if (!strcmp(argv[i], "--max-seconds") && i + 1 < argc) maxsec = atoi(argv[++i]);
        else { fprintf(stderr, "usage: mcsim [--port N] [--max-seconds N]\n"); return 2; }
    }
    if (port < 1 || port > 65535) { fprintf(stderr, "mcsim: bad port\n"); return 2; }
    signal(SIGPIPE, SIG_IGN);
    for (int i = 0; i < MC_NDEV; i++) {
        if (mc_dev[i].word) words[i] = calloc(NPOINTS, 2); else bits[i] = calloc(NPOINTS, 1);
        if (!words[i] && !bits[i]) { perror("mcsim: calloc"); return 1; }
    }
    struct sockaddr_in a = { .sin_family = AF_INET, .sin_port = htons((uint16_t)port) };
    a.sin_addr.s_addr = htonl(INADDR_LOOPBACK);     /* 127.0.0.1 only */
    int one = 1;
    int ls = socket(AF_INET, SOCK_STREAM | SOCK_CLOEXEC, 0), us = socket(AF_INET, SOCK_DGRAM | SOCK_CLOEXEC, 0);
    if (ls < 0 || us < 0) { perror("mcsim: socket"); return 1; }
    setsockopt(ls, SOL_SOCKET, SO_REUSEADDR, &one, sizeof one);
    if (bind(ls, (struct sockaddr *)&a, sizeof a) || listen(ls, 16) || bind(us, (struct sockaddr *)&a, sizeof a)) {
        fprintf(stderr, "mcsim: cannot listen on 127.0.0.1:%d: %s\n", port, strerror(errno));
        return 1;
    }
    printf("mcsim listening on 127.0.0.1:%d\n", port);
    fflush(stdout);

    static Client cl[MAXCLI];
    int ncl = 0;
    time_t stop = time(NULL) + maxsec;
    while (time(NULL) < stop) {
        struct pollfd pf[2 + MAXCLI];
        pf[0] = (struct pollfd){ ls, POLLIN, 0 };
        pf[1] = (struct pollfd){ us, POLLIN, 0 };
        for (int i = 0; i < ncl; i++) pf[2 + i] = (struct pollfd){ cl[i].fd, POLLIN, 0 };
        if (poll(pf, 2 + ncl, 1000) < 0 && errno != EINTR) { perror("mcsim: poll"); return 1; }
        if (pf[1].revents & POLLIN) {
            uint8_t q[MC_FRAME_MAX], r[MC_FRAME_MAX];
            struct sockaddr_in from;
            socklen_t fl = sizeof from;
            ssize_t n = recvfrom(us, q, sizeof q, 0, (struct sockaddr *)&from, &fl);
            int rl = n > 0 ? respond(q, (int)n, r) : -1;
            if (rl > 0) sendto(us, r, rl, 0, (struct sockaddr *)&from, fl);
        }
        for (int i = ncl - 1; i >= 0; i--) {
            if (!pf[2 + i].revents) continue;
            Client *c = &cl[i];
            ssize_t n = recv(c->fd, c->buf + c->n, sizeof c->buf - c->n, 0);
            if (n > 0) c->n += (int)n;
            if (n <= 0 || tcp_frames(c) < 0) {
                close(c->fd);
                cl[i] = cl[--ncl];
            }
        }
        if (pf[0].revents & POLLIN) {
            int fd = accept4(ls, NULL, NULL, SOCK_CLOEXEC);
            if (fd >= 0) {
                if (ncl < MAXCLI) { cl[ncl].fd = fd; cl[ncl].n = 0; ncl++; }
                else close(fd);
            }
        }
    }
    return 0;
}
