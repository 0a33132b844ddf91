/* Stand-in for DocMsign.DLL, the driver of the fiscal electronic signature device (ΕΑΦΔΣΣ) that
   005's ESDC module declares. Only the calls the signer makes are here.
   The device is a folder under the base folder the signer passes: <base>/<SERIAL>/device.ini
   says how the device is connected (conn=COM<n>, conn=TCP <address> or conn=PROXY <address>)
   and holds what the device keeps: the last Z number, the signature counters, the day's device
   and receipt totals, the receipt header. Selecting finds the device on the given connection;
   the Z report closes the day into <base>/<SERIAL>/<YYYYMMDD>/; device.log records each job.
   Calls with AnsiBStr outputs (serial, status, signing, invoice data, error texts) can't be
   made by Mono; they are here with the same layout (a BSTR: 4-byte length before the text). */
#define _GNU_SOURCE
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <stdint.h>
#include <time.h>
#include <dirent.h>
#include <iconv.h>
#include <sys/stat.h>
#include <arpa/inet.h>

enum { E_PARAM = 1, E_BASE = 2, E_NODEV = 3, E_DATA = 4, E_NOSEL = 5, E_SERIAL = 7, E_FILE = 8, E_ZFILES = 10 };
static const char *ERR[][2] = {
    {"OK", "OK"},
    {"Invalid connection parameters", "Μη έγκυρες παράμετροι σύνδεσης"},
    {"The base folder does not exist", "Ο φάκελος αρχείων της συσκευής δεν υπάρχει"},
    {"No device answers on this connection", "Δεν αποκρίνεται συσκευή σε αυτή τη σύνδεση"},
    {"Invalid data field", "Μη έγκυρο πεδίο δεδομένων"},
    {"No device selected", "Δεν έχει επιλεγεί συσκευή"},
    {"", ""},
    {"The device on this connection has another serial number", "Η συσκευή σε αυτή τη σύνδεση έχει άλλον σειριακό αριθμό"},
    {"A device file can't be read or written", "Αδυναμία ανάγνωσης ή εγγραφής αρχείου της συσκευής"},
    {"", ""},
    {"The files of the last Z report are missing", "Λείπουν τα αρχεία της τελευταίας αναφοράς Ζ"}};

typedef struct {
    char conn[96], last[160], zfile[1024], header[6][100];
    long z, total, daily, rcount;
    long vat[6], rtot, rvat; /* amounts in cents */
} DEV;

static DEV dev;
static int selected, lang, debug_on, progress_on, errors_ui, checkz = 1;
static char devdir[1024], serial[32], backup[1024];

static void trace(const char *what) { if (debug_on || progress_on) fprintf(stderr, "DocMsign: %s\n", what); }

static short fail(short code)
{
    if (errors_ui && code > 0 && code <= E_ZFILES) fprintf(stderr, "DocMsign: %d %s\n", code, ERR[code][lang == 1]);
    return code;
}

/* Windows paths from the signer: backslashes become slashes, no trailing slash. */
static void fixpath(char *out, const char *in, size_t n)
{
    snprintf(out, n, "%s", in ? in : "");
    for (char *p = out; *p; p++) if (*p == '\\') *p = '/';
    size_t l = strlen(out);
    while (l > 1 && out[l - 1] == '/') out[--l] = 0;
}

/* Amounts as the signer sends them ("-12.50": a dot and two decimals, whatever the locale), kept in cents. */
static int amount(const char *s, long *v)
{
    while (*s == ' ') s++;
    const char *p = s + (*s == '-');
    size_t d = strspn(p, "0123456789");
    if (!d || p[d] != '.' || strspn(p + d + 1, "0123456789") != 2 || p[d + 3]) return 0;
    *v = (atol(p) * 100 + atol(p + d + 1)) * (*s == '-' ? -1 : 1);
    return 1;
}

static const char *money(long v)
{
    static char s[4][32];
    static int i;
    i = (i + 1) % 4;
    snprintf(s[i], sizeof s[i], "%s%ld.%02ld", v < 0 ? "-" : "", labs(v) / 100, labs(v) % 100);
    return s[i];
}

