/* Stand-in for the Windows DLL avifil32.dll together with AviSynth's script handler, written for the DVX
 * project (built as libavifil32.so). It serves the AVIFile API calls of DVX/src/AVIFile.vb for the .avs
 * scripts DVX writes (Global.WriteAVSScripts, PreviewForm, CompTest): the clip of the script's source call
 * (MPEG2Source over the files a .d2v lists, AVISource, DirectShowSource) is measured by ffprobe, the calls
 * Crop, *Resize, Trim (also spliced with +), SeparateFields, SelectEven/Odd, SelectRangeEvery, Decimate and
 * AssumeFPS change its size, frame list and rate, AutoCrop(...) writes AutoCrop.log beside the script from
 * ffmpeg's cropdetect, Info() has the frames show the clip's frame number, time, size and rate (those of
 * the finished clip), and frames are decoded by ffmpeg into packed bottom-up 24-bit DIBs. Other calls
 * (filters, audio, plugin loading) leave the picture geometry alone and are passed over. A script that
 * fails opens, as with AviSynth, as a clip showing the error message. Any other file opens as a plain
 * video source. */
#define _GNU_SOURCE
#include <ctype.h>
#include <errno.h>
#include <fcntl.h>
#include <pthread.h>
#include <spawn.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <strings.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <unistd.h>

extern char **environ;

#define AVIERR(e) ((int)(0x80044000u + (e))) /* MAKE_AVIERROR */
enum { BADFORMAT = 102, MEMORY = 103, BADHANDLE = 108, FILEOPEN = 111, NODATA = 115 };

typedef struct { long long start, count; } Seg;
typedef struct { int str; double n; char s[1024]; } Val;
typedef struct { int n; struct { char name[32]; Val v; } v[32]; } Vars; /* the script's string and number variables */
typedef struct {
    char in[8192];        /* ffmpeg input: a file, or concat:a|b for the files of a .d2v */
    char dir[4096];       /* folder of the script, ending in '/' */
    int w, h;             /* size of the clip so far */
    long long num, den;   /* its frame rate */
    long long snum, sden; /* frame rate of the source, to find a source frame by its time */
    double start;         /* start time of the source's video stream */
    int fields, fieldpos; /* after SeparateFields a unit is a field; the field filter goes at vf[fieldpos] */
    int info;             /* Info() was called */
    char vf[4096];        /* ffmpeg filters of Crop and *Resize, each followed by ',' */
    Seg *seg;             /* the source units (frames or fields) making up the clip, in order */
    int n, cap;
    Vars *vars;           /* shared by all copies of the clip */
} Clip;

typedef struct { int refs; Clip c; char error[512]; } Avs; /* error: the message of a script that failed */
typedef struct { Avs *a; int w, h, topdown; unsigned char *dib; } GetFrame;

static __thread char lasterr[512]; /* the last message, for the error clip */
static void err(const char *what, const char *detail)
{
    snprintf(lasterr, sizeof lasterr, "%.200s%.300s", what, detail ? detail : "");
    fprintf(stderr, "avifil32: %s\n", lasterr);
}

/* Runs argv, returns what it writes to fd (1 or 2) as a NUL-terminated malloc'd buffer; the other output
 * goes to /dev/null. */
static char *run(char *const argv[], int fd, size_t *len)
{
    int p[2], ok;
    pid_t pid;
    size_t n = 0, cap = 1 << 16;
    char *buf = malloc(cap);
    posix_spawn_file_actions_t fa;
    if (!buf || pipe2(p, O_CLOEXEC)) { free(buf); return NULL; }
    posix_spawn_file_actions_init(&fa);
    posix_spawn_file_actions_addopen(&fa, 0, "/dev/null", O_RDONLY, 0);
    posix_spawn_file_actions_addopen(&fa, 3 - fd, "/dev/null", O_WRONLY, 0);
    posix_spawn_file_actions_adddup2(&fa, p[1], fd);
    ok = posix_spawnp(&pid, argv[0], &fa, NULL, argv, environ) == 0;
    posix_spawn_file_actions_destroy(&fa);
    close(p[1]);
    while (ok) {
        if (cap - n < 4096) { char *b = realloc(buf, cap *= 2); if (!b) break; buf = b; }
        ssize_t r = read(p[0], buf + n, cap - n - 1);
        if (r < 0 && errno == EINTR) continue;
        if (r <= 0) break;
        n += (size_t)r;
    }
    close(p[0]);
    while (ok && waitpid(pid, NULL, 0) < 0 && errno == EINTR) ;
    buf[n] = 0;
    *len = n;
    if (!ok) err("cannot run ", argv[0]);
    return buf;
}

static char *readfile(const char *path)
{
    FILE *f = fopen(path, "rb");
    char *s = NULL;
    long n;
    struct stat st;
    if (f && !fstat(fileno(f), &st) && S_ISREG(st.st_mode) && !fseek(f, 0, SEEK_END) && (n = ftell(f)) >= 0 && !fseek(f, 0, SEEK_SET) && (s = malloc((size_t)n + 1))) s[fread(s, 1, (size_t)n, f)] = 0;
    if (f) fclose(f);
    return s;
}

/* Windows path from a script or .d2v to a path here: "\" -> "/", a drive letter dropped when the path
 * only exists without it, relative paths taken from dir. */
