/* Stand-in for rapidsign.dll, whose one call the signer makes (ESDC.SignDocumentCYP) selects the
   fiscal signature device. It selects through the DocMsign stand-in beside it (libdocmsign.so),
   which holds the selected device for the DocMsign calls that follow. */
#define _GNU_SOURCE
#include <stdio.h>
#include <string.h>
#include <dlfcn.h>

short CVB_FSL_SelectDevice(const char *sn, unsigned char type, const char *ip, const char *bdir, unsigned char port)
{
    Dl_info me;
    char path[4096];
    if (!dladdr((void *)CVB_FSL_SelectDevice, &me)) return 3;
    snprintf(path, sizeof path, "%s", me.dli_fname);
    char *slash = strrchr(path, '/');
    snprintf(slash ? slash + 1 : path, sizeof path - (slash ? slash + 1 - path : 0), "libdocmsign.so");
    void *docmsign = dlopen(path, RTLD_NOW);
    short (*sel)(const char *, unsigned char, const char *, const char *, unsigned char) =
        docmsign ? (short (*)(const char *, unsigned char, const char *, const char *, unsigned char))dlsym(docmsign, "GIP_FSL_SelectDevice") : NULL;
    return sel ? sel(sn, type, ip, bdir, port) : 3;
}