static int load(const char *dir, DEV *d)
{
    char path[1100], line[1200];
    snprintf(path, sizeof path, "%s/device.ini", dir);
    FILE *f = fopen(path, "r");
    if (!f) return 0;
    memset(d, 0, sizeof *d);
    while (fgets(line, sizeof line, f)) {
        line[strcspn(line, "\r\n")] = 0;
        char *v = strchr(line, '=');
        if (!v) continue;
        *v++ = 0;
        if (!strcmp(line, "conn")) snprintf(d->conn, sizeof d->conn, "%s", v);
        else if (!strcmp(line, "last")) snprintf(d->last, sizeof d->last, "%s", v);
        else if (!strcmp(line, "zfile")) snprintf(d->zfile, sizeof d->zfile, "%s", v);
        else if (!strcmp(line, "z")) d->z = atol(v);
        else if (!strcmp(line, "total")) d->total = atol(v);
        else if (!strcmp(line, "daily")) d->daily = atol(v);
        else if (!strcmp(line, "receipts")) d->rcount = atol(v);
        else if (!strcmp(line, "receipts_total")) amount(v, &d->rtot);
        else if (!strcmp(line, "receipts_vat")) amount(v, &d->rvat);
        else if (!strncmp(line, "vat", 3) && line[3] >= 'A' && line[3] <= 'F' && !line[4]) amount(v, &d->vat[line[3] - 'A']);
        else if (!strncmp(line, "header", 6) && line[6] >= '1' && line[6] <= '6' && !line[7])
            snprintf(d->header[line[6] - '1'], 100, "%s", v);
    }
    fclose(f);
    return 1;
}

static int save(void)
{
    char path[1100];
    snprintf(path, sizeof path, "%s/device.ini", devdir);
    FILE *f = fopen(path, "w");
    if (!f) return 0;
    fprintf(f, "conn=%s\nz=%ld\ntotal=%ld\ndaily=%ld\nlast=%s\nzfile=%s\n", dev.conn, dev.z, dev.total, dev.daily, dev.last, dev.zfile);
    for (int i = 0; i < 6; i++) fprintf(f, "vat%c=%s\n", 'A' + i, money(dev.vat[i]));
    fprintf(f, "receipts=%ld\nreceipts_total=%s\nreceipts_vat=%s\n", dev.rcount, money(dev.rtot), money(dev.rvat));
    for (int i = 0; i < 6; i++) fprintf(f, "header%d=%s\n", i + 1, dev.header[i]);
    return fclose(f) == 0;
}

static void journal(const char *what)
{
    char path[1100], ts[32];
    time_t t = time(NULL);
    strftime(ts, sizeof ts, "%Y-%m-%d %H:%M:%S", localtime(&t));
    snprintf(path, sizeof path, "%s/device.log", devdir);
    FILE *f = fopen(path, "a");
    if (f) { fprintf(f, "%s %s\n", ts, what); fclose(f); }
    trace(what);
}

/* Writes a file of the device, and its copy under the backup folder when one is set. Text in
   Greek goes out in code page 1253, as the device's files are read. */
static int put(const char *dir, const char *name, const char *data, size_t n, int greek)
{
    char path[2100], conv[8192];
    if (greek) {
        iconv_t cd = iconv_open("CP1253", "UTF-8");
        char *in = (char *)data, *out = conv;
        size_t il = n, ol = sizeof conv;
        iconv(cd, &in, &il, &out, &ol);
        iconv_close(cd);
        data = conv; n = sizeof conv - ol;
    }
    for (int copy = 0; copy < 2; copy++) {
        if (copy && !*backup) break;
        if (copy) snprintf(path, sizeof path, "%s/%s", backup, dir + strlen(devdir) - strlen(serial));
        else snprintf(path, sizeof path, "%s", dir);
        char mk[2100];
        for (char *p = strcpy(mk, path) + 1; (p = strchr(p, '/')); *p++ = '/') { *p = 0; mkdir(mk, 0777); }
        mkdir(path, 0777);
        strcat(path, "/"); strcat(path, name);
        FILE *f = fopen(path, "wb");
        if (!f || fwrite(data, 1, n, f) != n || fclose(f)) return 0;
    }
    return 1;
}


