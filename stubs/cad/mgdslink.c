/*
 * Stand-in for the CAD system's link library mgdslink14.dll, built as libmgdslink14.so.
 *
 * It is not a CAD system. It keeps each open drawing in memory and answers the 139 entry
 * points that the Dravarel.MGDS wrapper reaches (see native-surface.md): documents, layers,
 * objects and primitives with stable links that are never reused, the current cursor and the
 * set state, object and primitive scans, selection, mnemonics and attributes, creation,
 * editing, cut/copy/paste, one level of undo, axes, styles and the error list. View, window
 * and plot calls only succeed; their getters return what was last set. GetArg reads scripted
 * picks from the file named by CADSTUB_PICKS. Strings cross the boundary as UTF-16
 * (uint16_t); inside they are kept as UTF-8.
 *
 * Conventions kept for the wrapper: 0 means failure and records at least one (type, code)
 * pair plus text; "nothing found" and "end of scan" return 0 with nothing recorded; out
 * strings are truncated to the caller's buffer (cap counts the NUL) and getters have no side
 * effects. Coordinates pass through the set axes (origin, then rotation Rz*Ry*Rx of the axes
 * angle); the axes scale is stored metadata. A creation call (LineTo, Polyline, CreateText,
 * CreateTextEx, CreateCircle, Paste) makes what it made current and the selection, so the
 * SetColour/SetLineStyle/SetCharStyle/SetJust calls the program makes right after it style
 * the new item. VertexMove takes 0-based vertex numbers (0 = first point), or -1 for the
 * nearest end of the line (its first point) and -2 for the farthest (its last point).
 *
 * Drawing file format (plain UTF-8 text, one record a line; '#' starts a comment line).
 * Strings are in double quotes with \" \\ \n \t escapes; a point is x,y,z (z may be left
 * out); links are positive integers.
 *   SCALE <s>                                   set axes scale of the drawing
 *   MNEM "<name>" <type> <maxNumList> <min> <max> "<prompt>" "<wordlist>"
 *   LAYER <llink> "<name>"
 *   OBJECT <vlink> "<name>" <hook> <axes angles x,y,z> <scale>       (in the last LAYER)
 *   ATT "<mnemonic>" "<value>"                                       (of the last OBJECT)
 *   LINE <plink> <colour> "<linestyle>" <point> [~<bulge>] <point> ...   (of the last OBJECT)
 *   TEXT <plink> <colour> "<charstyle>" "<justification>" <point> "<text>"
 * A bulge after a point belongs to the segment that starts there (tan of a quarter of the
 * included angle, positive = anticlockwise). A circle is a 3-point LINE of two half circles.
 * A drawing with no LAYER gets layer 1 "Default". ATT of a mnemonic with no MNEM defines it.
 */
#define _GNU_SOURCE
#include <complex.h>
#include <errno.h>
#include <limits.h>
#include <locale.h>
#include <math.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <unistd.h>

#define API __attribute__((visibility("default")))
typedef uint16_t u16;

typedef struct { double x, y, z; } Vec;
typedef struct { int32_t llink, vlink; } ObjPair;
typedef struct { int32_t llink, vlink, plink; } PriTriple;
typedef struct { Vec origin, xAxis, yAxis, zAxis; double axesScale; int32_t handedness; } Axes;

enum { LINE, TEXT };
typedef struct { int plink, type, colour, np; char *lstyle, *cstyle, *just, *text; Vec *pt; double *bulge; } Prim;
typedef struct { char *mnem, *val; } Att;
typedef struct { int vlink, np, nextp, natt; char *name; Vec hook, axes; double scale; Prim *p; Att *att; } Obj;
typedef struct { int llink, no; char *name; Obj *o; } Lay;
typedef struct { char *name, *prompt, *words; int type, maxn, min, max; } Mnem;
typedef struct { Lay *lay; Mnem *mn; int nlay, nmn, nextl, nextv; double scale; } Drw;

typedef struct {
    int id;
    char *path, *wnd, *undo;
    Drw g;
    int cl, co, cp;              /* current layer, object, primitive (0 = none) */
    int sl, so;                  /* set layer and set object */
    Vec org, ang, pen;           /* set axes origin and angle, pen position (world) */
    int colour;
    char *lstyle, *cstyle, *just, *edit;
    int ol, oo, op;              /* the LINE that LineTo extends (op 0 = none) */
    int mode;                    /* SelectionMode: 1 object, 2 primitive */
    PriTriple *sel; int nsel;    /* selection, plink 0 = the whole object */
    ObjPair *os; int nos, ios;   /* object scan hits and position */
    int pl, po, *ps, nps, ips;   /* primitive scan: object and hits */
    Vec *scan, *selp; int nscan, nselp;
} Doc;

enum {
    E_REQDOC = 205, E_PARAM = 1000, E_NOMNEM = 1004, E_READ = 1006, E_NODOC = 1014,
    E_NOTLINE = 1020, E_NOTTEXT = 1021, E_NOCURPRI = 1023, E_NOCUROBJ = 1024, E_NOCURLAY = 1025,
    E_PRILINK = 1026, E_OBJLINK = 1027, E_LAYLINK = 1028, E_OBJNAME = 1030, E_MNEMNAME = 1032,
    E_NOSEL = 1053, E_UNDO = 1075, E_ATTDATA = 1076, E_MNEMONIC = 1078, E_PRINT = 1083,
    E_SCANLINE = 1093, E_PASTE = 1097, E_CANTWRITE = 1183, E_CANTREAD = 1184
};
static const struct { int code; const char *name, *text; } ENAMES[] = {
    {E_REQDOC, "RequiresDocument", "no drawing is open"},
    {E_PARAM, "InvalidParameter", "invalid parameter"},
    {E_NOMNEM, "CantFindMnem", "the mnemonic is not defined"},
    {E_READ, "FileReadError", "the file is not a drawing of the stand-in"},
    {E_NODOC, "CantFindDoc", "no open drawing has that ID or name"},
    {E_NOTLINE, "CurPriNotLine", "the current primitive is not a line"},
    {E_NOTTEXT, "CurPriNotText", "the current primitive is not a text"},
    {E_NOCURPRI, "NoCurPri", "there is no current primitive"},
    {E_NOCUROBJ, "NoCurObj", "there is no current object"},
    {E_NOCURLAY, "NoCurLay", "there is no current layer"},
    {E_PRILINK, "InvalidPriLink", "the current object has no primitive with that link"},
    {E_OBJLINK, "InvalidObjLink", "the layer has no object with that link"},
    {E_LAYLINK, "InvalidLayLink", "the drawing has no layer with that link"},
    {E_OBJNAME, "InvalidObjName", "invalid object name"},
    {E_MNEMNAME, "InvalidMnemName", "invalid mnemonic name"},
    {E_NOSEL, "RequiresSelection", "nothing is selected"},
    {E_UNDO, "UndoFail", "there is nothing to undo"},
    {E_ATTDATA, "GetAttDataFail", "the mnemonic is not defined in the drawing"},
    {E_MNEMONIC, "InvalidMnemonic", "the mnemonic must be defined in the drawing first"},
    {E_PRINT, "PrintFailed", "nothing to print: no drawing is open"},
    {E_SCANLINE, "ScanNeedsLine", "no polygon has been set"},
    {E_PASTE, "ClipboardPasteFailed", "the clipboard is empty"},
    {E_CANTWRITE, "CantOpenForWrite", "cannot write the file"},
    {E_CANTREAD, "CantOpenForRead", "cannot read the file"},
};

/* ---- global state ---- */
static Doc **docs, *D;           /* open documents in opening order, the active one */
static int ndocs, lastid, iter;  /* iter: ID of the document DocFirst/DocNext reached */
static int convs, sessions;
static int errs[64][2], nerr;
static char etext[8192];
static Prim *clip; static int nclip;
static double zoom[4] = {0, 1000, 1000, 0}, lastzoom[4] = {0, 1000, 1000, 0};
static int wndpos[4] = {0, 0, 1024, 768};
static Vec *fl; static int nfl;          /* flattened primitive (see flatten) */
static PriTriple *xl; static int nxl;    /* expanded selection (see expand) */

/* ---- memory and strings ---- */
static void *xrealloc(void *p, size_t n) {
    p = realloc(p, n ? n : 1);
    if (!p) abort();
    return p;
}
#define PUSH(a, n) ((a) = xrealloc((a), sizeof *(a) * ((n) + 1)), &(a)[(n)++])
static char *sdup(const char *s) { return strdup(s ? s : ""); }
static void set(char **d, const char *s) { char *n = sdup(s); free(*d); *d = n; }
static int same(const char *a, const char *b) { return strcmp(a ? a : "", b ? b : "") == 0; }