static void fixpath(char *out, size_t size, const char *in, const char *dir)
{
    char p[4096];
    int i = 0;
    for (; in[i] && i < (int)sizeof p - 1; i++) p[i] = in[i] == '\\' ? '/' : in[i];
    p[i] = 0;
    char *s = p;
    if (isalpha((unsigned char)p[0]) && p[1] == ':' && p[2] == '/' && access(p, F_OK)) s = p + 2;
    snprintf(out, size, "%s%s", s[0] == '/' ? "" : dir, s);
}

static char *trim(char *s)
{
    while (isspace((unsigned char)*s)) s++;
    char *e = s + strlen(s);
    while (e > s && isspace((unsigned char)e[-1])) *--e = 0;
    return s;
}

static long long gcd(long long a, long long b) { return b ? gcd(b, a % b) : a; }
static void setrate(long long *num, long long *den, long long n, long long d)
{
    long long g = gcd(n < 0 ? -n : n, d);
    if (n > 0 && d > 0) *num = n / g, *den = d / g;
}

/* ---- the clip's list of source units ---- */
static void add(Clip *c, long long start, long long count)
{
    if (count <= 0) return;
    if (c->n && c->seg[c->n - 1].start + c->seg[c->n - 1].count == start) { c->seg[c->n - 1].count += count; return; }
    if (c->n == c->cap) { Seg *s = realloc(c->seg, sizeof *s * (size_t)(c->cap = c->cap * 2 + 16)); if (!s) return; c->seg = s; }
    c->seg[c->n++] = (Seg){start, count};
}

static long long frames(const Clip *c)
{
    long long n = 0;
    for (int i = 0; i < c->n; i++) n += c->seg[i].count;
    return n;
}

/* Keeps, of every block of `every` units, the `len` units from `off` on; every = huge keeps one range. */
static void keep(Clip *c, long long every, long long len, long long off)
{
    Seg *old = c->seg;
    int n = c->n;
    long long g = 0;
    c->seg = NULL, c->n = c->cap = 0;
    for (int i = 0; i < n; g += old[i++].count)
        for (long long b = g / every * every; b < g + old[i].count; b += every) {
            long long lo = b + off > g ? b + off : g, hi = b + off + len < g + old[i].count ? b + off + len : g + old[i].count;
            if (lo < hi) add(c, old[i].start + lo - g, hi - lo);
        }
    free(old);
}

static long long unit_at(const Clip *c, long long pos)
{
    for (int i = 0; i < c->n; pos -= c->seg[i++].count)
        if (pos < c->seg[i].count) return c->seg[i].start + pos;
    return -1;
}

static void copyclip(Clip *to, const Clip *from)
{
    *to = *from;
    to->seg = NULL, to->n = to->cap = 0;
    for (int i = 0; i < from->n; i++) add(to, from->seg[i].start, from->seg[i].count);
}

/* ---- ffmpeg/ffprobe ---- */
static pthread_mutex_t mutex = PTHREAD_MUTEX_INITIALIZER;
static struct { char in[8192]; long long stamp; int w, h; long long frames, num, den; double start; } cache[8];
static int ncache;

/* Size and modification time of the input's files; -1 when one is missing. */
static long long stamp(const char *in)
{
    char buf[8192], *save, *s;
    long long st = 0;
    struct stat sb;
    snprintf(buf, sizeof buf, "%s", strncmp(in, "concat:", 7) ? in : in + 7);
    for (s = strtok_r(buf, "|", &save); s; s = strtok_r(NULL, "|", &save)) {
        if (stat(s, &sb)) return -1;
        st = st * 31 + sb.st_size * 1000003 + sb.st_mtim.tv_sec * 1000000000LL + sb.st_mtim.tv_nsec;
    }
    return st;
}

static const char *field(const char *out, const char *key)
{
    size_t k = strlen(key);
    for (const char *p = out; p; p = strchr(p, '\n'), p = p ? p + 1 : NULL)
        if (!strncmp(p, key, k) && p[k] == '=') return p + k + 1;
    return "";
}

/* Sets the clip to the whole source c->in as ffprobe reports it (cached by file stamp). */
static int probe(Clip *c)
{
    long long st = stamp(c->in), fr = 0, num = 0, den = 0;
    int i, w = 0, h = 0;
    double start = 0;
    size_t len;
    if (st == -1) { err("source file not found: ", c->in); return -1; }
    pthread_mutex_lock(&mutex);
    for (i = 0; i < ncache && (strcmp(cache[i].in, c->in) || cache[i].stamp != st); i++) ;
    if (i < ncache) w = cache[i].w, h = cache[i].h, fr = cache[i].frames, num = cache[i].num, den = cache[i].den, start = cache[i].start;
    pthread_mutex_unlock(&mutex);
    if (i == ncache) {
        char *a[] = {"ffprobe", "-v", "error", "-select_streams", "v:0", "-show_entries",
                     "stream=width,height,r_frame_rate,nb_frames,start_time", "-of", "default=nw=1", c->in, NULL};
        char *out = run(a, 1, &len);
        if (!out) return -1;
        w = atoi(field(out, "width")), h = atoi(field(out, "height")), fr = atoll(field(out, "nb_frames"));
        start = atof(field(out, "start_time"));
        sscanf(field(out, "r_frame_rate"), "%lld/%lld", &num, &den);
        free(out);
        if (fr <= 0) { /* no frame count in the header (MPEG program streams): count the packets */
            char *b[] = {"ffprobe", "-v", "error", "-select_streams", "v:0", "-count_packets", "-show_entries",
                         "stream=nb_read_packets", "-of", "default=nw=1", c->in, NULL};
            if (!(out = run(b, 1, &len))) return -1;
            fr = atoll(field(out, "nb_read_packets"));
            free(out);
        }
        if (w <= 0 || h <= 0 || fr <= 0 || num <= 0 || den <= 0) { err("no video stream in ", c->in); return -1; }
        pthread_mutex_lock(&mutex);
        i = ncache < 8 ? ncache++ : (int)(st & 7);
        snprintf(cache[i].in, sizeof cache[i].in, "%s", c->in);
        cache[i].stamp = st, cache[i].w = w, cache[i].h = h, cache[i].frames = fr, cache[i].num = num, cache[i].den = den, cache[i].start = start;
        pthread_mutex_unlock(&mutex);
    }
    c->w = w, c->h = h, c->start = start, c->fields = c->fieldpos = 0, c->vf[0] = 0, c->n = 0;
    setrate(&c->num, &c->den, num, den);
    c->snum = c->num, c->sden = c->den;
    add(c, 0, fr);
    return 0;
}