static short select_device(const char *sn, int type, const char *ip, const char *bdir, int port)
{
    char base[1024], want[96], dir[1400], msg[256];
    struct stat st;
    struct in_addr a;
    int wild = !sn || !sn[strspn(sn, "*")], other = 0;
    selected = 0;
    fixpath(base, bdir, sizeof base);
    if (!*base || stat(base, &st) || !S_ISDIR(st.st_mode)) return fail(E_BASE);
    if (type == 1 && port >= 1 && port <= 9) snprintf(want, sizeof want, "COM%d", port);
    else if ((type == 2 || type == 3) && ip && inet_pton(AF_INET, ip, &a) == 1)
        snprintf(want, sizeof want, "%s %s", type == 2 ? "TCP" : "PROXY", ip);
    else return fail(E_PARAM);
    DIR *d = opendir(base);
    struct dirent *e;
    while (d && (e = readdir(d))) {
        snprintf(dir, sizeof dir, "%s/%s", base, e->d_name);
        if (e->d_name[0] == '.' || strlen(e->d_name) >= sizeof serial || !load(dir, &dev) || strcasecmp(dev.conn, want)) continue;
        if (!wild && strcmp(sn, e->d_name)) { other = 1; continue; }
        snprintf(devdir, sizeof devdir, "%s", dir);
        snprintf(serial, sizeof serial, "%s", e->d_name);
        selected = 1;
        break;
    }
    if (d) closedir(d);
    if (!selected) return fail(other ? E_SERIAL : E_NODEV);
    if (checkz && dev.z > 0 && stat(dev.zfile, &st)) { selected = 0; return fail(E_ZFILES); }
    snprintf(msg, sizeof msg, "SELECT %s", want);
    journal(msg);
    return 0;
}

short GIP_FSL_SelectDevice(const char *sn, unsigned char type, const char *ip, const char *bdir, unsigned char port)
{
    return select_device(sn, type, ip, bdir, port);
}

short GIPSD(const char *sn, unsigned char type, const char *ip, const char *bdir, unsigned char port, unsigned char idd)
{
    (void)idd;
    return select_device(sn, type, ip, bdir, port);
}

short CVB_FSL_ReleaseDevice(void)
{
    if (!selected) return fail(E_NOSEL);
    journal("RELEASE");
    selected = 0;
    return 0;
}

short CVB_FSL_IssueZreport(void)
{
    char day[1200], name[64], ymd[16], when[32], text[4096], line[256];
    if (!selected) return fail(E_NOSEL);
    time_t t = time(NULL);
    struct tm *tm = localtime(&t);
    strftime(ymd, sizeof ymd, "%Y%m%d", tm);
    strftime(when, sizeof when, "%d/%m/%Y %H:%M", tm);
    long z = dev.z + 1;
    int g = lang == 1;
    text[0] = 0;
    for (int i = 0; i < 6; i++) if (*dev.header[i]) { strcat(text, dev.header[i]); strcat(text, "\r\n"); }
    snprintf(line, sizeof line, "%s %04ld\r\n%s\r\n%s\r\n", g ? "ΑΝΑΦΟΡΑ Ζ" : "Z REPORT", z, serial, when);
    strcat(text, line);
    snprintf(line, sizeof line, "%s %ld\r\n%s %ld\r\n", g ? "Υπογραφές ημέρας" : "Signatures of the day", dev.daily,
             g ? "Υπογραφές συνολικά" : "Signatures in total", dev.total);
    strcat(text, line);
    for (int i = 0; i < 5; i++) {
        snprintf(line, sizeof line, "%s %c %s\r\n", g ? "ΦΠΑ" : "VAT", 'A' + i, money(dev.vat[i]));
        strcat(text, line);
    }
    snprintf(line, sizeof line, "%s %s\r\n%s %ld %s %s\r\n", g ? "Σύνολο ΦΠΑ" : "VAT total", money(dev.vat[5]),
             g ? "Αποδείξεις" : "Receipts", dev.rcount, money(dev.rtot), money(dev.rvat));
    strcat(text, line);
    snprintf(day, sizeof day, "%s/%s", devdir, ymd);
    snprintf(name, sizeof name, "%s%s%04ld_c.txt", serial, ymd + 2, z);
    if (!put(day, name, text, strlen(text), g)) return fail(E_FILE);
    DEV before = dev;
    dev.z = z;
    dev.daily = dev.rcount = 0;
    dev.rtot = dev.rvat = 0;
    memset(dev.vat, 0, sizeof dev.vat);
    snprintf(dev.zfile, sizeof dev.zfile, "%s/%s", day, name);
    if (!save()) { dev = before; return fail(E_FILE); }
    snprintf(line, sizeof line, "Z %ld", z);
    journal(line);
    return 0;
}

