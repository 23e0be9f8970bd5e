/* Stands in for ocrtools.dll, the OCR engine (a Windows DLL) that the OCR service calls through
 * Declare. Only what OCRDocument calls: OCR_Init, OCR_LoadA, OCR_MakeSearchable, OCR_SaveA and
 * OCR_Delete, with integer handles into a small table. The OCR itself is handed on to Debian's
 * ocrmypdf (with tesseract-ocr-eng). Failures return negative values (sign bit set). */
#include <spawn.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/wait.h>
#include <unistd.h>

extern char **environ;

/* OcrCommon's PXO_Options: the three string addresses are pointer-sized. */
typedef struct {
    int lang;
    int RegionMode;
    intptr_t whiteList;
    intptr_t blackList;
    intptr_t DataPath;
    int ImageFlags;
    int raster_dpi;
    int accMode;
} PXO_Options;

enum { DS_OK = 0, DS_BADHANDLE = -1, DS_NOFILE = -2, DS_OCRFAILED = -3, DS_NOOUTPUT = -4, DS_WRITE = -5 };

/* PXO_Language, in its order, as tesseract's language codes. */
static const char *langs[] = { "eng", "fra", "deu", "ukr", "rus", "chi_sim", "chi_tra", "swe", "ind", "slv",
    "srp", "tgl", "tur", "hun", "fin", "ita", "nld", "nor", "jpn", "vie", "spa", "slk", "kor", "ell", "por",
    "bul", "lav", "lit", "pol", "dan", "ces", "cat", "ron" };

typedef struct { int used; char *in; char *out; } Doc;
static Doc *docs;
static int ndocs;

static Doc *get(int h) { return (h > 0 && h <= ndocs && docs[h - 1].used) ? &docs[h - 1] : NULL; }

static void clear_out(Doc *d) {
    if (d->out) { unlink(d->out); free(d->out); d->out = NULL; }
}

int OCR_Init(int *doc, const char *key, const char *devCode) {
    int i;
    (void)key; (void)devCode;
    for (i = 0; i < ndocs && docs[i].used; i++) {}
    if (i == ndocs) {
        Doc *grown = realloc(docs, (ndocs + 16) * sizeof(Doc));
        if (!grown) return DS_BADHANDLE;
        memset(grown + ndocs, 0, 16 * sizeof(Doc));
        docs = grown;
        ndocs += 16;
    }
    docs[i].used = 1;
    *doc = i + 1;
    return DS_OK;
}

int OCR_LoadA(int doc, const char *file) {
    Doc *d = get(doc);
    if (!d) return DS_BADHANDLE;
    if (!file || access(file, R_OK) != 0) return DS_NOFILE;
    free(d->in);
    d->in = strdup(file);
    clear_out(d);
    return DS_OK;
}

/* pageList 0 means every page. The output goes to a temporary file that OCR_SaveA copies. */
int OCR_MakeSearchable(int doc, PXO_Options *options, int pageList) {
    Doc *d = get(doc);
    const char *tmp = getenv("TMPDIR");
    char out[4096];
    const char *argv[12];
    int n = 0, fd, status;
    pid_t pid;
    (void)pageList;
    if (!d) return DS_BADHANDLE;
    if (!d->in) return DS_NOFILE;
    clear_out(d);
    snprintf(out, sizeof out, "%s/ocrtoolsXXXXXX.pdf", tmp && *tmp ? tmp : "/tmp");
    if ((fd = mkstemps(out, 4)) < 0) return DS_WRITE;
    close(fd);
    argv[n++] = "ocrmypdf";
    argv[n++] = "-q";
    argv[n++] = "-l";
    argv[n++] = (options && options->lang >= 0 && options->lang < (int)(sizeof langs / sizeof *langs)) ? langs[options->lang] : "eng";
    argv[n++] = "--output-type";
    argv[n++] = "pdf";
    argv[n++] = "--skip-text";
    if (options && (options->ImageFlags & 1)) argv[n++] = "--rotate-pages";
    argv[n++] = d->in;
    argv[n++] = out;
    argv[n] = NULL;
    if (posix_spawnp(&pid, "ocrmypdf", NULL, NULL, (char *const *)argv, environ) != 0
        || waitpid(pid, &status, 0) != pid || !WIFEXITED(status) || WEXITSTATUS(status) != 0) {
        unlink(out);
        return DS_OCRFAILED;
    }
    d->out = strdup(out);
    return DS_OK;
}

int OCR_SaveA(int doc, const char *file) {
    Doc *d = get(doc);
    char buf[65536];
    size_t k;
    int ok = 1;
    FILE *src, *dst;
    if (!d) return DS_BADHANDLE;
    if (!d->out || !(src = fopen(d->out, "rb"))) return DS_NOOUTPUT;
    if (!file || !(dst = fopen(file, "wb"))) { fclose(src); return DS_WRITE; }
    while ((k = fread(buf, 1, sizeof buf, src)) > 0)
        if (fwrite(buf, 1, k, dst) != k) { ok = 0; break; }
    fclose(src);
    if (fclose(dst) != 0) ok = 0;
    if (!ok) { unlink(file); return DS_WRITE; }
    return DS_OK;
}

int OCR_Delete(int *doc) {
    Doc *d = get(*doc);
    if (!d) return DS_BADHANDLE;
    clear_out(d);
    free(d->in);
    d->in = NULL;
    d->used = 0;
    *doc = 0;
    return DS_OK;
}
