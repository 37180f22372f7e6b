/* Command-line entry to the avifil32 stand-in (../avifil32.c), written for the DVX project: it opens an
 * AviSynth script exactly as AVIFileOpen does there and prints the clip as what ffmpeg needs to render
 * all of it, for the VirtualDubMod stand-in (stubs/programs/VirtualDubMod.exe), which builds it when
 * needed. It lies in its own folder so that the Makefile's libX.so rule passes it over.
 * Output, one "key=value" a line: input (ffmpeg input), width, height, rate (num/den), frames, fields
 * (1 after SeparateFields: the units below are fields), vf_pre and vf_post (ffmpeg filters before and after
 * the field split, each followed by ','), then "range=first count" for each run of source units the clip
 * is made of, in clip order. Exit code 1 when the script can't be opened (the reason goes to stderr). */
#include "../avifil32.c"

int main(int argc, char **argv)
{
    void *f;
    if (argc != 2) { fprintf(stderr, "usage: avs2ffmpeg script.avs\n"); return 2; }
    if (AVIFileOpenA(&f, argv[1], 0, NULL)) return 1;
    const Clip *c = &((Avs *)f)->c;
    printf("input=%s\nwidth=%d\nheight=%d\nrate=%lld/%lld\nframes=%lld\nfields=%d\n", c->in, c->w, c->h, c->num, c->den,
           frames(c), c->fields);
    printf("vf_pre=%.*s\nvf_post=%s\n", c->fieldpos, c->vf, c->vf + c->fieldpos);
    for (int i = 0; i < c->n; i++) printf("range=%lld %lld\n", c->seg[i].start, c->seg[i].count);
    release(f);
    return 0;
}