/* The device's control window: it shows the device's state in control.txt and programs the
   receipt header lines written in header.txt (up to six, 48 characters each). */
short CVB_FSL_PopupControl(void)
{
    char path[1100], line[256], text[2048];
    if (!selected) return fail(E_NOSEL);
    snprintf(path, sizeof path, "%s/header.txt", devdir);
    FILE *f = fopen(path, "r");
    if (f) {
        char h[6][100] = {{0}};
        int n = 0;
        while (n < 6 && fgets(line, sizeof line, f)) {
            line[strcspn(line, "\r\n")] = 0;
            int chars = 0;
            for (char *c = line; *c; c++) chars += (*c & 0xC0) != 0x80;
            if (chars > 48 || strlen(line) >= 100) { fclose(f); return fail(E_DATA); }
            strcpy(h[n++], line);
        }
        fclose(f);
        if (memcmp(h, dev.header, sizeof h)) {
            memcpy(dev.header, h, sizeof h);
            if (!save()) return fail(E_FILE);
            journal("HEADER");
        }
    }
    snprintf(text, sizeof text, "%s\r\n%s\r\nZ %ld\r\n%ld %ld\r\n", serial, dev.conn, dev.z, dev.daily, dev.total);
    for (int i = 0; i < 6; i++) { strcat(text, dev.header[i]); strcat(text, "\r\n"); }
    if (!put(devdir, "control.txt", text, strlen(text), 0)) return fail(E_FILE);
    journal("CONTROL");
    return 0;
}

short FSL_SetLanguage(int st)
{
    if (st != 0 && st != 1) return fail(E_PARAM);
    lang = st;
    return 0;
}

void VB_FSL_SetDebug(int on) { debug_on = on; }
void VB_FSL_SetProgress(int on) { progress_on = on; }
void VB_FSL_ErrorsUI(int on) { errors_ui = on; }
void VB_FSL_DisableCheckZFiles(short view) { checkz = !view; }
void FSL_SetBackup(const char *bk) { fixpath(backup, bk, sizeof backup); }

/* The day's VAT totals A to E and their total, added to what the device holds until the Z report. */
short CVB_FSL_SetDeviceTotals(const char *a, const char *b, const char *c, const char *d, const char *e, const char *tot)
{
    const char *in[6] = {a, b, c, d, e, tot};
    long v[6];
    char msg[256];
    if (!selected) return fail(E_NOSEL);
    for (int i = 0; i < 6; i++) if (!in[i] || !amount(in[i], &v[i])) return fail(E_DATA);
    for (int i = 0; i < 6; i++) dev.vat[i] += v[i];
    if (!save()) return fail(E_FILE);
    snprintf(msg, sizeof msg, "TOTALS %s %s %s %s %s %s", a, b, c, d, e, tot);
    journal(msg);
    return 0;
}

