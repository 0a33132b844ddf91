/* Stands in for connector.dll, the e-invoice provider's upload client (003 Connector.vb):
 * connect / sendDocument / getLastError / disconnect. Instead of uploading, sendDocument delivers
 * the document record (record.txt) and copies of its files into a folder of its own under the
 * local outbox: the folder named by the setting CONNECTOR_OUTBOX (environment), else
 * /tmp/connector-outbox. Backslashes in the record's paths are read as slashes, as Mono's
 * MONO_IOMAP=all does. sendDocument returns 0 on success. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <errno.h>
#include <sys/stat.h>
#include <unistd.h>

/* Capture.Connector.TDocRecord as marshalled: strings as ANSI char*, Date as an OLE date. */
typedef struct {
    const char *ReceiverTIN, *ReceiverName, *ReceiverEMail, *DocReference, *DocTitle;
    double DocDate, DocAmount01, DocVatAmount01;
    const char *DocSignature, *DocATXTFileName, *DocBTXTFileName, *DocPrintFileName, *DocDataFileName;
} TDocRecord;

#define MAXCONN 16
static struct { int used; char tin[64], user[128], error[512]; } conns[MAXCONN];
static char noconn_error[512];

static const char *str(const char *s) { return s ? s : ""; }

static char *errslot(int c) { return (c > 0 && c <= MAXCONN && conns[c - 1].used) ? conns[c - 1].error : noconn_error; }

static void unix_path(const char *in, char *out, size_t n) {
    snprintf(out, n, "%s", in);
    for (char *p = out; *p; p++) if (*p == '\\') *p = '/';
}

static int mkdirs(const char *dir) {
    char tmp[1024];
    snprintf(tmp, sizeof tmp, "%s", dir);
    for (char *p = tmp + 1; *p; p++)
        if (*p == '/') { *p = 0; if (mkdir(tmp, 0777) && errno != EEXIST) return -1; *p = '/'; }
    return (mkdir(tmp, 0777) && errno != EEXIST) ? -1 : 0;
}

static const char *outbox(void) {
    const char *o = getenv("CONNECTOR_OUTBOX");
    return (o && *o) ? o : "/tmp/connector-outbox";
}

static int copy_file(const char *winpath, const char *dir, char *err, size_t n) {
    char src[1024], dst[2048];
    unix_path(winpath, src, sizeof src);
    const char *base = strrchr(src, '/');
    snprintf(dst, sizeof dst, "%s/%s", dir, base ? base + 1 : src);
    FILE *in = fopen(src, "rb");
    if (!in) { snprintf(err, n, "cannot read %s: %s", winpath, strerror(errno)); return -1; }
    FILE *out = fopen(dst, "wb");
    if (!out) { fclose(in); snprintf(err, n, "cannot write %s: %s", dst, strerror(errno)); return -1; }
    char buf[65536];
    size_t k;
    while ((k = fread(buf, 1, sizeof buf, in)) > 0) fwrite(buf, 1, k, out);
    fclose(in);
    return fclose(out) ? -1 : 0;
}

int connect(const char *signsRootPath, const char *userName, const char *password, const char *tin) {
    (void)signsRootPath; (void)password;
    if (!tin || !*tin) { snprintf(noconn_error, sizeof noconn_error, "no TIN given"); return 0; }
    if (mkdirs(outbox())) { snprintf(noconn_error, sizeof noconn_error, "cannot open outbox %s: %s", outbox(), strerror(errno)); return 0; }
    for (int i = 0; i < MAXCONN; i++)
        if (!conns[i].used) {
            conns[i].used = 1;
            snprintf(conns[i].tin, sizeof conns[i].tin, "%s", tin);
            snprintf(conns[i].user, sizeof conns[i].user, "%s", str(userName));
            conns[i].error[0] = 0;
            return i + 1;
        }
    snprintf(noconn_error, sizeof noconn_error, "too many connections");
    return 0;
}

void disconnect(int connection) {
    if (connection > 0 && connection <= MAXCONN) conns[connection - 1].used = 0;
}

/* The caller (Mono's marshaller) frees the returned string. */
char *getLastError(int connection) { return strdup(errslot(connection)); }

int sendDocument(int connection, TDocRecord *rec) {
    char *err = errslot(connection);
    if (err == noconn_error) { snprintf(err, 512, "not connected"); return 1; }
    const char *files[] = { rec->DocATXTFileName, rec->DocBTXTFileName, rec->DocPrintFileName, rec->DocDataFileName };
    char ref[128], dir[1400], path[1500], amount[2][64];
    /* Nothing is delivered unless every named file can be read. */
    for (int i = 0; i < 4; i++)
        if (files[i] && *files[i]) {
            unix_path(files[i], path, sizeof path);
            if (access(path, R_OK)) { snprintf(err, 512, "cannot read %s: %s", files[i], strerror(errno)); return 1; }
        }
    snprintf(ref, sizeof ref, "%s", str(rec->DocReference));
    for (char *p = ref; *p; p++) if (*p == '/' || *p == '\\' || *p == ' ') *p = '_';
    time_t now = time(NULL);
    char stamp[32];
    strftime(stamp, sizeof stamp, "%Y%m%d%H%M%S", localtime(&now));
    for (int n = 0;; n++) {
        snprintf(dir, sizeof dir, "%s/%s_%s_%s_%d", outbox(), conns[connection - 1].tin, ref, stamp, n);
        if (mkdir(dir, 0777) == 0) break;
        if (errno != EEXIST) { snprintf(err, 512, "cannot create %s: %s", dir, strerror(errno)); return 1; }
    }
    for (int i = 0; i < 4; i++)
        if (files[i] && *files[i] && copy_file(files[i], dir, err, 512)) return 1;
    /* The OLE date counts days from 1899-12-30. */
    time_t d = (time_t)((rec->DocDate - 25569.0) * 86400.0);
    char date[16];
    strftime(date, sizeof date, "%Y-%m-%d", gmtime(&d));
    /* Amounts with a decimal point, whatever the process's locale. */
    snprintf(amount[0], sizeof amount[0], "%.2f", rec->DocAmount01);
    snprintf(amount[1], sizeof amount[1], "%.2f", rec->DocVatAmount01);
    for (int i = 0; i < 2; i++) for (char *p = amount[i]; *p; p++) if (*p == ',') *p = '.';
    snprintf(path, sizeof path, "%s/record.txt", dir);
    FILE *f = fopen(path, "w");
    if (!f) { snprintf(err, 512, "cannot write %s: %s", path, strerror(errno)); return 1; }
    fprintf(f, "SenderTIN=%s\nUserName=%s\nReceiverTIN=%s\nReceiverName=%s\nReceiverEMail=%s\n"
               "DocReference=%s\nDocTitle=%s\nDocDate=%s\nDocAmount01=%s\nDocVatAmount01=%s\n"
               "DocSignature=%s\nDocATXTFileName=%s\nDocBTXTFileName=%s\nDocPrintFileName=%s\nDocDataFileName=%s\n",
            conns[connection - 1].tin, conns[connection - 1].user, str(rec->ReceiverTIN), str(rec->ReceiverName),
            str(rec->ReceiverEMail), str(rec->DocReference), str(rec->DocTitle), date, amount[0],
            amount[1], str(rec->DocSignature), str(rec->DocATXTFileName), str(rec->DocBTXTFileName),
            str(rec->DocPrintFileName), str(rec->DocDataFileName));
    fclose(f);
    err[0] = 0;
    return 0;
}