/* Runs ffmpeg on `count` frames of the clip from source unit `unit` on: the exact frame is found by its
 * time after seeking 3 s before it; then the field, crop and resize filters and `extra` apply. With fd 1
 * the frames come back as raw bgr24, with fd 2 ffmpeg's log comes back (for cropdetect). */
static char *ffmpeg(const Clip *c, long long unit, const char *extra, int count, int fd, size_t *len)
{
    long long f = unit >> c->fields;
    double t = (double)f * c->sden / c->snum;
    char ss[32], vf[8192], n[16];
    snprintf(ss, sizeof ss, "%.6f", t > 3 ? t - 3 : 0);
    snprintf(vf, sizeof vf, "select=gte(t\\,%.6f),%.*s%s%s%s", c->start + t - 0.5 * c->sden / c->snum, c->fieldpos, c->vf,
             c->fields ? (unit & 1 ? "field=bottom," : "field=top,") : "", c->vf + c->fieldpos, extra);
    snprintf(n, sizeof n, "%d", count);
    char *a[] = {"ffmpeg", "-nostdin", "-hide_banner", "-nostats", "-v", fd == 2 ? "info" : "error", "-ss", ss, "-copyts",
                 "-i", (char *)c->in, "-map", "0:v:0", "-vf", vf, "-fps_mode", "passthrough", "-frames:v", n,
                 "-f", fd == 2 ? "null" : "rawvideo", "-pix_fmt", "bgr24", "-", NULL};
    return run(a, fd, len);
}

/* AutoCrop: the picture area found by cropdetect in frames at five places, written as
 * "Crop(left,top,width,height)" to AutoCrop.log beside the script. */
static void autocrop(const Clip *c)
{
    long long n = frames(c);
    int x1 = c->w, y1 = c->h, x2 = 0, y2 = 0, w, h, x, y;
    size_t len;
    char path[4200];
    for (int k = 1; k <= 5; k++) {
        char *out = ffmpeg(c, unit_at(c, n * k / 6), "cropdetect=round=2:reset=0", 8, 2, &len), *p, *last = NULL;
        for (p = out; p && (p = strstr(p, "crop=")); p++) last = p;
        if (last && sscanf(last, "crop=%d:%d:%d:%d", &w, &h, &x, &y) == 4 && w > 0 && h > 0) {
            if (x < x1) x1 = x;
            if (y < y1) y1 = y;
            if (x + w > x2) x2 = x + w;
            if (y + h > y2) y2 = y + h;
        }
        free(out);
    }
    if (x2 <= x1 || y2 <= y1) x1 = y1 = 0, x2 = c->w, y2 = c->h;
    snprintf(path, sizeof path, "%sAutoCrop.log", c->dir);
    FILE *f = fopen(path, "w");
    if (!f) { err("cannot write ", path); return; }
    fprintf(f, "Crop(%d,%d,%d,%d)\r\n", x1, y1, x2 - x1, y2 - y1);
    fclose(f);
}

/* ---- the script ---- */
typedef struct { const char *p; const Clip *c; } Expr;
static void test(Expr *e, Val *v);

static const char *skipws(const char *p) { while (*p == ' ' || *p == '\t') p++; return p; }
static const char *ident(const char *p) { while (isalnum((unsigned char)*p) || *p == '_') p++; return p; }
static const char *close_paren(const char *p) /* p at '(' -> just after the matching ')' */
{
    int depth = 0, quote = 0;
    for (; *p; p++) {
        if (*p == '"') quote = !quote;
        else if (!quote && *p == '(') depth++;
        else if (!quote && *p == ')' && !--depth) return p + 1;
    }
    return p;
}
static void setnum(Val *v, double n) { v->str = 0, v->n = n, v->s[0] = 0; }
static int truth(const Val *v) { return v->str ? v->s[0] != 0 : v->n != 0; }
static Val *var(const Clip *c, const char *name, size_t k)
{
    for (int i = 0; c->vars && i < c->vars->n; i++)
        if (strlen(c->vars->v[i].name) == k && !strncasecmp(c->vars->v[i].name, name, k)) return &c->vars->v[i].v;
    return NULL;
}