/* The totals of the receipt about to be signed, added to the day's receipts. */
short CVB_FSL_SetReceiptTotals(const char *synolo, const char *vat)
{
    long s, v;
    char msg[256];
    if (!selected) return fail(E_NOSEL);
    if (!synolo || !vat || !amount(synolo, &s) || !amount(vat, &v)) return fail(E_DATA);
    dev.rcount++;
    dev.rtot += s;
    dev.rvat += v;
    if (!save()) return fail(E_FILE);
    snprintf(msg, sizeof msg, "RECEIPT %s %s", synolo, vat);
    journal(msg);
    return 0;
}

/* ---- Calls with AnsiBStr outputs (not reachable from Mono) ---- */

static void bstr(char **out, const char *s)
{
    if (!out) return;
    size_t n = strlen(s);
    char *p = malloc(4 + n + 2);
    *(uint32_t *)p = (uint32_t)n;
    memcpy(p + 4, s, n + 1);
    p[4 + n + 1] = 0;
    *out = p + 4;
}

static void sha1hex(const unsigned char *m, size_t n, char *hex)
{
    uint32_t h[5] = {0x67452301, 0xEFCDAB89, 0x98BADCFE, 0x10325476, 0xC3D2E1F0}, w[80];
    size_t total = ((n + 8) / 64 + 1) * 64;
    unsigned char *b = calloc(total, 1);
    memcpy(b, m, n);
    b[n] = 0x80;
    for (int i = 0; i < 8; i++) b[total - 1 - i] = (unsigned char)((uint64_t)n * 8 >> (8 * i));
    for (size_t o = 0; o < total; o += 64) {
        for (int i = 0; i < 16; i++) w[i] = (uint32_t)b[o + 4 * i] << 24 | b[o + 4 * i + 1] << 16 | b[o + 4 * i + 2] << 8 | b[o + 4 * i + 3];
        for (int i = 16; i < 80; i++) { uint32_t x = w[i - 3] ^ w[i - 8] ^ w[i - 14] ^ w[i - 16]; w[i] = x << 1 | x >> 31; }
        uint32_t A = h[0], B = h[1], C = h[2], D = h[3], E = h[4];
        for (int i = 0; i < 80; i++) {
            uint32_t f = i < 20 ? (B & C) | (~B & D) : i < 40 || i >= 60 ? B ^ C ^ D : (B & C) | (B & D) | (C & D);
            uint32_t k = i < 20 ? 0x5A827999 : i < 40 ? 0x6ED9EBA1 : i < 60 ? 0x8F1BBCDC : 0xCA62C1D6;
            uint32_t t = (A << 5 | A >> 27) + f + E + k + w[i];
            E = D; D = C; C = B << 30 | B >> 2; B = A; A = t;
        }
        h[0] += A; h[1] += B; h[2] += C; h[3] += D; h[4] += E;
    }
    free(b);
    for (int i = 0; i < 5; i++) sprintf(hex + 8 * i, "%08X", h[i]);
}

short CVB_FSL_GetSerialNo(char **result)
{
    if (!selected) return fail(E_NOSEL);
    bstr(result, serial);
    return 0;
}

/* "<status> <last Z> <signatures of the day> <signatures in total> <serial>" */
short CVB_FSL_GetStat(char **result)
{
    char s[128];
    if (!selected) return fail(E_NOSEL);
    snprintf(s, sizeof s, "0 %ld %ld %ld %s", dev.z, dev.daily, dev.total, serial);
    bstr(result, s);
    return 0;
}

void VB_FSL_ErrorToString(int code, char **text, int ln)
{
    char s[256];
    snprintf(s, sizeof s, "%s", code >= 0 && code <= E_ZFILES && *ERR[code][0] ? ERR[code][lang == 1] : "?");
    if (ln >= 0 && ln < (int)sizeof s) {
        while (ln > 0 && (s[ln] & 0xC0) == 0x80) ln--;
        s[ln] = 0;
    }
    bstr(text, s);
}