static char *u8(const u16 *s) {
    size_t n = 0;
    if (s) while (s[n]) n++;
    char *o = xrealloc(NULL, n * 3 + 1), *q = o;
    for (size_t i = 0; i < n; i++) {
        uint32_t c = s[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n && s[i + 1] >= 0xDC00 && s[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (s[++i] - 0xDC00);
        else if (c >= 0xD800 && c < 0xE000) c = 0xFFFD;
        if (c < 0x80) *q++ = c;
        else if (c < 0x800) { *q++ = 0xC0 | c >> 6; *q++ = 0x80 | (c & 63); }
        else if (c < 0x10000) { *q++ = 0xE0 | c >> 12; *q++ = 0x80 | (c >> 6 & 63); *q++ = 0x80 | (c & 63); }
        else { *q++ = 0xF0 | c >> 18; *q++ = 0x80 | (c >> 12 & 63); *q++ = 0x80 | (c >> 6 & 63); *q++ = 0x80 | (c & 63); }
    }
    *q = 0;
    return o;
}
/* an argument string as UTF-8, valid until eight more conversions */
static const char *A(const u16 *s) {
    static char *ring[8]; static int r;
    r = (r + 1) & 7;
    free(ring[r]);
    return ring[r] = u8(s);
}
static uint32_t dec(const unsigned char **pp) {
    const unsigned char *p = *pp;
    uint32_t c = *p++;
    int k = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
    if (c >= 0x80 && c < 0xC0) c = 0xFFFD;
    else if (k) { c &= 0x3F >> k; while (k-- && (*p & 0xC0) == 0x80) c = c << 6 | (*p++ & 0x3F); }
    *pp = p;
    return c;
}
/* copies s into the caller's buffer, truncated to cap - 1 units plus NUL; always succeeds */
static int out(u16 *b, int cap, const char *s) {
    if (!b || cap <= 0) return 1;
    int n = 0;
    for (const unsigned char *p = (const unsigned char *)(s ? s : ""); *p && n < cap - 1;) {
        uint32_t c = dec(&p);
        if (c >= 0x10000) {
            c -= 0x10000;
            b[n++] = 0xD800 + (c >> 10);
            if (n < cap - 1) b[n++] = 0xDC00 + (c & 0x3FF);
        } else b[n++] = c;
    }
    b[n] = 0;
    return 1;
}

/* ---- errors ---- */
static int fail(const char *fn, int code, const char *what) {
    const char *name = "Error", *text = "failed";
    for (size_t i = 0; i < sizeof ENAMES / sizeof *ENAMES; i++)
        if (ENAMES[i].code == code) name = ENAMES[i].name, text = ENAMES[i].text;
    if (nerr < 64) errs[nerr][0] = 0, errs[nerr][1] = code, nerr++;
    size_t l = strlen(etext);
    snprintf(etext + l, sizeof etext - l, "%s%s: %s (MGDS error %d, %s)", l ? "\n" : "", fn, what ? what : text, code, name);
    return 0;
}
#define FAIL(code) fail(__func__, code, NULL)
static Doc *need(const char *fn) { if (!D) fail(fn, E_REQDOC, NULL); return D; }
#define DOC(r) do { if (!need(__func__)) return (r); } while (0)

/* ---- lookups ---- */
static Lay *lay(Drw *g, int l) {
    for (int i = 0; i < g->nlay; i++) if (g->lay[i].llink == l) return &g->lay[i];
    return NULL;
}
static Obj *obj(Drw *g, int l, int v) {
    Lay *L = lay(g, l);
    if (L) for (int i = 0; i < L->no; i++) if (L->o[i].vlink == v) return &L->o[i];
    return NULL;
}
static Prim *pri(Obj *o, int p) {
    if (o) for (int i = 0; i < o->np; i++) if (o->p[i].plink == p) return &o->p[i];
    return NULL;
}
static Mnem *mnem(Drw *g, const char *m) {
    for (int i = 0; i < g->nmn; i++) if (!strcmp(g->mn[i].name, m)) return &g->mn[i];
    return NULL;
}
static Obj *curobj(const char *fn) {
    if (!need(fn)) return NULL;
    if (!lay(&D->g, D->cl)) { fail(fn, E_NOCURLAY, NULL); return NULL; }
    Obj *o = obj(&D->g, D->cl, D->co);
    if (!o) fail(fn, E_NOCUROBJ, NULL);
    return o;
}
static Prim *curpri(const char *fn) {
    Obj *o = curobj(fn);
    Prim *p = o ? pri(o, D->cp) : NULL;
    if (o && !p) fail(fn, E_NOCURPRI, NULL);
    return p;
}
#define CUROBJ Obj *o = curobj(__func__); if (!o) return 0
#define CURPRI Prim *p = curpri(__func__); if (!p) return 0

/* ---- freeing and copying ---- */
static void freeprim(Prim *p) { free(p->lstyle); free(p->cstyle); free(p->just); free(p->text); free(p->pt); free(p->bulge); }
static void freeobj(Obj *o) {
    for (int i = 0; i < o->np; i++) freeprim(&o->p[i]);
    for (int i = 0; i < o->natt; i++) free(o->att[i].mnem), free(o->att[i].val);
    free(o->p); free(o->att); free(o->name);
}
static void freedrw(Drw *g) {
    for (int i = 0; i < g->nlay; i++) {
        for (int j = 0; j < g->lay[i].no; j++) freeobj(&g->lay[i].o[j]);
        free(g->lay[i].o); free(g->lay[i].name);
    }
    for (int i = 0; i < g->nmn; i++) free(g->mn[i].name), free(g->mn[i].prompt), free(g->mn[i].words);
    free(g->lay); free(g->mn);
    memset(g, 0, sizeof *g);
}
static Prim cpprim(const Prim *s) {
    Prim p = *s;
    p.lstyle = sdup(s->lstyle); p.cstyle = sdup(s->cstyle); p.just = sdup(s->just); p.text = sdup(s->text);
    p.pt = xrealloc(NULL, sizeof *p.pt * s->np); memcpy(p.pt, s->pt, sizeof *p.pt * s->np);
    p.bulge = xrealloc(NULL, sizeof *p.bulge * s->np); memcpy(p.bulge, s->bulge, sizeof *p.bulge * s->np);
    return p;
}

/* ---- vectors and frames ---- */
static Vec add(Vec a, Vec b) { return (Vec){a.x + b.x, a.y + b.y, a.z + b.z}; }
static Vec sub(Vec a, Vec b) { return (Vec){a.x - b.x, a.y - b.y, a.z - b.z}; }
static Vec mulv(Vec a, double k) { return (Vec){a.x * k, a.y * k, a.z * k}; }
static double dot(Vec a, Vec b) { return a.x * b.x + a.y * b.y + a.z * b.z; }
static Vec cross(Vec a, Vec b) { return (Vec){a.y * b.z - a.z * b.y, a.z * b.x - a.x * b.z, a.x * b.y - a.y * b.x}; }
static double dist2(Vec a, Vec b) { return hypot(a.x - b.x, a.y - b.y); }
/* R = Rz(a.z) * Ry(a.y) * Rx(a.x) */
/* sine and cosine, exact at right angles (sin(pi) is 0, not 1.2e-16), so that quarter and half
 * turns keep horizontal lines horizontal */
static double exact(double v) { return fabs(v) < 1e-12 ? 0 : v; }
static void rmat(Vec a, double m[3][3]) {
    double cx = exact(cos(a.x)), sx = exact(sin(a.x)), cy = exact(cos(a.y)), sy = exact(sin(a.y)), cz = exact(cos(a.z)), sz = exact(sin(a.z));
    m[0][0] = cz * cy; m[0][1] = cz * sy * sx - sz * cx; m[0][2] = cz * sy * cx + sz * sx;
    m[1][0] = sz * cy; m[1][1] = sz * sy * sx + cz * cx; m[1][2] = sz * sy * cx - cz * sx;
    m[2][0] = -sy;     m[2][1] = cy * sx;                m[2][2] = cy * cx;
    for (int i = 0; i < 9; i++) if (fabs(m[i / 3][i % 3]) < 1e-12) m[i / 3][i % 3] = 0;   /* sin(pi) is 0 for a half turn */
}
static Vec rot(Vec a, Vec v, int back) {
    double m[3][3];
    rmat(a, m);
    if (back) return (Vec){m[0][0] * v.x + m[1][0] * v.y + m[2][0] * v.z, m[0][1] * v.x + m[1][1] * v.y + m[2][1] * v.z,
                           m[0][2] * v.x + m[1][2] * v.y + m[2][2] * v.z};
    return (Vec){m[0][0] * v.x + m[0][1] * v.y + m[0][2] * v.z, m[1][0] * v.x + m[1][1] * v.y + m[1][2] * v.z,
                 m[2][0] * v.x + m[2][1] * v.y + m[2][2] * v.z};
}
static Vec toW(Vec l) { return add(rot(D->ang, l, 0), D->org); }   /* set frame -> world */
static Vec toL(Vec w) { return rot(D->ang, sub(w, D->org), 1); }   /* world -> set frame */
static double bsign(void) { double m[3][3]; rmat(D->ang, m); return m[2][2] < 0 ? -1 : 1; }

/* ---- geometry ---- */
/* the primitive as a polyline in world coordinates (arcs in 16 pieces) into fl/nfl */
static void flatten(const Prim *p) {
    nfl = 0;
    *PUSH(fl, nfl) = p->pt[0];
    for (int i = 0; p->type == LINE && i + 1 < p->np; i++) {
        Vec a = p->pt[i], b = p->pt[i + 1];
        double bu = p->bulge[i];
        if (bu != 0 && dist2(a, b) > 0) {
            double complex za = a.x + a.y * I, zb = b.x + b.y * I, e = cexp(I * 4 * atan(bu));
            double complex c = (e * za - zb) / (e - 1);
            for (int k = 1; k < 16; k++) {
                double complex z = c + cexp(I * 4 * atan(bu) * k / 16) * (za - c);
                *PUSH(fl, nfl) = (Vec){creal(z), cimag(z), a.z + (b.z - a.z) * k / 16};
            }
        }
        *PUSH(fl, nfl) = b;
    }
}
static double plen(const Prim *p) {
    double s = 0;
    for (int i = 0; p->type == LINE && i + 1 < p->np; i++) {
        Vec d = sub(p->pt[i + 1], p->pt[i]);
        double c = hypot(d.x, d.y), b = fabs(p->bulge[i]);
        s += b == 0 ? sqrt(dot(d, d)) : 4 * atan(b) * c * (1 + b * b) / (4 * b);
    }
    return s;
}
static double orient(Vec a, Vec b, Vec c) { return (b.x - a.x) * (c.y - a.y) - (b.y - a.y) * (c.x - a.x); }
static int onseg(Vec a, Vec b, Vec c) {
    return fmin(a.x, b.x) <= c.x && c.x <= fmax(a.x, b.x) && fmin(a.y, b.y) <= c.y && c.y <= fmax(a.y, b.y);
}
static int segx(Vec a, Vec b, Vec c, Vec d) {
    double d1 = orient(c, d, a), d2 = orient(c, d, b), d3 = orient(a, b, c), d4 = orient(a, b, d);
    if (((d1 > 0 && d2 < 0) || (d1 < 0 && d2 > 0)) && ((d3 > 0 && d4 < 0) || (d3 < 0 && d4 > 0))) return 1;
    return (d1 == 0 && onseg(c, d, a)) || (d2 == 0 && onseg(c, d, b)) || (d3 == 0 && onseg(a, b, c)) || (d4 == 0 && onseg(a, b, d));
}
static int inpoly(Vec p, const Vec *v, int n) {
    int in = 0;
    for (int i = 0, j = n - 1; i < n; j = i++)
        if ((v[i].y > p.y) != (v[j].y > p.y) && p.x < (v[j].x - v[i].x) * (p.y - v[i].y) / (v[j].y - v[i].y) + v[i].x) in = !in;
    return in;
}
/* 0 In (wholly inside), 1 Out (wholly outside), 2 On (crossing the outline or both) */
static int classify(const Vec *p, int n, const Vec *poly, int m) {
    int ne = m >= 3 ? m : m - 1;
    for (int j = 0; j < ne; j++) {
        Vec c = poly[j], d = poly[(j + 1) % m];
        if (n == 1 && orient(c, d, p[0]) == 0 && onseg(c, d, p[0])) return 2;
        for (int i = 0; i + 1 < n; i++) if (segx(p[i], p[i + 1], c, d)) return 2;
    }
    return m >= 3 && inpoly(p[0], poly, m) ? 0 : 1;
}
/* a scan for On takes what is partly inside: the crossing and the wholly inside */
static int scanhit(int cls, int mode) { return cls == mode || (mode == 2 && cls == 0); }
static int clsprim(const Prim *p, const Vec *poly, int m) { flatten(p); return classify(fl, nfl, poly, m); }
static int clsobj(const Obj *o, const Vec *poly, int m) {
    if (!o->np) return classify(&o->hook, 1, poly, m);
    int k[3] = {0, 0, 0};
    for (int i = 0; i < o->np; i++) k[clsprim(&o->p[i], poly, m)]++;
    return k[2] || (k[0] && k[1]) ? 2 : k[0] ? 0 : 1;
}
/* grows the extent e (xlo, ylo, xhi, yhi, in the set frame) by the flattened points */
static void grow(double e[4]) {
    for (int k = 0; k < nfl; k++) {
        Vec l = toL(fl[k]);
        e[0] = fmin(e[0], l.x); e[1] = fmin(e[1], l.y); e[2] = fmax(e[2], l.x); e[3] = fmax(e[3], l.y);
    }
}
/* extent of an object in the set frame (the hook for an empty object) */
static void extent(const Obj *o, double e[4]) {
    e[0] = e[1] = INFINITY; e[2] = e[3] = -INFINITY;
    for (int i = 0; i < (o->np ? o->np : 1); i++) {
        if (o->np) flatten(&o->p[i]); else nfl = 0, *PUSH(fl, nfl) = o->hook;
        grow(e);
    }
}
/* '*' is any run without ':', '**' any run; an empty pattern matches everything */
static int wild(const char *p, const char *s) {
    if (!*p) return !*s;
    if (p[0] == '*' && p[1] == '*') { for (p += 2;; s++) { if (wild(p, s)) return 1; if (!*s) return 0; } }
    if (*p == '*') { for (p++;; s++) { if (wild(p, s)) return 1; if (!*s || *s == ':') return 0; } }
    return *p == *s && wild(p + 1, s + 1);
}
static int match(const char *pat, const char *name) { return !*pat || wild(pat, name); }

/* ---- drawing file ---- */
static locale_t cloc(void) {
    static locale_t c;
    if (!c) c = newlocale(LC_ALL_MASK, "C", (locale_t)0);
    return c;
}
static void wstr(FILE *f, const char *s) {
    fputc(' ', f); fputc('"', f);
    for (; *s; s++) {
        if (*s == '"' || *s == '\\') fputc('\\', f), fputc(*s, f);
        else if (*s == '\n') fputs("\\n", f);
        else if (*s == '\t') fputs("\\t", f);
        else if (*s != '\r') fputc(*s, f);
    }
    fputc('"', f);
}
static void wnum(FILE *f, double v, char sep) {
    char b[40];
    snprintf(b, sizeof b, "%.15g", v);
    if (strtod(b, NULL) != v) snprintf(b, sizeof b, "%.17g", v);
    fputc(sep, f); fputs(b, f);
}
static void wvec(FILE *f, Vec v) { wnum(f, v.x, ' '); wnum(f, v.y, ','); wnum(f, v.z, ','); }
static void writedrw(const Drw *g, FILE *f) {
    locale_t old = uselocale(cloc());
    fputs("# Drawing of the CAD stand-in (see stubs/cad/mgdslink.c)\nSCALE", f);
    wnum(f, g->scale, ' ');
    fputc('\n', f);
    for (int i = 0; i < g->nmn; i++) {
        Mnem *m = &g->mn[i];
        fputs("MNEM", f); wstr(f, m->name);
        fprintf(f, " %d %d %d %d", m->type, m->maxn, m->min, m->max);
        wstr(f, m->prompt); wstr(f, m->words); fputc('\n', f);
    }
    for (int i = 0; i < g->nlay; i++) {
        Lay *L = &g->lay[i];
        fprintf(f, "LAYER %d", L->llink); wstr(f, L->name); fputc('\n', f);
        for (int j = 0; j < L->no; j++) {
            Obj *o = &L->o[j];
            fprintf(f, "OBJECT %d", o->vlink); wstr(f, o->name);
            wvec(f, o->hook); wvec(f, o->axes); wnum(f, o->scale, ' '); fputc('\n', f);
            for (int k = 0; k < o->natt; k++) { fputs("ATT", f); wstr(f, o->att[k].mnem); wstr(f, o->att[k].val); fputc('\n', f); }
            for (int k = 0; k < o->np; k++) {
                Prim *p = &o->p[k];
                fprintf(f, "%s %d %d", p->type == LINE ? "LINE" : "TEXT", p->plink, p->colour);
                if (p->type == TEXT) { wstr(f, p->cstyle); wstr(f, p->just); wvec(f, p->pt[0]); wstr(f, p->text); }
                else {
                    wstr(f, p->lstyle);
                    for (int n = 0; n < p->np; n++) { wvec(f, p->pt[n]); if (p->bulge[n] != 0) fputc(' ', f), wnum(f, p->bulge[n], '~'); }
                }
                fputc('\n', f);
            }
        }
    }
    uselocale(old);
}
/* next token of a line: a quoted string (unescaped in place) or a bare word; NULL at the end */
static char *tok(char **pp) {
    char *p = *pp, *t, *w;
    while (*p == ' ' || *p == '\t') p++;
    if (!*p) return NULL;
    if (*p == '"') {
        for (t = w = ++p; *p && *p != '"'; p++) {
            if (*p == '\\' && p[1]) p++, *w++ = *p == 'n' ? '\n' : *p == 't' ? '\t' : *p;
            else *w++ = *p;
        }
        if (*p) p++;
        *w = 0;
    } else {
        for (t = p; *p && *p != ' ' && *p != '\t'; p++);
        if (*p) *p++ = 0;
    }
    *pp = p;
    return t;
}
static int num(const char *t, double *v) { char *e; *v = strtod(t, &e); return e != t && !*e; }
static int inum(const char *t, int *v) { double d; if (!num(t, &d) || d != (int)d) return 0; *v = (int)d; return 1; }
static int vec(const char *t, Vec *v) {
    char *e;
    v->x = strtod(t, &e); if (*e != ',') return 0;
    v->y = strtod(e + 1, &e); v->z = 0;
    if (*e == ',') v->z = strtod(e + 1, &e);
    return !*e;
}
static Mnem *defmnem(Drw *g, const char *name) {
    Mnem *m = mnem(g, name);
    if (!m) { m = PUSH(g->mn, g->nmn); memset(m, 0, sizeof *m); m->name = sdup(name); m->prompt = sdup(""); m->words = sdup(""); }
    return m;
}
static void setatt(Obj *o, const char *m, const char *v) {
    for (int i = 0; i < o->natt; i++) if (!strcmp(o->att[i].mnem, m)) { set(&o->att[i].val, v); return; }
    Att *a = PUSH(o->att, o->natt);
    a->mnem = sdup(m); a->val = sdup(v);
}
static void addlayer(Drw *g, int l, const char *name) {
    Lay *L = PUSH(g->lay, g->nlay);
    memset(L, 0, sizeof *L);
    L->llink = l; L->name = sdup(name);
    if (l >= g->nextl) g->nextl = l + 1;
}
static int record(Drw *g, char *kw, char **a, int n) {
    Lay *L = g->nlay ? &g->lay[g->nlay - 1] : NULL;
    Obj *o = L && L->no ? &L->o[L->no - 1] : NULL;
    int l, c, v[4];
    double s;
    Vec h, x;
    if (!strcmp(kw, "SCALE")) return n == 1 && num(a[0], &g->scale);
    if (!strcmp(kw, "MNEM")) {
        if (n != 7 || !inum(a[1], &v[0]) || !inum(a[2], &v[1]) || !inum(a[3], &v[2]) || !inum(a[4], &v[3])) return 0;
        Mnem *m = defmnem(g, a[0]);
        m->type = v[0]; m->maxn = v[1]; m->min = v[2]; m->max = v[3];
        set(&m->prompt, a[5]); set(&m->words, a[6]);
        return 1;
    }
    if (!strcmp(kw, "LAYER")) {
        if (n != 2 || !inum(a[0], &l) || l < 1 || lay(g, l)) return 0;
        addlayer(g, l, a[1]);
        return 1;
    }
    if (!strcmp(kw, "OBJECT")) {
        if (!L || n != 5 || !inum(a[0], &l) || l < 1 || obj(g, L->llink, l) || !vec(a[2], &h) || !vec(a[3], &x) || !num(a[4], &s)) return 0;
        o = PUSH(L->o, L->no);
        memset(o, 0, sizeof *o);
        o->vlink = l; o->name = sdup(a[1]); o->hook = h; o->axes = x; o->scale = s; o->nextp = 1;
        if (l >= g->nextv) g->nextv = l + 1;
        return 1;
    }
    if (!strcmp(kw, "ATT")) {
        if (!o || n != 2) return 0;
        defmnem(g, a[0]);
        setatt(o, a[0], a[1]);
        return 1;
    }
    int istext = !strcmp(kw, "TEXT");
    if ((!istext && strcmp(kw, "LINE")) || !o || n < 4 || !inum(a[0], &l) || l < 1 || pri(o, l) || !inum(a[1], &c)) return 0;
    if (istext && (n != 6 || !vec(a[4], &h))) return 0;
    Prim p = {l, istext ? TEXT : LINE, c, 0, sdup(istext ? "DEFAULT" : a[2]), sdup(istext ? a[2] : "DEFAULT"),
              sdup(istext ? a[3] : "BL"), sdup(istext ? a[5] : ""), NULL, NULL};
    for (int i = istext ? 4 : 3; i < (istext ? 5 : n); i++) {
        if (*a[i] == '~' && p.np && num(a[i] + 1, &p.bulge[p.np - 1])) continue;
        if (!vec(a[i], &h)) { freeprim(&p); return 0; }
        p.bulge = xrealloc(p.bulge, sizeof *p.bulge * (p.np + 1));
        p.bulge[p.np] = 0;
        *PUSH(p.pt, p.np) = h;
    }
    if (p.np < (istext ? 1 : 2)) { freeprim(&p); return 0; }
    *PUSH(o->p, o->np) = p;
    if (l >= o->nextp) o->nextp = l + 1;
    return 1;
}
/* parses a whole drawing text (modified in place); on error fills err and returns 0 */
static int readdrw(char *src, Drw *g, char *err, size_t errn) {
    locale_t old = uselocale(cloc());
    memset(g, 0, sizeof *g);
    g->scale = 1; g->nextl = g->nextv = 1;
    char **t = NULL;
    int ln = 0, ok = 1, nt = 0;
    for (char *line = src, *next; ok && line; line = next) {
        if ((next = strchr(line, '\n'))) *next++ = 0;
        ln++;
        line[strcspn(line, "\r")] = 0;
        nt = 0;
        for (char *p = line, *w; (w = tok(&p));) *PUSH(t, nt) = w;
        if (nt && *t[0] != '#' && !(ok = record(g, t[0], t + 1, nt - 1))) snprintf(err, errn, "line %d: bad %.20s record", ln, t[0]);
    }
    free(t);
    if (ok && !g->nlay) addlayer(g, 1, "Default");
    if (!ok) freedrw(g);
    uselocale(old);
    return ok;
}
static char *slurp(const char *path) {
    FILE *f = fopen(path, "rb");
    if (!f) return NULL;
    char *b = NULL; size_t n = 0, r;
    do { b = xrealloc(b, n + 65536); r = fread(b + n, 1, 65536, f); n += r; } while (r > 0);
    int e = ferror(f) ? errno : 0;
    fclose(f);
    if (e) { free(b); errno = e; return NULL; }
    b[n] = 0;
    return b;
}
static int writefile(const char *fn, Doc *d, const char *path) {
    FILE *f = fopen(path, "w");
    char what[PATH_MAX + 64];
    if (f) { writedrw(&d->g, f); if (!ferror(f) & !fclose(f)) return 1; }
    snprintf(what, sizeof what, "cannot write %s: %s", path, strerror(errno));
    return fail(fn, E_CANTWRITE, what);
}
/* backslashes to slashes, made absolute */
static char *abspath(const char *in) {
    char *p = sdup(in), r[PATH_MAX], *s;
    for (s = p; *s; s++) if (*s == '\\') *s = '/';
    if (realpath(p, r)) { free(p); return sdup(r); }
    s = strrchr(p, '/');
    char dir[PATH_MAX];
    if (s) { snprintf(dir, sizeof dir, "%.*s", (int)(s - p), p); if (!*dir) strcpy(dir, "/"); } else strcpy(dir, ".");
    if (realpath(dir, r)) {
        char *o = xrealloc(NULL, strlen(r) + strlen(p) + 2);
        sprintf(o, "%s/%s", strcmp(r, "/") ? r : "", s ? s + 1 : p);
        free(p);
        return o;
    }
    return p;
}
static const char *base(const char *p) { const char *s = strrchr(p, '/'); return s ? s + 1 : p; }
static const char *stubfile(const char *name) {
    static char dir[PATH_MAX], p[PATH_MAX + 64];
    const char *t = getenv("TMPDIR");
    snprintf(dir, sizeof dir, "%s/cadstub-%d", t && *t ? t : "/tmp", (int)getuid());
    mkdir(dir, 0700);
    snprintf(p, sizeof p, "%s/%s", dir, name);
    return p;
}
static const char *blankpath(void) {
    const char *p = stubfile("blank.man");
    FILE *f;
    if (access(p, F_OK) && (f = fopen(p, "w"))) fputs("# Blank drawing of the CAD stand-in\n", f), fclose(f);
    return p;
}

/* ---- document state ---- */
static void snap(Doc *d) {
    size_t n;
    free(d->undo);
    FILE *f = open_memstream(&d->undo, &n);
    writedrw(&d->g, f);
    fclose(f);
}
static void selprune(Doc *d) {
    int k = 0;
    for (int i = 0; i < d->nsel; i++) {
        PriTriple e = d->sel[i];
        Obj *o = obj(&d->g, e.llink, e.vlink);
        if (o && (!e.plink || pri(o, e.plink))) d->sel[k++] = e;
    }
    d->nsel = k;
}
static void fixcur(Doc *d) {
    Obj *o = obj(&d->g, d->cl, d->co);
    if (!lay(&d->g, d->cl)) d->cl = 0;
    if (!o) d->co = 0;
    if (!pri(o, d->cp)) d->cp = 0;
    if (!lay(&d->g, d->sl)) d->sl = d->g.lay[0].llink;
    if (!obj(&d->g, d->sl, d->so)) d->so = 0;
    if (!pri(obj(&d->g, d->ol, d->oo), d->op)) d->op = 0;
    selprune(d);
}
static void freedoc(Doc *d) {
    freedrw(&d->g);
    free(d->path); free(d->wnd); free(d->undo); free(d->lstyle); free(d->cstyle); free(d->just); free(d->edit);
    free(d->sel); free(d->os); free(d->ps); free(d->scan); free(d->selp); free(d);
}
static char *docid(const Doc *d) { static char b[32]; snprintf(b, sizeof b, "DOC%d", d->id); return b; }

/* ---- selection ---- */
static int selfind(Doc *d, int l, int v, int p) {
    for (int i = 0; i < d->nsel; i++) if (d->sel[i].llink == l && d->sel[i].vlink == v && d->sel[i].plink == p) return i;
    return -1;
}
static void seladd(Doc *d, int l, int v, int p) { if (selfind(d, l, v, p) < 0) *PUSH(d->sel, d->nsel) = (PriTriple){l, v, p}; }
static void seldel(Doc *d, int i) { if (i >= 0) memmove(&d->sel[i], &d->sel[i + 1], sizeof *d->sel * (--d->nsel - i)); }
static void seldelobj(Doc *d, int l, int v) {
    for (int i = d->nsel - 1; i >= 0; i--) if (d->sel[i].llink == l && d->sel[i].vlink == v) seldel(d, i);
}
/* the selection as distinct objects (objs) or as primitives, into xl/nxl */
static void expand(Doc *d, int objs) {
    nxl = 0;
    for (int i = 0; i < d->nsel; i++) {
        PriTriple e = d->sel[i];
        Obj *o = obj(&d->g, e.llink, e.vlink);
        int k;
        if (!o) continue;
        if (objs) {
            for (k = 0; k < nxl && (xl[k].llink != e.llink || xl[k].vlink != e.vlink); k++);
            if (k == nxl) *PUSH(xl, nxl) = (PriTriple){e.llink, e.vlink, 0};
        } else if (e.plink) { if (pri(o, e.plink)) *PUSH(xl, nxl) = e; }
        else for (k = 0; k < o->np; k++) *PUSH(xl, nxl) = (PriTriple){e.llink, e.vlink, o->p[k].plink};
    }
}
/* the selection rewritten in the form of mode m (whole objects or primitives) */
static void normsel(Doc *d, int m) {
    expand(d, m == 1);
    d->nsel = 0;
    for (int i = 0; i < nxl; i++) *PUSH(d->sel, d->nsel) = xl[i];
}
static int isprisel(Doc *d, int l, int v, int p) { return selfind(d, l, v, 0) >= 0 || selfind(d, l, v, p) >= 0; }
enum { S_COLOUR, S_LSTYLE, S_CSTYLE, S_JUST };
static void restyle(Doc *d, int what, int colour, const char *s) {
    expand(d, 0);
    if (nxl) snap(d);
    for (int i = 0; i < nxl; i++) {
        Prim *p = pri(obj(&d->g, xl[i].llink, xl[i].vlink), xl[i].plink);
        if (what == S_COLOUR) p->colour = colour;
        else if (what == S_LSTYLE) set(&p->lstyle, s);
        else if (p->type == TEXT) set(what == S_CSTYLE ? &p->cstyle : &p->just, s);
    }
}

/* ---- creation ---- */
static Obj *newobj(Doc *d, int l, const char *name, Vec hook) {
    Lay *L = lay(&d->g, l);
    Obj *o = PUSH(L->o, L->no);
    memset(o, 0, sizeof *o);
    o->vlink = d->g.nextv++; o->name = sdup(name); o->hook = hook; o->axes = d->ang; o->scale = d->g.scale; o->nextp = 1;
    return o;
}
/* the set object, made in the set layer when there is none */
static Obj *target(Doc *d) {
    Obj *o = obj(&d->g, d->sl, d->so);
    if (o) return o;
    if (!lay(&d->g, d->sl)) d->sl = d->g.lay[0].llink;
    o = newobj(d, d->sl, "", d->pen);
    d->so = o->vlink;
    return o;
}
static Prim *newprim(Doc *d, Obj *o, int type, int np) {
    Prim *p = PUSH(o->p, o->np);
    memset(p, 0, sizeof *p);
    p->plink = o->nextp++; p->type = type; p->colour = d->colour; p->np = np;
    p->lstyle = sdup(d->lstyle); p->cstyle = sdup(d->cstyle); p->just = sdup(d->just); p->text = sdup("");
    p->pt = calloc(np, sizeof *p->pt); p->bulge = calloc(np, sizeof *p->bulge);
    return p;
}
/* a new primitive becomes current and the selection; LineTo no longer extends a line */
static int made(Doc *d, Obj *o, int plink) {
    d->cl = d->sl; d->co = o->vlink; d->cp = plink;
    d->nsel = 0;
    seladd(d, d->sl, o->vlink, plink);
    d->op = 0;
    return 1;
}
static int validname(const char *s) {
    if (!*s) return 0;
    for (; *s; s++) if ((unsigned char)*s < 32 || *s == '*' || *s == '?') return 0;
    return 1;
}
static void delobj(Doc *d, int l, int v) {
    Lay *L = lay(&d->g, l);
    for (int i = 0; L && i < L->no; i++)
        if (L->o[i].vlink == v) { freeobj(&L->o[i]); memmove(&L->o[i], &L->o[i + 1], sizeof *L->o * (--L->no - i)); return; }
}
static void delprim(Obj *o, int p) {
    for (int i = 0; o && i < o->np; i++)
        if (o->p[i].plink == p) { freeprim(&o->p[i]); memmove(&o->p[i], &o->p[i + 1], sizeof *o->p * (--o->np - i)); return; }
}
static void tocb(Doc *d) {
    for (int i = 0; i < nclip; i++) freeprim(&clip[i]);
    nclip = 0;
    expand(d, 0);
    for (int i = 0; i < nxl; i++) *PUSH(clip, nclip) = cpprim(pri(obj(&d->g, xl[i].llink, xl[i].vlink), xl[i].plink));
}
static void delsel(Doc *d) {
    for (int i = 0; i < d->nsel; i++) {
        PriTriple e = d->sel[i];
        if (e.plink) delprim(obj(&d->g, e.llink, e.vlink), e.plink); else delobj(d, e.llink, e.vlink);
    }
    d->nsel = 0;
    fixcur(d);
}
/* p' = to + Rz(rotation) * scale * (p - from), all in world coordinates */
static Vec move(Vec p, Vec from, Vec to, double s, double r) {
    Vec q = mulv(sub(p, from), s);
    return add(to, (Vec){q.x * cos(r) - q.y * sin(r), q.x * sin(r) + q.y * cos(r), q.z});
}

/* ===================== A. Conversation / session ===================== */
API int CadConvStart(void) { return ++convs > 1 ? 2 : 1; }
API int CadConvStop(void) { if (convs > 0) convs--; return 1; }
API int CadGetSessionCount(void) { return sessions; }
API int CadStartMicroGDS(int32_t fileType, int32_t timeout) { (void)fileType; (void)timeout; sessions = 1; return 1; }

/* ===================== B. Errors ===================== */
API int CadClearErrors(void) { nerr = 0; etext[0] = 0; return 1; }
API int CadGetErrorTextWF(u16 *b, int32_t cap) { return out(b, cap, etext); }
API int CadGetNumErrorsOccurred(void) { return nerr; }
API int CadGetErrorsOccurred(int32_t *list, int32_t max) {
    for (int i = 0; list && i < nerr && i < max; i++) list[2 * i] = errs[i][0], list[2 * i + 1] = errs[i][1];
    return 1;
}
API int CadErrorOccurred(int32_t type, int32_t code) {
    for (int i = 0; i < nerr; i++) if (errs[i][0] == type && errs[i][1] == code) return 1;
    return 0;
}

/* ===================== C. Documents / files ===================== */
API int CadOpenFileW(const u16 *fileName) {
    char *path = abspath(A(fileName)), *bl = abspath(blankpath()), *text, err[256];
    int blank = !strcmp(path, bl);
    free(bl);
    if (!(text = blank ? sdup("") : slurp(path))) {
        snprintf(err, sizeof err, "cannot read %.200s: %s", path, strerror(errno));
        free(path);
        return fail(__func__, E_CANTREAD, err);
    }
    Doc *d = calloc(1, sizeof *d);
    int ok = readdrw(text, &d->g, err, sizeof err);
    free(text);
    if (!ok) { free(path); free(d); return fail(__func__, E_READ, err); }
    d->id = ++lastid;
    if (blank) {
        char n[32];
        snprintf(n, sizeof n, "Untitled%d.man", d->id);
        free(path);
        path = sdup(stubfile(n));
    }
    d->path = path; d->wnd = sdup(base(path));
    d->cl = d->sl = d->g.lay[0].llink;
    d->colour = 1; d->lstyle = sdup("DEFAULT"); d->cstyle = sdup("DEFAULT"); d->just = sdup("BL"); d->edit = sdup("");
    d->mode = 1;
    *PUSH(docs, ndocs) = d;
    D = d;
    return 1;
}
API int CadCloseFile(int32_t drgSave) {
    DOC(0);
    if (drgSave == 2 && !writefile(__func__, D, D->path)) return 0;
    int i = 0;
    while (docs[i] != D) i++;
    memmove(&docs[i], &docs[i + 1], sizeof *docs * (--ndocs - i));
    freedoc(D);
    D = ndocs ? docs[ndocs - 1] : NULL;
    return -1;
}
API int CadDocSave(void) { DOC(0); return writefile(__func__, D, D->path) ? -1 : 0; }
API int CadSaveAsW(const u16 *fileName) {
    DOC(0);
    char *p = abspath(A(fileName));
    if (!writefile(__func__, D, p)) { free(p); return 0; }
    if (same(D->wnd, base(D->path))) set(&D->wnd, base(p));
    free(D->path);
    D->path = p;
    return 1;
}
API int CadDocFirstWF(u16 *b, int32_t cap) {
    out(b, cap, "");
    if (!ndocs) return FAIL(E_REQDOC);
    D = docs[0];
    iter = D->id;
    return out(b, cap, docid(D));
}
API int CadDocNextWF(u16 *b, int32_t cap) {
    out(b, cap, "");
    for (int i = 0; i < ndocs; i++)
        if (docs[i]->id > iter) { D = docs[i]; iter = D->id; return out(b, cap, docid(D)); }
    return 0;
}
API int CadDocFindW(int32_t byName, const u16 *docNameOrID) {
    const char *s = A(docNameOrID);
    for (int i = 0; i < ndocs; i++) {
        Doc *d = docs[i];
        if (byName ? same(d->path, s) || same(base(d->path), s) || same(d->wnd, s) : same(docid(d), s)) { D = d; return 1; }
    }
    return FAIL(E_NODOC);
}
API int CadDocResynch(void) { return 1; }
API int CadDocActivateWF(u16 *b, int32_t cap) { DOC(0); return out(b, cap, D->path); }
API int CadDocGetCurIDWF(u16 *b, int32_t cap) { DOC(0); return out(b, cap, docid(D)); }
API int CadDocGetCurNameWF(u16 *b, int32_t cap) { DOC(0); return out(b, cap, D->path); }
API int CadDocGetNameWF(u16 *b, int32_t cap) { DOC(0); return out(b, cap, D->path); }
API int CadGetSetDataWF(u16 *b, int32_t cap) { DOC(0); return out(b, cap, D->path); }
API int CadGetPrefBlankManFileWF(u16 *b, int32_t cap) { return out(b, cap, blankpath()); }
/* No CAD window stands behind the stand-in, so its title is empty: AppActivate("") then
 * returns without raising a window. */
API int CadGetTitleWF(u16 *b, int32_t cap) { return out(b, cap, ""); }
API int CadGetXMLDoctypeWF(u16 *b, int32_t cap, const u16 *element) {
    char t[600];
    snprintf(t, sizeof t, "<?xml version=\"1.0\"?>\n<!DOCTYPE %.500s>\n", A(element));
    return out(b, cap, t);
}
API int CadGetStyleMapNameWF(u16 *b, int32_t cap) { return out(b, cap, stubfile("stylemap.xml")); }
API int CadGetPrefDXFLineTypeFileWF(u16 *b, int32_t cap) { return out(b, cap, stubfile("linetypes.lin")); }
API int CadGetPrefDXFTextStyleFileWF(u16 *b, int32_t cap) { return out(b, cap, stubfile("textstyles.txt")); }
API int CadPlotWnd(void) { return D ? -1 : FAIL(E_PRINT); }
API int CadPlotSetup(void) { return -1; }
API int CadPlotViewExW(const u16 *options) { (void)options; return D ? 1 : FAIL(E_PRINT); }

/* ===================== D. Layers ===================== */
API int CadCurLayLink(int32_t l) {
    DOC(0);
    if (!lay(&D->g, l)) return FAIL(E_LAYLINK);
    D->cl = l; D->co = D->cp = 0;
    return 1;
}
API int CadGetCurLayLink(void) { DOC(-1); return D->cl; }
API int CadGetCurLayNameWF(u16 *b, int32_t cap) {
    DOC(0);
    Lay *L = lay(&D->g, D->cl);
    return L ? out(b, cap, L->name) : FAIL(E_NOCURLAY);
}
API int CadResetLayer(void) {
    DOC(0);
    if (!lay(&D->g, D->cl)) return FAIL(E_NOCURLAY);
    if (D->sl != D->cl) D->so = 0, D->op = 0;
    D->sl = D->cl;
    return 1;
}
API int CadGetSetLayLink(void) { DOC(-1); return D->sl; }

/* ===================== E. Objects ===================== */
API int CadCurObjLink(int32_t v) {
    DOC(0);
    if (!lay(&D->g, D->cl)) return FAIL(E_NOCURLAY);
    if (!obj(&D->g, D->cl, v)) return FAIL(E_OBJLINK);
    D->co = v; D->cp = 0;
    return 1;
}
API int CadCurObject(int32_t l, int32_t v) {
    DOC(0);
    if (!lay(&D->g, l)) return FAIL(E_LAYLINK);
    if (!obj(&D->g, l, v)) return FAIL(E_OBJLINK);
    D->cl = l; D->co = v; D->cp = 0;
    return 1;
}
API int CadGetCurObjLink(void) { DOC(-1); return D->co; }
API int CadGetCurObjNameWF(u16 *b, int32_t cap) { CUROBJ; return out(b, cap, o->name); }
API int CadCurObjNameW(const u16 *objName) {
    CUROBJ;
    const char *s = A(objName);
    if (!validname(s)) return FAIL(E_OBJNAME);
    snap(D);
    set(&obj(&D->g, D->cl, D->co)->name, s);
    return 1;
}
API int CadGetCurObjExtent(double *xlo, double *ylo, double *xhi, double *yhi) {
    CUROBJ;
    double e[4];
    extent(o, e);
    *xlo = e[0]; *ylo = e[1]; *xhi = e[2]; *yhi = e[3];
    return 1;
}
API int CadGetCurObjHook(Vec *hook) { CUROBJ; *hook = toL(o->hook); return 1; }
API int CadGetCurObjAxes(Vec *orient) { CUROBJ; *orient = o->axes; return 1; }
API int CadCurObjAxes(const Vec *orient) { CUROBJ; snap(D); obj(&D->g, D->cl, D->co)->axes = *orient; return 1; }
API int CadGetCurObjScale(double *s) { CUROBJ; *s = o->scale; return 1; }
API int CadGetObjectAxes(Axes *a) {
    CUROBJ;
    a->origin = o->hook;
    a->xAxis = rot(o->axes, (Vec){1, 0, 0}, 0);
    a->yAxis = rot(o->axes, (Vec){0, 1, 0}, 0);
    a->zAxis = rot(o->axes, (Vec){0, 0, 1}, 0);
    a->axesScale = o->scale;
    a->handedness = 1;
    return 1;
}
API int CadResetObject(void) {
    CUROBJ;
    if (D->sl != D->cl || D->so != o->vlink) D->op = 0;
    D->sl = D->cl; D->so = o->vlink;
    return 1;
}
API int CadGetSetObjLink(void) { DOC(-1); return D->so; }
API int CadSetEditObjW(const u16 *objName) { DOC(0); set(&D->edit, A(objName)); return 1; }
API int CadGetSetEditObjWF(u16 *b, int32_t cap) { DOC(0); return out(b, cap, D->edit); }
API int CadRenSelectionW(const u16 *objName) {
    DOC(0);
    const char *s = A(objName);
    if (!validname(s)) return FAIL(E_OBJNAME);
    expand(D, 1);
    if (!nxl) return FAIL(E_NOSEL);
    snap(D);
    for (int i = 0; i < nxl; i++) set(&obj(&D->g, xl[i].llink, xl[i].vlink)->name, s);
    return 1;
}
API int CadGetExtentSize(double *ext) {
    DOC(0);
    double m = 0;
    for (int i = 0; i < D->g.nlay; i++)
        for (int j = 0; j < D->g.lay[i].no; j++) {
            double e[4];
            extent(&D->g.lay[i].o[j], e);
            m = fmax(m, fmax(fmax(fabs(e[0]), fabs(e[1])), fmax(fabs(e[2]), fabs(e[3]))));
        }
    *ext = (m + 100) / fmin(D->g.scale > 0 ? D->g.scale : 1, 1);
    return 1;
}

/* ===================== F. Primitives ===================== */
API int CadCurPriLink(int32_t p) {
    CUROBJ;
    if (!pri(o, p)) return FAIL(E_PRILINK);
    D->cp = p;
    return 1;
}
API int CadCurPrimitive(int32_t l, int32_t v, int32_t p) {
    DOC(0);
    if (!lay(&D->g, l)) return FAIL(E_LAYLINK);
    if (!obj(&D->g, l, v)) return FAIL(E_OBJLINK);
    if (!pri(obj(&D->g, l, v), p)) return FAIL(E_PRILINK);
    D->cl = l; D->co = v; D->cp = p;
    return 1;
}
API int CadGetCurPriLink(void) { DOC(-1); return D->cp; }
API int CadGetCurPriTypeWF(u16 *b, int32_t cap) { CURPRI; return out(b, cap, p->type == LINE ? "LINE" : "TEXT"); }
API int CadGetCurPriNP(void) { Prim *p = curpri(__func__); return p ? p->np : -1; }
API int CadGetCurPriPt(int32_t i, Vec *v) {
    CURPRI;
    if (i < 1 || i > p->np) return FAIL(E_PARAM);
    *v = toL(p->pt[i - 1]);
    return 1;
}
API int CadGetCurPriPts(int32_t n, Vec *arr) {
    CURPRI;
    for (int i = 0; i < n && i < p->np; i++) arr[i] = toL(p->pt[i]);
    return 1;
}
API int CadGetCurPriBulge(int32_t i, Vec *axis, double *bulge) {
    CURPRI;
    if (p->type != LINE) return FAIL(E_NOTLINE);
    if (i < 1 || i > p->np) return FAIL(E_PARAM);
    *axis = (Vec){0, 0, 1};
    *bulge = p->bulge[i - 1] * bsign();
    return 1;
}
API int CadGetCurPriLen(double *len) { CURPRI; *len = plen(p); return 1; }
API int CadGetCurPriTextWF(u16 *b, int32_t cap) { CURPRI; return p->type == TEXT ? out(b, cap, p->text) : FAIL(E_NOTTEXT); }
API int CadCurPriTextW(const u16 *priText) {
    CURPRI;
    if (p->type != TEXT) return FAIL(E_NOTTEXT);
    const char *s = A(priText);
    snap(D);
    set(&curpri(__func__)->text, s);
    return 1;
}
API int CadResetPrim(void) {
    CURPRI;
    D->colour = p->colour;
    set(&D->lstyle, p->lstyle);
    if (p->type == TEXT) set(&D->cstyle, p->cstyle), set(&D->just, p->just);
    return 1;
}

/* ===================== G. Scanning ===================== */
static int objscan(int mode, const char *w, double box[4]) {
    D->nos = D->ios = 0;
    for (int i = 0; i < D->g.nlay; i++)
        for (int j = 0; j < D->g.lay[i].no; j++) {
            Obj *o = &D->g.lay[i].o[j];
            double e[4];
            if (!match(w, o->name)) continue;
            if (box) {
                extent(o, e);
                if (e[2] < box[0] || e[0] > box[2] || e[3] < box[1] || e[1] > box[3]) continue;
            } else if (!scanhit(clsobj(o, D->scan, D->nscan), mode)) continue;
            *PUSH(D->os, D->nos) = (ObjPair){D->g.lay[i].llink, o->vlink};
        }
    if (!D->nos) return 0;
    D->cl = D->os[0].llink; D->co = D->os[0].vlink; D->cp = 0;
    return 1;
}
API int CadObjectScanAreaW(const u16 *scanEH, const u16 *wild, double left, double top, double right, double bottom) {
    (void)scanEH;
    DOC(0);
    double box[4] = {fmin(left, right), fmin(top, bottom), fmax(left, right), fmax(top, bottom)};
    return objscan(0, A(wild), box);
}
API int CadObjectScanPolyW(int32_t scan, const u16 *scanEH, const u16 *wild) {
    (void)scanEH;
    DOC(0);
    if (!D->nscan) return FAIL(E_SCANLINE);
    return objscan(scan, A(wild), NULL);
}
API int CadObjectNext(void) {
    DOC(0);
    while (D->ios + 1 < D->nos) {
        ObjPair e = D->os[++D->ios];
        if (obj(&D->g, e.llink, e.vlink)) { D->cl = e.llink; D->co = e.vlink; D->cp = 0; return 1; }
    }
    D->ios = D->nos;
    return 0;
}
static int priscan(Obj *o, int mode) {
    D->pl = D->cl; D->po = D->co; D->nps = D->ips = 0;
    for (int i = 0; i < o->np; i++)
        if (mode < 0 || scanhit(clsprim(&o->p[i], D->scan, D->nscan), mode)) *PUSH(D->ps, D->nps) = o->p[i].plink;
    D->cp = D->nps ? D->ps[0] : 0;
    return D->nps > 0;
}
API int CadPrimScanW(const u16 *scanEH) { (void)scanEH; CUROBJ; return priscan(o, -1); }
API int CadPrimScanPolyW(int32_t scan, const u16 *scanEH) {
    (void)scanEH;
    CUROBJ;
    if (!D->nscan) return FAIL(E_SCANLINE);
    return priscan(o, scan);
}
API int CadPrimNext(void) {
    DOC(0);
    Obj *o = obj(&D->g, D->pl, D->po);
    while (o && D->ips + 1 < D->nps)
        if (pri(o, D->ps[++D->ips])) { D->cl = D->pl; D->co = D->po; D->cp = D->ps[D->ips]; return 1; }
    D->ips = D->nps;
    D->cp = 0;
    return 0;
}
static int setpoly(const char *fn, Vec **dst, int *nd, int n, const Vec *pts) {
    if (!need(fn)) return 0;
    if (n < 1 || !pts) return fail(fn, E_PARAM, "a polygon needs at least one point");
    *dst = xrealloc(*dst, sizeof **dst * n);
    for (int i = 0; i < n; i++) (*dst)[i] = toW(pts[i]);
    *nd = n;
    return 1;
}
API int CadSetScanPoly(int32_t n, Vec *pts) { return setpoly(__func__, D ? &D->scan : NULL, D ? &D->nscan : NULL, n, pts); }

/* ===================== H. Selection ===================== */
API int CadSelectObject(void) { DOC(0); normsel(D, 1); D->mode = 1; return 1; }
/* SelectPrim starts a new selection: the program copies the selected lines out, calls it, then
 * selects only those it keeps (texts in MnuAibanleave, circles in MnuFindCircle); from object mode
 * it then selects, colours and deselects one line at a time (MnuReverseWeb, MnuGiveWebColor), or
 * gathers the piece lines of the listed objects to cut (MnuDelPiece). */
API int CadSelectPrim(void) { DOC(0); D->nsel = 0; D->mode = 2; return 1; }
API int CadGetSelectMode(void) { DOC(-1); return D->mode; }
API int CadSelectAdd(void) {
    if (D && D->mode == 2) {
        CURPRI;
        (void)p;
        if (selfind(D, D->cl, D->co, 0) < 0) seladd(D, D->cl, D->co, D->cp);
    } else {
        CUROBJ;
        seldelobj(D, D->cl, o->vlink);
        seladd(D, D->cl, o->vlink, 0);
    }
    return 1;
}
API int CadSelectRemove(void) {
    if (D && D->mode == 2) {
        CURPRI;
        (void)p;
        int w = selfind(D, D->cl, D->co, 0);
        if (w >= 0) {
            Obj *o = obj(&D->g, D->cl, D->co);
            seldel(D, w);
            for (int i = 0; i < o->np; i++) if (o->p[i].plink != D->cp) seladd(D, D->cl, D->co, o->p[i].plink);
        } else seldel(D, selfind(D, D->cl, D->co, D->cp));
    } else {
        CUROBJ;
        seldelobj(D, D->cl, o->vlink);
    }
    return 1;
}
API int CadDeselectAll(void) { if (D) D->nsel = 0; return 1; }
API int CadGetNumSelObj(void) { DOC(-1); expand(D, 1); return nxl; }
API int CadGetNumSelPrim(void) { DOC(-1); expand(D, 0); return nxl; }
API int CadGetObjSelections(int32_t n, ObjPair *arr) {
    DOC(0);
    expand(D, 1);
    for (int i = 0; i < n && i < nxl; i++) arr[i] = (ObjPair){xl[i].llink, xl[i].vlink};
    return 1;
}
API int CadGetPriSelections(int32_t n, PriTriple *arr) {
    DOC(0);
    expand(D, 0);
    for (int i = 0; i < n && i < nxl; i++) arr[i] = xl[i];
    return 1;
}
API int CadIsCurObjSelected(void) {
    Obj *o = curobj(__func__);
    if (!o) return -1;
    if (selfind(D, D->cl, o->vlink, 0) >= 0) return 1;
    int k = 0;
    for (int i = 0; i < o->np; i++) k += selfind(D, D->cl, o->vlink, o->p[i].plink) >= 0;
    return !k ? 0 : k == o->np ? 1 : 2;
}
API int CadIsCurPriSelected(void) { Prim *p = curpri(__func__); return p ? isprisel(D, D->cl, D->co, D->cp) : -1; }
API int CadSetSelPoly(int32_t n, Vec *pts) { return setpoly(__func__, D ? &D->selp : NULL, D ? &D->nselp : NULL, n, pts); }
API int CadSelectPoly(int32_t selMode) {
    DOC(0);
    if (selMode < 0 || selMode > 14) return FAIL(E_PARAM);
    if (!D->nselp) return FAIL(E_SCANLINE);
    int want = selMode % 3, op = selMode / 3;   /* op: 0 Sel, 1 Flip, 2 Add, 3 Remove, 4 Keep */
    normsel(D, D->mode);
    PriTriple *m = NULL;
    int nm = 0;
    for (int i = 0; i < D->g.nlay; i++)
        for (int j = 0; j < D->g.lay[i].no; j++) {
            Obj *o = &D->g.lay[i].o[j];
            int l = D->g.lay[i].llink;
            if (D->mode == 1) { if (clsobj(o, D->selp, D->nselp) == want) *PUSH(m, nm) = (PriTriple){l, o->vlink, 0}; }
            else for (int k = 0; k < o->np; k++)
                if (clsprim(&o->p[k], D->selp, D->nselp) == want) *PUSH(m, nm) = (PriTriple){l, o->vlink, o->p[k].plink};
        }
    if (op == 0 || op == 4) {
        PriTriple *old = D->sel;
        int nold = D->nsel;
        D->sel = NULL; D->nsel = 0;
        for (int i = 0; i < nm; i++) {
            int keep = op == 0;
            for (int k = 0; !keep && k < nold; k++) keep = !memcmp(&old[k], &m[i], sizeof *m);
            if (keep) seladd(D, m[i].llink, m[i].vlink, m[i].plink);
        }
        free(old);
    } else for (int i = 0; i < nm; i++) {
        int at = selfind(D, m[i].llink, m[i].vlink, m[i].plink);
        if (op == 3 || (op == 1 && at >= 0)) seldel(D, at);
        else seladd(D, m[i].llink, m[i].vlink, m[i].plink);
    }
    free(m);
    return 1;
}

/* ===================== I. Attributes and mnemonics ===================== */
API int CadMnemDefLVW(const u16 *mn, int32_t type, int32_t maxNumList, int32_t min, int32_t max, const u16 *prompt, const u16 *wordlist) {
    DOC(0);
    const char *name = A(mn);
    if (!*name) return FAIL(E_MNEMNAME);
    Mnem *m = defmnem(&D->g, name);
    m->type = type; m->maxn = maxNumList; m->min = min; m->max = max;
    set(&m->prompt, A(prompt)); set(&m->words, A(wordlist));
    return 1;
}
API int CadGetMnemDefLVWF(const u16 *mn, int32_t *type, int32_t *maxNumList, int32_t *min, int32_t *max,
                          u16 *prompt, int32_t pcap, u16 *words, int32_t wcap) {
    DOC(0);
    Mnem *m = mnem(&D->g, A(mn));
    if (!m) return FAIL(E_NOMNEM);
    *type = m->type; *maxNumList = m->maxn; *min = m->min; *max = m->max;
    out(prompt, pcap, m->prompt);
    return out(words, wcap, m->words);
}
API int CadAttValW(const u16 *mnemonic, const u16 *attr) {
    CUROBJ;
    const char *m = A(mnemonic), *v = A(attr);
    if (!mnem(&D->g, m)) return FAIL(E_MNEMONIC);
    snap(D);
    setatt(obj(&D->g, D->cl, D->co), m, v);
    return 1;
}
API int CadGetAttValWF(const u16 *mnemonic, u16 *b, int32_t cap) {
    CUROBJ;
    const char *m = A(mnemonic);
    if (!mnem(&D->g, m)) return FAIL(E_ATTDATA);
    for (int i = 0; i < o->natt; i++) if (!strcmp(o->att[i].mnem, m)) return out(b, cap, o->att[i].val);
    return out(b, cap, "");
}

/* ===================== J. Creation ===================== */
API int CadCreateObjectW(const u16 *objName, const Vec *pos) {
    DOC(0);
    const char *s = A(objName);
    if (!validname(s)) return FAIL(E_OBJNAME);
    snap(D);
    if (!lay(&D->g, D->sl)) D->sl = D->g.lay[0].llink;
    Obj *o = newobj(D, D->sl, s, toW(*pos));
    D->cl = D->sl; D->co = D->so = o->vlink; D->cp = 0; D->op = 0;
    return 1;
}
API int CadMoveTo(const Vec *pos) { DOC(0); D->pen = toW(*pos); D->op = 0; return 1; }
API int CadLineTo(const Vec *pos) {
    DOC(0);
    snap(D);
    Vec w = toW(*pos);
    Obj *o = obj(&D->g, D->ol, D->oo);
    Prim *p = pri(o, D->op);
    if (p && D->ol == D->sl && D->oo == D->so) {
        PUSH(p->pt, p->np);
        p->pt[p->np - 1] = w;
        p->bulge = xrealloc(p->bulge, sizeof(double) * p->np);
        p->bulge[p->np - 1] = 0;
    } else {
        o = target(D);
        p = newprim(D, o, LINE, 2);
        p->pt[0] = D->pen; p->pt[1] = w;
        made(D, o, p->plink);
        D->ol = D->sl; D->oo = o->vlink; D->op = p->plink;
    }
    D->pen = w;
    return 1;
}
API int CadPolyline(int32_t n, Vec *pts, double *bulges, Vec *axes) {
    (void)axes;
    DOC(0);
    if (n < 2 || !pts) return FAIL(E_PARAM);
    snap(D);
    Obj *o = target(D);
    Prim *p = newprim(D, o, LINE, n);
    for (int i = 0; i < n; i++) p->pt[i] = toW(pts[i]), p->bulge[i] = bulges ? bulges[i] * bsign() : 0;
    p->bulge[n - 1] = 0;
    return made(D, o, p->plink);
}
static int text(const char *s, const Vec *pos, const char *opts) {
    snap(D);
    Obj *o = target(D);
    Prim *p = newprim(D, o, TEXT, 1);
    p->pt[0] = toW(*pos);
    set(&p->text, s);
    char *c = sdup(opts), *r, *t;
    for (t = strtok_r(c, " ,;", &r); t; t = strtok_r(NULL, " ,;", &r)) {
        char *v = strchr(t, '=');
        if (!v) continue;
        *v++ = 0;
        if (!strcasecmp(t, "JUSTIFICATION") || !strcasecmp(t, "JUST")) set(&p->just, v);
        else if (!strcasecmp(t, "CHARSTYLE")) set(&p->cstyle, v);
        else if (!strcasecmp(t, "COLOUR") || !strcasecmp(t, "COLOR")) p->colour = atoi(v);
    }
    free(c);
    return made(D, o, p->plink);
}
API int CadCreateTextW(const u16 *newText, const Vec *pos) { DOC(0); return text(A(newText), pos, ""); }
API int CadCreateTextExW(const u16 *textStr, const Vec *pos, const u16 *options) { DOC(0); return text(A(textStr), pos, A(options)); }
API int CadCreateCircle(double x, double y, double r) {
    DOC(0);
    if (!(r > 0)) return FAIL(E_PARAM);
    snap(D);
    Obj *o = target(D);
    Prim *p = newprim(D, o, LINE, 3);
    p->pt[0] = p->pt[2] = toW((Vec){x + r, y, 0});
    p->pt[1] = toW((Vec){x - r, y, 0});
    p->bulge[0] = p->bulge[1] = bsign();
    return made(D, o, p->plink);
}
API int CadRegenText(void) { return 1; }

/* ===================== K. Editing ===================== */
API int CadVertexMove(int32_t vertex, const Vec *pos, int32_t redraw) {
    (void)redraw;
    CURPRI;
    Vec w = toW(*pos);
    int k = vertex;
    if (vertex == -1 || vertex == -2) k = vertex == -1 ? 0 : p->np - 1;   /* the near and the far end */
    if (k < 0 || k >= p->np) return FAIL(E_PARAM);
    snap(D);
    curpri(__func__)->pt[k] = w;
    return 1;
}
API int CadCurPriMove(int32_t copyPri, const Vec *from, const Vec *moveTo, double byScale, double rotation) {
    CURPRI;
    Vec f = toW(*from), t = toW(*moveTo);
    snap(D);
    Obj *o = obj(&D->g, D->cl, D->co);
    p = pri(o, D->cp);
    if (copyPri) {
        Prim c = cpprim(p);
        c.plink = o->nextp++;
        *PUSH(o->p, o->np) = c;
        p = &o->p[o->np - 1];
        D->cp = p->plink;
    }
    for (int i = 0; i < p->np; i++) p->pt[i] = move(p->pt[i], f, t, byScale, rotation);
    return 1;
}
API int CadCurPriRotate(const Vec *orient) {
    CURPRI;
    snap(D);
    p = curpri(__func__);
    for (int i = 0; i < p->np; i++) p->pt[i] = add(D->org, rot(*orient, sub(p->pt[i], D->org), 0));
    return 1;
}
API int CadCurObjMove(int32_t copyObj, const Vec *from, const Vec *moveTo, double byScale, double rotation) {
    CUROBJ;
    Vec f = toW(*from), t = toW(*moveTo);
    snap(D);
    o = obj(&D->g, D->cl, D->co);
    if (copyObj) {
        Obj *n = newobj(D, D->cl, "", o->hook);
        o = obj(&D->g, D->cl, D->co);   /* the push may have moved it */
        int v = n->vlink;
        free(n->name);
        *n = *o;
        n->vlink = v; n->name = sdup(o->name);
        n->p = xrealloc(NULL, sizeof *n->p * (o->np + 1)); n->att = xrealloc(NULL, sizeof *n->att * (o->natt + 1));
        for (int i = 0; i < o->np; i++) n->p[i] = cpprim(&o->p[i]);
        for (int i = 0; i < o->natt; i++) n->att[i].mnem = sdup(o->att[i].mnem), n->att[i].val = sdup(o->att[i].val);
        o = n;
        D->co = v; D->cp = 0;
    }
    o->hook = move(o->hook, f, t, byScale, rotation);
    o->axes.z += rotation;
    for (int i = 0; i < o->np; i++)
        for (int k = 0; k < o->p[i].np; k++) o->p[i].pt[k] = move(o->p[i].pt[k], f, t, byScale, rotation);
    return 1;
}
API int CadCurObjRotate(const Vec *orient) {
    CUROBJ;
    snap(D);
    o = obj(&D->g, D->cl, D->co);
    for (int i = 0; i < o->np; i++)
        for (int k = 0; k < o->p[i].np; k++) o->p[i].pt[k] = add(o->hook, rot(*orient, sub(o->p[i].pt[k], o->hook), 0));
    o->axes = add(o->axes, *orient);
    return 1;
}

/* ===================== L. Clipboard / delete / undo ===================== */
API int CadCutSelection(void) {
    DOC(0);
    if (!D->nsel) return FAIL(E_NOSEL);
    snap(D);
    tocb(D);
    delsel(D);
    return 1;
}
API int CadCopySelection(void) { DOC(0); if (!D->nsel) return FAIL(E_NOSEL); tocb(D); return 1; }
API int CadPaste(void) {
    DOC(0);
    if (!nclip) return FAIL(E_PASTE);
    snap(D);
    Obj *o = target(D);
    D->nsel = 0;
    for (int i = 0; i < nclip; i++) {
        Prim c = cpprim(&clip[i]);
        c.plink = o->nextp++;
        *PUSH(o->p, o->np) = c;
        seladd(D, D->sl, o->vlink, c.plink);
    }
    D->cl = D->sl; D->co = o->vlink; D->cp = o->p[o->np - 1].plink; D->op = 0;
    return 1;
}
API int CadDeleteSelection(void) {
    DOC(0);
    if (!D->nsel) return FAIL(E_NOSEL);
    snap(D);
    delsel(D);
    return 1;
}
API int CadUndo(void) {
    DOC(0);
    if (!D->undo) return FAIL(E_UNDO);
    Drw g;
    char err[256];
    int ok = readdrw(D->undo, &g, err, sizeof err);
    free(D->undo);
    D->undo = NULL;
    if (!ok) return fail(__func__, E_UNDO, err);
    /* links stay unused once given out */
    g.nextl = g.nextl > D->g.nextl ? g.nextl : D->g.nextl;
    g.nextv = g.nextv > D->g.nextv ? g.nextv : D->g.nextv;
    for (int i = 0; i < g.nlay; i++)
        for (int j = 0; j < g.lay[i].no; j++) {
            Obj *n = &g.lay[i].o[j], *o = obj(&D->g, g.lay[i].llink, n->vlink);
            if (o && o->nextp > n->nextp) n->nextp = o->nextp;
        }
    freedrw(&D->g);
    D->g = g;
    fixcur(D);
    return 1;
}

/* ===================== M. Set state ===================== */
API int CadSetAxes(Axes *a, int32_t wrt) {
    (void)wrt;   /* every variant is taken as absolute */
    DOC(0);
    Vec x = a->xAxis, y = a->yAxis;
    if (dot(x, x) == 0 || dot(y, y) == 0) D->ang = (Vec){0, 0, 0};
    else {
        x = mulv(x, 1 / sqrt(dot(x, x)));
        y = sub(y, mulv(x, dot(x, y)));
        y = mulv(y, 1 / sqrt(dot(y, y)));
        Vec z = cross(x, y);
        D->ang = (Vec){atan2(y.z, z.z), asin(fmax(-1, fmin(1, -x.z))), atan2(x.y, x.x)};
    }
    D->org = a->origin;
    if (a->axesScale > 0) D->g.scale = a->axesScale;
    a->xAxis = rot(D->ang, (Vec){1, 0, 0}, 0);
    a->yAxis = rot(D->ang, (Vec){0, 1, 0}, 0);
    a->zAxis = rot(D->ang, (Vec){0, 0, 1}, 0);
    a->axesScale = D->g.scale;
    a->handedness = 1;
    return 1;
}
API int CadSetAxesAngle(const Vec *orient) { DOC(0); D->ang = *orient; return 1; }
API int CadGetSetAxesAngle(Vec *orient) { DOC(0); *orient = D->ang; return 1; }
API int CadSetAxesOrg(const Vec *org) { DOC(0); D->org = *org; return 1; }
API int CadGetSetAxesOrg(Vec *org) { DOC(0); *org = D->org; return 1; }
API int CadSetAxesScale(double s) { DOC(0); if (!(s > 0)) return FAIL(E_PARAM); D->g.scale = s; return 1; }
API int CadGetSetAxesScale(double *s) { DOC(0); *s = D->g.scale; return 1; }
API int CadSetColour(int32_t colour) {
    DOC(0);
    if (colour < 0) return FAIL(E_PARAM);
    D->colour = colour;
    restyle(D, S_COLOUR, colour, NULL);
    return 1;
}
API int CadGetSetColour(void) { DOC(-1); return D->colour; }
API int CadSetLineStyleW(const u16 *s) { DOC(0); set(&D->lstyle, A(s)); restyle(D, S_LSTYLE, 0, D->lstyle); return 1; }
API int CadGetSetLineStyleWF(u16 *b, int32_t cap) { DOC(0); return out(b, cap, D->lstyle); }
API int CadSetCharStyleW(const u16 *s) { DOC(0); set(&D->cstyle, A(s)); restyle(D, S_CSTYLE, 0, D->cstyle); return 1; }
API int CadSetJustW(const u16 *s) { DOC(0); set(&D->just, A(s)); restyle(D, S_JUST, 0, D->just); return 1; }
API int CadGetSetUnitsWF(u16 *b, int32_t cap) { out(b, cap, "mm"); return 1; }
API int CadSetXMLCharstyleW(const u16 *defn) { (void)defn; return 1; }
API int CadSetXMLLinestyleW(const u16 *defn) { (void)defn; return 1; }

/* ===================== N. Interaction ===================== */
/* the primitive nearest to w (world) whose object passes the edit filter becomes current */
static void pick(Vec w) {
    double best = INFINITY;
    for (int i = 0; i < D->g.nlay; i++)
        for (int j = 0; j < D->g.lay[i].no; j++) {
            Obj *o = &D->g.lay[i].o[j];
            if (!match(D->edit, o->name)) continue;
            for (int k = 0; k < o->np; k++) {
                flatten(&o->p[k]);
                for (int n = 0; n < nfl; n++) {
                    Vec a = fl[n], b = n + 1 < nfl ? fl[n + 1] : fl[n], d = sub(b, a);
                    double l2 = d.x * d.x + d.y * d.y, t = l2 > 0 ? ((w.x - a.x) * d.x + (w.y - a.y) * d.y) / l2 : 0;
                    t = fmax(0, fmin(1, t));
                    double e = hypot(a.x + t * d.x - w.x, a.y + t * d.y - w.y);
                    if (e < best) best = e, D->cl = D->g.lay[i].llink, D->co = o->vlink, D->cp = o->p[k].plink;
                }
            }
        }
}
API int CadGetArgWF(Vec *argPos, u16 *snap_sb, int32_t snap_max, const u16 *prompt, int32_t snapType) {
    static char *last; static int line; static Vec at;
    (void)prompt; (void)snapType;
    const char *env = getenv("CADSTUB_PICKS");
    char *txt = env && *env ? slurp(env) : NULL, *s = txt, *e, what[160];
    int code = 3, n = 0;
    out(snap_sb, snap_max, "");
    if (env && (!last || strcmp(last, env))) { free(last); last = sdup(env); line = 0; }
    for (; s && *s; s = e) {
        if ((e = strchr(s, '\n'))) *e++ = 0; else e = s + strlen(s);
        s += strspn(s, " \t\r");
        s[strcspn(s, "\r")] = 0;
        if (!*s || *s == '#' || n++ < line) continue;
        line++;
        Vec p = {0, 0, 0};
        char *q;
        locale_t old = uselocale(cloc());
        p.x = strtod(s, &q);
        if (q != s) p.y = strtod(q, &q);
        if (q != s && *(q += strspn(q, " \t,"))) p.z = strtod(q, &q);
        uselocale(old);
        if (q != s && !*(q + strspn(q, " \t"))) {
            at = p;
            if (D) pick(p);
            code = 1;
        } else if (!strcasecmp(s, "Return") || !strcasecmp(s, "Cancel")) code = 3;
        else if (!strcasecmp(s, "Backspace")) code = 2;
        else if (!strcasecmp(s, "DoubleClick")) code = 4;
        else {
            snprintf(what, sizeof what, "%s line %d is not a pick: %.60s", env, n, s);
            code = fail(__func__, E_PARAM, what);
        }
        break;
    }
    free(txt);
    *argPos = D ? toL(at) : at;
    return code;
}
API int CadEchoW(const u16 *echoStr) { (void)echoStr; return 1; }

/* ===================== O. View / window ===================== */
/* The view is the zoom area (left, top, right, bottom); the one before it is kept for
 * DrawLastView. An empty extent leaves the view as it is. */
static void view(double left, double top, double right, double bottom) {
    memcpy(lastzoom, zoom, sizeof zoom);
    zoom[0] = left; zoom[1] = top; zoom[2] = right; zoom[3] = bottom;
}
static void viewext(const double e[4]) { if (e[0] <= e[2]) view(e[0], e[3], e[2], e[1]); }
API int CadDrawExtent(void) {
    double e[4] = {INFINITY, INFINITY, -INFINITY, -INFINITY}, o[4];
    for (int i = 0; D && i < D->g.nlay; i++)
        for (int j = 0; j < D->g.lay[i].no; j++) {
            extent(&D->g.lay[i].o[j], o);
            e[0] = fmin(e[0], o[0]); e[1] = fmin(e[1], o[1]); e[2] = fmax(e[2], o[2]); e[3] = fmax(e[3], o[3]);
        }
    viewext(e);
    return 1;
}
API int CadDrawLastView(void) {
    double t[4];
    memcpy(t, lastzoom, sizeof t);
    view(t[0], t[1], t[2], t[3]);
    return 1;
}
/* padding widens the area about its centre by that percentage of its size */
API int CadZoomArea(double left, double top, double right, double bottom, int32_t padding) {
    double dx = (right - left) * padding / 200.0, dy = (top - bottom) * padding / 200.0;
    view(left - dx, top + dy, right + dx, bottom - dy);
    return 1;
}
API int CadZoomSelection(void) {
    double e[4] = {INFINITY, INFINITY, -INFINITY, -INFINITY};
    for (int i = 0; D && i < D->nsel; i++) {
        Obj *o = obj(&D->g, D->sel[i].llink, D->sel[i].vlink);
        for (int k = 0; o && k < o->np; k++)
            if (!D->sel[i].plink || o->p[k].plink == D->sel[i].plink) { flatten(&o->p[k]); grow(e); }
    }
    viewext(e);
    return 1;
}
API int CadGetZoomArea(double *left, double *top, double *right, double *bottom) {
    *left = zoom[0]; *top = zoom[1]; *right = zoom[2]; *bottom = zoom[3];
    return 1;
}
API int CadWindowRedraw(double left, double top, double right, double bottom) { (void)left; (void)top; (void)right; (void)bottom; return 1; }
API int CadWindowArrange(int32_t arrangement) { (void)arrangement; return 1; }
API int CadSetWndExtent(double xlo, double ylo, double xhi, double yhi) { return CadZoomArea(xlo, yhi, xhi, ylo, 0); }
API int CadGetSetWndPos(int32_t *left, int32_t *top, int32_t *right, int32_t *bottom) {
    *left = wndpos[0]; *top = wndpos[1]; *right = wndpos[2]; *bottom = wndpos[3];
    return 1;
}
API int CadGetSetWndNameWF(u16 *b, int32_t cap) { DOC(0); return out(b, cap, D->wnd); }
/* makes the document with that window name active; otherwise names the active window */
API int CadSetWndNameW(const u16 *wndName) {
    const char *s = A(wndName);
    for (int i = 0; i < ndocs; i++) if (same(docs[i]->wnd, s)) { D = docs[i]; return 1; }
    DOC(0);
    set(&D->wnd, s);
    return 1;
}
API int CadNameSetWndW(const u16 *newname) { DOC(0); set(&D->wnd, A(newname)); return 1; }
API int CadSaveView(void) { return 1; }