/* Numbers, "strings", (...), unary - !, variables, clip properties and the string functions. */
static void value(Expr *e, Val *v)
{
    const char *p = e->p = skipws(e->p), *q;
    Val a[3], *x;
    int n = 0;
    setnum(v, 0);
    if (*p == '(') { e->p++; test(e, v); e->p = skipws(e->p); if (*e->p == ')') e->p++; return; }
    if (*p == '-' || *p == '+' || *p == '!') { e->p++; value(e, v); if (*p != '+') setnum(v, *p == '-' ? -v->n : !truth(v)); return; }
    if (isdigit((unsigned char)*p) || *p == '.') { char *end; setnum(v, strtod(p, &end)); e->p = end; return; }
    if (*p == '"') {
        q = strchr(p + 1, '"');
        if (!q) q = p + strlen(p);
        snprintf(v->s, sizeof v->s, "%.*s", (int)(q - p - 1), p + 1);
        v->str = 1, e->p = *q ? q + 1 : q;
        return;
    }
    if (!isalpha((unsigned char)*p) && *p != '_') return;
    for (;;) { /* last.FrameCount, Framecount() ...: the name after the last '.' counts */
        q = ident(p);
        e->p = skipws(q);
        if (*e->p == '(') {
            const char *end = close_paren(e->p);
            for (e->p++, n = 0; n < 3 && *(e->p = skipws(e->p)) && e->p < end - 1; n++) {
                test(e, &a[n]);
                if (*(e->p = skipws(e->p)) == ',') e->p++;
            }
            e->p = end;
        }
        if (*skipws(e->p) != '.') break;
        p = skipws(e->p) + 1;
    }
    while (n < 3) setnum(&a[n++], 0);
    size_t k = (size_t)(q - p), l = strlen(a[0].s);
    int m = a[1].n < 0 ? 0 : a[1].n > l ? (int)l : (int)a[1].n;
#define IS(w) (k == sizeof w - 1 && !strncasecmp(p, w, k))
    if (IS("lcase") || IS("ucase")) {
        *v = a[0], v->str = 1;
        for (char *s = v->s; *s; s++) *s = (char)(IS("lcase") ? tolower((unsigned char)*s) : toupper((unsigned char)*s));
    } else if (IS("leftstr") || IS("rightstr"))
        snprintf(v->s, sizeof v->s, "%.*s", m, IS("leftstr") ? a[0].s : a[0].s + l - m), v->str = 1;
    else if (IS("strlen")) setnum(v, (double)l);
    else if (IS("framecount")) setnum(v, (double)frames(e->c));
    else if (IS("width")) setnum(v, e->c->w);
    else if (IS("height")) setnum(v, e->c->h);
    else if (IS("framerate")) setnum(v, (double)e->c->num / e->c->den);
    else if (IS("true")) setnum(v, 1);
    else if ((x = var(e->c, p, k))) *v = *x;
}
static void product(Expr *e, Val *v)
{
    Val r;
    value(e, v);
    for (;;) {
        char op = *(e->p = skipws(e->p));
        if (op != '*' && op != '/' && op != '%') return;
        e->p++;
        value(e, &r);
        setnum(v, op == '*' ? v->n * r.n : r.n == 0 ? 0 : op == '/' ? v->n / r.n : (double)((long long)v->n % (long long)r.n));
    }
}
static void sum(Expr *e, Val *v) /* + also joins strings */
{
    Val r;
    product(e, v);
    for (;;) {
        char op = *(e->p = skipws(e->p));
        if (op != '+' && op != '-') return;
        e->p++;
        product(e, &r);
        if (v->str && r.str && op == '+') snprintf(v->s + strlen(v->s), sizeof v->s - strlen(v->s), "%s", r.s);
        else setnum(v, op == '+' ? v->n + r.n : v->n - r.n);
    }
}
static void test(Expr *e, Val *v) /* comparisons; strings compare ignoring case */
{
    Val r;
    sum(e, v);
    const char *p = e->p = skipws(e->p);
    int op = !strncmp(p, "==", 2) ? 1 : !strncmp(p, "!=", 2) || !strncmp(p, "<>", 2) ? 2 : !strncmp(p, "<=", 2) ? 3
           : !strncmp(p, ">=", 2) ? 4 : *p == '<' ? 5 : *p == '>' ? 6 : 0;
    if (!op) return;
    e->p += op < 5 ? 2 : 1;
    sum(e, &r);
    double d = v->str && r.str ? strcasecmp(v->s, r.s) : v->n - r.n;
    setnum(v, op == 1 ? d == 0 : op == 2 ? d != 0 : op == 3 ? d <= 0 : op == 4 ? d >= 0 : op == 5 ? d < 0 : d > 0);
}

typedef struct { char *name, *text; } Arg;

/* The argument `name=` if given, else the pos-th unnamed one; NULL if neither. */
static const char *arg(Arg *a, int n, int pos, const char *name)
{
    for (int i = 0; i < n; i++) if (a[i].name && !strcasecmp(a[i].name, name)) return a[i].text;
    for (int i = 0; i < n; i++) if (!a[i].name && !pos--) return a[i].text;
    return NULL;
}
static double num(const Clip *c, const char *text, double def)
{
    Val v;
    Expr e = {text, c};
    if (!text || !*text) return def;
    test(&e, &v);
    return v.n;
}
static void str(const Clip *c, char *out, size_t size, const char *text)
{
    Val v;
    Expr e = {text ? text : "", c};
    test(&e, &v);
    snprintf(out, size, "%s", v.str ? v.s : "");
}

static int script(Clip *c, char *text, int depth);