/* Signs a document file: the signature "<SHA-1> <day count> <total count> <YYMMDDhhmm> <serial>"
   covers the file's contents and the counters; the file and the signature are kept as
   <base>/<SERIAL>/<YYYYMMDD>/<SERIAL><YYMMDD><Z><day count>_a.txt and _b.txt. */
short RET_FSL_SignDocument(const char *infile, char **sign, char **outpath)
{
    char in[1024], ymd[16], stamp[16], tail[96], hex[41], day[1200], stem[64], name[80], stemp[1300];
    if (!selected) return fail(E_NOSEL);
    fixpath(in, infile, sizeof in);
    FILE *f = fopen(in, "rb");
    if (!f) return fail(E_FILE);
    fseek(f, 0, SEEK_END);
    long n = ftell(f);
    rewind(f);
    unsigned char *buf = malloc(n + sizeof tail);
    size_t got = fread(buf, 1, n, f);
    fclose(f);
    time_t t = time(NULL);
    struct tm *tm = localtime(&t);
    strftime(ymd, sizeof ymd, "%Y%m%d", tm);
    strftime(stamp, sizeof stamp, "%y%m%d%H%M", tm);
    DEV before = dev;
    dev.daily++;
    dev.total++;
    snprintf(tail, sizeof tail, " %04ld %08ld %s %s", dev.daily, dev.total, stamp, serial);
    memcpy(buf + got, tail, strlen(tail));
    sha1hex(buf, got + strlen(tail), hex);
    snprintf(dev.last, sizeof dev.last, "%s%s", hex, tail);
    snprintf(day, sizeof day, "%s/%s", devdir, ymd);
    snprintf(stem, sizeof stem, "%s%s%04ld%04ld", serial, ymd + 2, dev.z + 1, dev.daily);
    snprintf(name, sizeof name, "%s_a.txt", stem);
    int ok = put(day, name, (char *)buf, got, 0);
    snprintf(name, sizeof name, "%s_b.txt", stem);
    ok = ok && put(day, name, dev.last, strlen(dev.last), 0) && save();
    free(buf);
    if (!ok) { dev = before; return fail(E_FILE); }
    journal(dev.last);
    snprintf(stemp, sizeof stemp, "%s/%s", day, stem);
    bstr(sign, dev.last);
    bstr(outpath, stemp);
    return 0;
}

short CVB_FSL_SignDocument(const char *infile, char **sign)
{
    return RET_FSL_SignDocument(infile, sign, NULL);
}

/* The invoice data of the document last signed: AFMs 12, card 19, document code 20, series and
   number 10, amounts (net A-E, VAT A-D, total) 22 with two decimals, currency 5 characters.
   Gives "<signature> - <SHA-1 of the data line>". */
short CVB_FSL_InvData(const char *f0, const char *f1, const char *f2, const char *f3, const char *f4, const char *f5,
                      const char *f6, const char *f7, const char *f8, const char *f9, const char *f10, const char *f11,
                      const char *f12, const char *f13, const char *f14, const char *f15, const char *f16, char **sign)
{
    const char *f[17] = {f0, f1, f2, f3, f4, f5, f6, f7, f8, f9, f10, f11, f12, f13, f14, f15, f16};
    static const size_t max[17] = {12, 12, 19, 20, 10, 10, 22, 22, 22, 22, 22, 22, 22, 22, 22, 22, 5};
    char data[1024] = "", hex[41], out[256];
    long v;
    if (!selected) return fail(E_NOSEL);
    for (int i = 0; i < 17; i++) {
        if (!f[i] || (strlen(f[i]) > max[i] && !(i == 3 && strchr(f[i], '#'))) || (i >= 6 && i <= 15 && !amount(f[i], &v)))
            return fail(E_DATA);
        strcat(data, f[i]);
        strcat(data, ";");
    }
    sha1hex((const unsigned char *)data, strlen(data), hex);
    snprintf(out, sizeof out, "%s - %s", dev.last, hex);
    journal(data);
    bstr(sign, out);
    return 0;
}
