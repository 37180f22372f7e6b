/* Stand-in for the Windows DLL winmm.dll, written for the DVX project (built as libwinmm.so). Only
 * mmioStringToFOURCC, which VFW.GetCodecHandle (DVX/src/VFW.vb) uses to build codec FOURCCs. */
#include <ctype.h>

#define MMIO_TOUPPER 0x10

/* Packs up to four characters, first one in the low byte, padding with spaces. */
unsigned mmioStringToFOURCC(const char *sz, unsigned flags)
{
    unsigned fcc = 0;
    for (int i = 0; i < 4; i++) {
        unsigned char c = sz && *sz ? (unsigned char)*sz++ : ' ';
        if (flags & MMIO_TOUPPER) c = (unsigned char)toupper(c);
        fcc |= (unsigned)c << (8 * i);
    }
    return fcc;
}
unsigned mmioStringToFOURCCA(const char *sz, unsigned flags) { return mmioStringToFOURCC(sz, flags); }