static int source(Clip *c, const char *fn, Arg *a, int n)
{
    char path[4096], buf[4096];
    str(c, buf, sizeof buf, arg(a, n, 0, strcasecmp(fn, "mpeg2source") ? "file" : "d2v"));
    if (!buf[0]) { err("no file named in ", fn); return -1; }
    fixpath(path, sizeof path, buf, c->dir);
    if (!strcasecmp(fn, "mpeg2source")) { /* the .d2v lists the MPEG files, one a line, maybe after a count */
        char *t = readfile(path), *save, *line;
        int files = 0;
        if (!t) { err("cannot read ", path); return -1; }
        c->in[0] = 0;
        for (line = strtok_r(t, "\n", &save); line; line = strtok_r(NULL, "\n", &save)) {
            char *l = trim(line), *p = l, file[4096];
            while (isdigit((unsigned char)*p)) p++;
            p = p > l && *p == ' ' ? trim(p) : l;
            if (strstr(p, ":\\") > p) p = strstr(p, ":\\") - 1;
            else if (*p != '/') { if (files && !*l) break; continue; }
            fixpath(file, sizeof file, p, c->dir);
            size_t k = strlen(c->in);
            snprintf(c->in + k, sizeof c->in - k, "%s%s", files++ ? "|" : "", file);
        }
        free(t);
        if (files > 1 && strlen(c->in) + 8 < sizeof c->in) memmove(c->in + 7, c->in, strlen(c->in) + 1), memcpy(c->in, "concat:", 7);
        if (!files) { err("no files listed in ", path); return -1; }
    } else
        snprintf(c->in, sizeof c->in, "%s", path);
    if (probe(c)) return -1;
    double fps = !strcasecmp(fn, "directshowsource") ? num(c, arg(a, n, 1, "fps"), 0) : 0;
    if (fps > 0) setrate(&c->num, &c->den, (long long)(fps * 1000 + 0.5), 1000);
    return 0;
}

static int call(Clip *c, const char *fn, char *args, int depth)
{
    Arg a[16];
    int n = 0, pd = 0, quote = 0;
    char *s = args, *p;
    for (p = args; args && *args && n < 16; p++) /* split at top-level commas */
        if (*p == '"') quote = !quote;
        else if (!quote && *p == '(') pd++;
        else if (!quote && *p == ')') pd--;
        else if (!*p || (!quote && !pd && *p == ',')) {
            int end = !*p;
            *p = 0;
            char *t = trim(s), *q = (char *)ident(t), *eq = (char *)skipws(q);
            a[n].name = NULL, a[n].text = t;
            if (q > t && *eq == '=' && eq[1] != '=') *q = 0, a[n].name = t, a[n].text = trim(eq + 1);
            if (*t || n) n++;
            if (end) break;
            s = p + 1;
        }
    long long fr = frames(c), l = strlen(fn);
    int w, h, x, y;
    if (!strcasecmp(fn, "mpeg2source") || !strcasecmp(fn, "avisource") || !strcasecmp(fn, "directshowsource"))
        return source(c, fn, a, n);
    if (!strcasecmp(fn, "import")) {
        char path[4096], buf[4096], *t;
        str(c, buf, sizeof buf, arg(a, n, 0, "path"));
        fixpath(path, sizeof path, buf, c->dir);
        if (depth > 8 || !(t = readfile(path))) { err("cannot import ", path); return -1; }
        int r = script(c, t, depth + 1);
        free(t);
        return r;
    }
    if (!c->in[0]) return 0; /* no clip yet: nothing to change */
    if (!strcasecmp(fn, "crop")) {
        x = (int)num(c, arg(a, n, 0, "left"), 0), y = (int)num(c, arg(a, n, 1, "top"), 0);
        w = (int)num(c, arg(a, n, 2, "width"), 0), h = (int)num(c, arg(a, n, 3, "height"), 0);
        if (w <= 0) w += c->w - x;
        if (h <= 0) h += c->h - y;
        if (x < 0 || y < 0 || w <= 0 || h <= 0 || x + w > c->w || y + h > c->h) { err("Crop: outside the picture", NULL); return -1; }
        snprintf(c->vf + strlen(c->vf), sizeof c->vf - strlen(c->vf), "crop=%d:%d:%d:%d,", w, h, x, y);
        c->w = w, c->h = h;
    } else if (l > 6 && !strcasecmp(fn + l - 6, "resize")) {
        static const char *kinds[][2] = {{"lanczos", "lanczos"}, {"bilinear", "bilinear"}, {"point", "neighbor"},
                                         {"spline", "spline"}, {"gauss", "gauss"}, {"", "bicubic"}};
        int k = 0;
        while (strncasecmp(fn, kinds[k][0], strlen(kinds[k][0]))) k++;
        w = (int)num(c, arg(a, n, 0, "target_width"), 0), h = (int)num(c, arg(a, n, 1, "target_height"), 0);
        if (w <= 0 || h <= 0) { err(fn, ": size missing"); return -1; }
        snprintf(c->vf + strlen(c->vf), sizeof c->vf - strlen(c->vf), "scale=%d:%d:flags=%s,", w, h, kinds[k][1]);
        c->w = w, c->h = h;
    } else if (!strcasecmp(fn, "trim")) { /* Trim(first, last): last 0 = to the end, negative = a count */
        long long first = (long long)num(c, arg(a, n, 0, "first_frame"), 0), last = (long long)num(c, arg(a, n, 1, "last_frame"), 0);
        if (first < 0) first = 0;
        last = last == 0 ? fr - 1 : last < 0 ? first - last - 1 : last;
        if (last > fr - 1) last = fr - 1;
        keep(c, INT64_MAX / 2, last >= first ? last - first + 1 : 0, first);
    } else if (!strcasecmp(fn, "selectrangeevery")) {
        long long every = (long long)num(c, arg(a, n, 0, "every"), 1500), len = (long long)num(c, arg(a, n, 1, "length"), 50);
        if (every > 0 && len > 0) keep(c, every, len < every ? len : every, (long long)num(c, arg(a, n, 2, "offset"), 0) % every);
    } else if (!strcasecmp(fn, "selecteven") || !strcasecmp(fn, "selectodd")) {
        keep(c, 2, 1, !strcasecmp(fn, "selectodd"));
        setrate(&c->num, &c->den, c->num, c->den * 2);
    } else if (!strcasecmp(fn, "decimate")) {
        long long cycle = (long long)num(c, arg(a, n, 0, "cycle"), 5);
        if (cycle >= 2) keep(c, cycle, cycle - 1, 0), setrate(&c->num, &c->den, c->num * (cycle - 1), c->den * cycle);
    } else if (!strcasecmp(fn, "separatefields") && !c->fields) {
        for (int i = 0; i < c->n; i++) c->seg[i].start *= 2, c->seg[i].count *= 2;
        c->fields = 1, c->fieldpos = (int)strlen(c->vf), c->h /= 2;
        setrate(&c->num, &c->den, c->num * 2, c->den);
    } else if (!strcasecmp(fn, "assumefps")) {
        double r = num(c, arg(a, n, 0, "numerator"), 0), d = num(c, arg(a, n, 1, "denominator"), 0);
        if (d > 0) setrate(&c->num, &c->den, (long long)r, (long long)d);
        else if (r > 0) setrate(&c->num, &c->den, (long long)(r * 1000 + 0.5), 1000);
    } else if (!strcasecmp(fn, "autocrop"))
        autocrop(c);
    else if (!strcasecmp(fn, "info"))
        c->info = 1;
    return 0;
}

