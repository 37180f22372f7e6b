/* Stand-in for the Windows DLL msvfw32.dll, written for the DVX project (built as libmsvfw32.so). The
 * Video for Windows codec calls of DVX/src/VFW.vb: a codec counts as installed when its FOURCC is
 * named in the environment variable DVX_VFW_CODECS (space separated, e.g. "XVID DIVX", any case). Such a
 * codec has no settings window; its state is a block of bytes kept per open handle. */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define ICM_GETSTATE 0x5000
#define ICM_SETSTATE 0x5001
#define ICM_CONFIGURE 0x500A
#define ICERR_OK 0
#define ICERR_UNSUPPORTED (-1)
#define ICERR_BADHANDLE (-8)
#define DEFAULT_STATE_SIZE 16 /* a fresh instance has this many zero bytes of state */

static struct { unsigned fcc; int size; unsigned char *state; } ic[64]; /* handle = index + 1; fcc 0 = free */

static unsigned upper(unsigned fcc)
{
    for (int i = 0; i < 32; i += 8) fcc = (fcc & ~(0xFFu << i)) | ((unsigned)toupper((fcc >> i) & 0xFF) << i);
    return fcc;
}

static int listed(unsigned fcc)
{
    const char *env = getenv("DVX_VFW_CODECS");
    while (env && *env) {
        while (*env == ' ') env++;
        unsigned f = 0;
        int n = 0;
        for (; env[n] && env[n] != ' '; n++) if (n < 4) f |= (unsigned)toupper((unsigned char)env[n]) << (8 * n);
        for (int i = n; i < 4; i++) f |= (unsigned)' ' << (8 * i);
        if (n && n <= 4 && f == upper(fcc)) return 1;
        env += n;
    }
    return 0;
}

/* fccType must be "vidc" (video compressor, any case). Returns 0 when the codec is not installed. */
intptr_t ICOpen(unsigned fccType, unsigned fccHandler, unsigned mode)
{
    (void)mode;
    if (upper(fccType) != 0x43444956 || !listed(fccHandler)) return 0;
    for (int i = 0; i < 64; i++)
        if (!ic[i].fcc) {
            ic[i].state = calloc(1, DEFAULT_STATE_SIZE);
            if (!ic[i].state) return 0;
            ic[i].fcc = upper(fccHandler);
            ic[i].size = DEFAULT_STATE_SIZE;
            return i + 1;
        }
    return 0;
}

static int valid(int hic) { return hic >= 1 && hic <= 64 && ic[hic - 1].fcc; }

int ICClose(int hic)
{
    if (!valid(hic)) return ICERR_BADHANDLE;
    free(ic[hic - 1].state);
    memset(&ic[hic - 1], 0, sizeof ic[0]);
    return ICERR_OK;
}

/* dw1 comes as an IntPtr or as a 32-bit Integer (whose upper half is not defined), so only its low 32 bits
 * decide whether it is null; dw2 is always a 32-bit Integer. */
intptr_t ICSendMessage(int hic, unsigned msg, intptr_t dw1, intptr_t dw2)
{
    if (!valid(hic)) return ICERR_BADHANDLE;
    int size = (int)(int32_t)dw2, isnull = (uint32_t)dw1 == 0;
    typeof(ic[0]) *c = &ic[hic - 1];
    switch (msg) {
    case ICM_GETSTATE:
        if (isnull) return c->size;
        if (size > 0) memcpy((void *)dw1, c->state, (size_t)(size < c->size ? size : c->size));
        return ICERR_OK;
    case ICM_SETSTATE: {
        if (isnull || size <= 0) { isnull = 1; size = DEFAULT_STATE_SIZE; } /* null: back to the default state */
        unsigned char *s = calloc(1, (size_t)size);
        if (!s) return 0;
        if (!isnull) memcpy(s, (void *)dw1, (size_t)size);
        free(c->state);
        c->state = s;
        c->size = size;
        return isnull ? 0 : size;
    }
    case ICM_CONFIGURE:
        if ((int32_t)dw1 == -1) return ICERR_UNSUPPORTED; /* ICMF_CONFIGURE_QUERY: no settings window */
        {
            const char *path = getenv("DVX_STUB_LOG");
            FILE *f = path && *path ? fopen(path, "a") : NULL;
            if (f) { fprintf(f, "msvfw32: ICM_CONFIGURE %.4s: the codec has no settings window\n", (char *)&c->fcc); fclose(f); }
        }
        return ICERR_OK;
    }
    return ICERR_UNSUPPORTED;
}