/* A right-hand side that is a string or number rather than a clip. */
static int valuelike(const Clip *c, const char *s)
{
    const char *p = skipws(s), *q = ident(p);
    size_t k = (size_t)(q - p);
    if (strchr("\"(-!.", *p) || isdigit((unsigned char)*p)) return 1;
    return IS("lcase") || IS("ucase") || IS("leftstr") || IS("rightstr") || IS("strlen") || IS("true") || IS("false") || var(c, p, k);
}

/* An expression statement: cond ? a : b picks a branch; a string or number goes into the variable `name`;
 * else clips joined by + (splice), each a chain of calls f(...).g(...) working on the current clip. */
static int expression(Clip *c, const char *name, char *s, int depth)
{
    Clip *out = NULL, t;
    int quote = 0, pd = 0, nest = 0;
    char *qm = NULL;
    for (char *p = s; *p; p++) {
        if (*p == '"') quote = !quote;
        if (quote || (pd += *p == '(' ? 1 : *p == ')' ? -1 : 0)) continue;
        if (*p == '?' && qm) nest++;
        else if (*p == '?') qm = p;
        else if (*p == ':' && qm && nest) nest--;
        else if (*p == ':' && qm) {
            Val v;
            Expr e = {s, c};
            *qm = *p = 0;
            test(&e, &v);
            return expression(c, name, truth(&v) ? qm + 1 : p + 1, depth);
        }
    }
    if (name && valuelike(c, s)) {
        Vars *vs = c->vars;
        Val *v = var(c, name, strlen(name)), val;
        Expr e = {s, c};
        test(&e, &val);
        if (!v && vs && vs->n < 32) snprintf(vs->v[vs->n].name, sizeof vs->v[0].name, "%s", name), v = &vs->v[vs->n++].v;
        if (v) *v = val;
        return 0;
    }
    for (char *p = s, *term = s;; p++) {
        if (*p == '"') quote = !quote;
        pd += !quote && *p == '(' ? 1 : !quote && *p == ')' ? -1 : 0;
        if (*p && (quote || pd || *p != '+')) continue;
        int end = !*p;
        *p = 0;
        copyclip(&t, c);
        for (char *f = trim(term); *f;) { /* the chain */
            char *e = (char *)ident(f), name[64], *args = NULL, *next;
            if (e == f) break;
            snprintf(name, sizeof name, "%.*s", (int)(e - f), f);
            next = (char *)skipws(e);
            if (*next == '(') { args = next + 1; next = (char *)close_paren(next); if (next[-1] == ')') next[-1] = 0; }
            next = (char *)skipws(next);
            if (*next == '.') *next++ = 0;
            else *next = 0;
            if (call(&t, name, args, depth)) { free(t.seg); free(out ? out->seg : NULL); free(out); return -1; }
            f = trim(next);
        }
        if (!out) { out = malloc(sizeof *out); if (!out) { free(t.seg); return -1; } *out = t; }
        else { for (int i = 0; i < t.n; i++) add(out, t.seg[i].start, t.seg[i].count); free(t.seg); }
        if (end) break;
        term = p + 1 + (p[1] == '+'); /* "++" is an aligned splice */
        if (p[1] == '+') p++;
    }
    free(c->seg);
    *c = *out;
    free(out);
    return 0;
}

/* One statement: optional "return" and "name =", then the expression. */
static int statement(Clip *c, char *s, int depth)
{
    char *name = NULL, *q = (char *)ident(s = trim(s)), *eq;
    if (!strncasecmp(s, "return", 6) && isspace((unsigned char)s[6])) q = (char *)ident(s = trim(s + 6));
    eq = (char *)skipws(q);
    if (q > s && *eq == '=' && eq[1] != '=') *q = 0, name = s, s = eq + 1;
    return expression(c, name, trim(s), depth);
}

/* Runs the script's statements line by line; comments (#) and function definitions are passed over. */
static int script(Clip *c, char *text, int depth)
{
    int braces = 0;
    if (!strncmp(text, "\xEF\xBB\xBF", 3)) text += 3;
    for (char *line = text, *nl; line; line = nl) {
        if ((nl = strchr(line, '\n'))) *nl++ = 0;
        int quote = 0;
        for (char *p = line; *p; p++)
            if (*p == '"') quote = !quote;
            else if (!quote && *p == '#') { *p = 0; break; }
        char *s = trim(line);
        if (braces || !strncasecmp(s, "function", 8)) {
            for (char *p = s; *p; p++) braces += *p == '{' ? 1 : *p == '}' ? -1 : 0;
            continue;
        }
        if (*s && statement(c, s, depth)) return -1;
    }
    return 0;
}

/* ---- the API ---- */
typedef struct {
    unsigned fccType, fccHandler, dwFlags, dwCaps;
    unsigned short wPriority, wLanguage;
    unsigned dwScale, dwRate, dwStart, dwLength, dwInitialFrames, dwSuggestedBufferSize, dwQuality, dwSampleSize;
    int rcFrame[4];
    unsigned dwEditCount, dwFormatChangeCount;
    char szName[64];
} AVISTREAMINFOA;
typedef struct {
    int biSize, biWidth, biHeight;
    short biPlanes, biBitCount;
    int biCompression, biSizeImage, biXPelsPerMeter, biYPelsPerMeter, biClrUsed, biClrImportant;
} BITMAPINFOHEADER;

void AVIFileInit(void) {}
void AVIFileExit(void) {}

static int release(Avs *a)
{
    if (!a) return 0;
    if (--a->refs > 0) return a->refs;
    free(a->c.seg);
    free(a->c.vars);
    free(a);
    return 0;
}

int AVIFileOpenA(void **ppfile, const char *file, unsigned mode, void *handler)
{
    char path[4096];
    (void)mode, (void)handler;
    if (!ppfile || !file) return AVIERR(BADHANDLE);
    *ppfile = NULL;
    Avs *a = calloc(1, sizeof *a);
    if (!a) return AVIERR(MEMORY);
    fixpath(path, sizeof path, file, "");
    lasterr[0] = 0;
    snprintf(a->c.dir, sizeof a->c.dir, "%.*s", strrchr(path, '/') ? (int)(strrchr(path, '/') - path + 1) : 0, path);
    a->refs = 1;
    if (!(a->c.vars = calloc(1, sizeof *a->c.vars))) { release(a); return AVIERR(MEMORY); }
    size_t l = strlen(path);
    int r;
    if (l > 4 && !strcasecmp(path + l - 4, ".avs")) {
        char *text = readfile(path);
        if (!text) { err("cannot read ", path); release(a); return AVIERR(FILEOPEN); }
        r = script(&a->c, text, 0);
        free(text);
        if (!r && !a->c.in[0]) err("no video source in ", path), r = -1;
        if (r) { /* as AviSynth does, a failing script opens as a clip showing its error: one frame, 640x64 at 25 fps */
            snprintf(a->error, sizeof a->error, "%s", lasterr[0] ? lasterr : "script error");
            a->c.in[0] = 0, a->c.n = 0, a->c.w = 640, a->c.h = 64, a->c.num = 25, a->c.den = 1;
            add(&a->c, 0, 1);
            r = 0;
        }
    } else {
        char *arg0 = malloc(l + 3);
        Arg arg = {NULL, arg0};
        if (!arg0) { release(a); return AVIERR(MEMORY); }
        sprintf(arg0, "\"%s\"", path);
        r = source(&a->c, "avisource", &arg, 1);
        free(arg0);
    }
    if (r) { release(a); return AVIERR(BADFORMAT); }
    *ppfile = a;
    return 0;
}
int AVIFileOpen(void **ppfile, const char *file, unsigned mode, void *handler) { return AVIFileOpenA(ppfile, file, mode, handler); }

/* The one stream is the video stream; it shares the file's object and reference count. */
int AVIFileGetStream(Avs *a, Avs **ppavi, unsigned fccType, int lParam)
{
    if (!a || !ppavi) return AVIERR(BADHANDLE);
    *ppavi = NULL;
    if ((fccType && fccType != 0x73646976) || lParam) return AVIERR(NODATA); /* streamtypeVIDEO */
    a->refs++;
    *ppavi = a;
    return 0;
}

int AVIStreamInfoA(Avs *a, AVISTREAMINFOA *psi, int size)
{
    AVISTREAMINFOA i = {0};
    if (!a || !psi || size < 0) return AVIERR(BADHANDLE);
    i.fccType = 0x73646976, i.dwScale = (unsigned)a->c.den, i.dwRate = (unsigned)a->c.num, i.dwLength = (unsigned)frames(&a->c);
    i.dwSuggestedBufferSize = (unsigned)(((a->c.w * 3 + 3) & ~3) * a->c.h), i.dwQuality = ~0u;
    i.rcFrame[2] = a->c.w, i.rcFrame[3] = a->c.h;
    strcpy(i.szName, "Video");
    memset(psi, 0, (size_t)size);
    memcpy(psi, &i, (size_t)size < sizeof i ? (size_t)size : sizeof i);
    return 0;
}
int AVIStreamInfo(Avs *a, AVISTREAMINFOA *psi, int size) { return AVIStreamInfoA(a, psi, size); }
int AVIStreamRelease(Avs *a) { return release(a); }
int AVIFileRelease(Avs *a) { return release(a); }

/* Frames come as 24-bit RGB of the wanted size (the stream's size when none is given); NULL for other
 * formats. */
GetFrame *AVIStreamGetFrameOpen(Avs *a, BITMAPINFOHEADER *want)
{
    GetFrame *g;
    if (!a) return NULL;
    if (want && (uintptr_t)want != 1 && ((want->biBitCount && want->biBitCount != 24) || want->biCompression)) return NULL;
    if (!(g = calloc(1, sizeof *g))) return NULL;
    int wanted = want && (uintptr_t)want != 1 && want->biWidth > 0 && want->biHeight;
    g->w = wanted ? want->biWidth : a->c.w;
    g->h = wanted ? abs(want->biHeight) : a->c.h;
    g->topdown = wanted && want->biHeight < 0;
    if (!(g->dib = malloc(sizeof(BITMAPINFOHEADER) + (size_t)((g->w * 3 + 3) & ~3) * g->h))) { free(g); return NULL; }
    g->a = a;
    a->refs++;
    return g;
}

/* ffmpeg's filter drawing text at the top left in colour, then the filters `then`; the text goes through
 * the temporary file `file` ("/tmp/avifil32-XXXXXX", made here), which the caller removes. */
static int drawtext(char *vf, size_t size, char *file, const char *text, const char *colour, const char *then)
{
    int fd = mkstemp(file);
    if (fd < 0) return -1;
    int ok = write(fd, text, strlen(text)) == (ssize_t)strlen(text);
    close(fd);
    snprintf(vf, size, "drawtext=textfile=%s:expansion=none:fontcolor=%s:fontsize=14:x=8:y=8,%s", file, colour, then);
    return ok ? 0 : -1;
}

/* The error clip's picture: the message in white on black, drawn by ffmpeg. */
static char *errorframe(const Avs *a, const char *scale, size_t *len)
{
    char text[] = "/tmp/avifil32-XXXXXX", vf[256], size[32], *ret = NULL;
    if (!drawtext(vf, sizeof vf, text, a->error, "white", scale)) {
        snprintf(size, sizeof size, "color=black:s=%dx%d:d=1", a->c.w, a->c.h);
        char *argv[] = {"ffmpeg", "-nostdin", "-v", "error", "-f", "lavfi", "-i", size, "-vf", vf, "-frames:v", "1",
                        "-f", "rawvideo", "-pix_fmt", "bgr24", "-", NULL};
        ret = run(argv, 1, len);
    }
    unlink(text);
    return ret;
}

/* Info()'s text for frame pos of the clip, in AviSynth's words. */
static void infotext(const Clip *c, int pos, char *s, size_t size)
{
    long long n = frames(c), ms = (long long)pos * 1000 * c->den / c->num, all = n * 1000 * c->den / c->num;
    snprintf(s, size, "Frame: %d of %lld\nTime: %02lld:%02lld:%02lld:%03lld of %02lld:%02lld:%02lld:%03lld\n"
             "Width: %d pixels, Height: %d pixels.\nFrames per second: %.4f (%lld/%lld)\nFieldBased (Separated) Video: %s\n",
             pos, n, ms / 3600000, ms / 60000 % 60, ms / 1000 % 60, ms % 1000, all / 3600000, all / 60000 % 60, all / 1000 % 60,
             all % 1000, c->w, c->h, (double)c->num / c->den, c->num, c->den, c->fields ? "YES" : "NO");
}

/* Frame pos of the clip as a packed DIB (header, then the rows); it stays valid until the next call. */
void *AVIStreamGetFrame(GetFrame *g, int pos)
{
    if (!g || pos < 0 || pos >= frames(&g->a->c)) return NULL;
    const Clip *c = &g->a->c;
    int stride = (g->w * 3 + 3) & ~3;
    char scale[64] = "null", info[512], vf[768], file[] = "/tmp/avifil32-XXXXXX";
    size_t len;
    if (g->w != c->w || g->h != c->h) snprintf(scale, sizeof scale, "scale=%d:%d", g->w, g->h);
    int shows = c->info && !g->a->error[0];
    if (shows) infotext(c, pos, info, sizeof info);
    unsigned char *rgb = (unsigned char *)(g->a->error[0] ? errorframe(g->a, scale, &len)
                         : shows && drawtext(vf, sizeof vf, file, info, "yellow:borderw=1:bordercolor=black", scale) ? NULL
                         : ffmpeg(c, unit_at(c, pos), shows ? vf : scale, 1, 1, &len));
    if (shows) unlink(file);
    if (!rgb || len != (size_t)g->w * g->h * 3) { err("ffmpeg gave no frame from ", c->in); free(rgb); return NULL; }
    BITMAPINFOHEADER *b = (BITMAPINFOHEADER *)g->dib;
    *b = (BITMAPINFOHEADER){sizeof *b, g->w, g->topdown ? -g->h : g->h, 1, 24, 0, stride * g->h, 0, 0, 0, 0};
    for (int y = 0; y < g->h; y++) {
        unsigned char *row = g->dib + sizeof *b + (size_t)stride * (g->topdown ? y : g->h - 1 - y);
        memcpy(row, rgb + (size_t)y * g->w * 3, (size_t)g->w * 3);
        memset(row + g->w * 3, 0, (size_t)(stride - g->w * 3));
    }
    free(rgb);
    return g->dib;
}

int AVIStreamGetFrameClose(GetFrame *g)
{
    if (!g) return AVIERR(BADHANDLE);
    release(g->a);
    free(g->dib);
    free(g);
    return 0;
}
