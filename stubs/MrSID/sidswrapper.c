/*
 * Stand-in for the native MrSID wrapper and decoder behind BradaVo's Module functions. The MrSID
 * SDK and its wavelet format are not to be had here, so this small library reads, in place of a
 * MrSID file, a binary PPM (P6) image named .sid, placed by a six-line world file beside it
 * (.sdw), and serves the levels of detail that SidImage asks for: level 0 full size, level -1
 * half, level 1 double. No file is ever locked.
 */
#include <math.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

/* The decoder object; SidImage allocates sizeof(ISidsWrapper), declared to match, for it. */
typedef struct {
    int width, height, loaded, has_world;
    double world[6]; /* x resolution, y rotation, x rotation, y resolution, upper-left x, y */
    unsigned char *rgb;
} SidsWrapper;
_Static_assert(sizeof(SidsWrapper) == 72, "ISidsWrapper in BradaVo's Module.cs has this size");

/* A region read: width x height pixels of 32-bit BGRA, which SidImage copies and frees. */
typedef struct {
    int width, height;
    unsigned char *bits;
} Dib;

static int read_number(FILE *f)
{
    int c, n = -1;
    while ((c = fgetc(f)) == '#' || c == ' ' || c == '\t' || c == '\r' || c == '\n')
        if (c == '#')
            while ((c = fgetc(f)) != '\n' && c != EOF)
                ;
    ungetc(c, f);
    if (fscanf(f, "%d", &n) != 1)
        return -1;
    return n;
}

static void read_world_file(const char *path, SidsWrapper *w)
{
    char name[4096];
    char *dot;
    FILE *f;
    int i;
    strncpy(name, path, sizeof name - 5);
    name[sizeof name - 5] = 0;
    dot = strrchr(name, '.');
    strcpy(dot && !strchr(dot, '/') ? dot : name + strlen(name), ".sdw");
    f = fopen(name, "r");
    if (!f)
        return;
    for (i = 0; i < 6 && fscanf(f, "%lf", &w->world[i]) == 1; i++)
        ;
    w->has_world = (i == 6);
    fclose(f);
}

unsigned char _LoadFile(const char *path, SidsWrapper *w)
{
    FILE *f;
    int width, height, maxval;
    size_t size;
    memset(w, 0, sizeof *w);
    f = fopen(path, "rb");
    if (!f)
        return 0;
    if (fgetc(f) != 'P' || fgetc(f) != '6') {
        fclose(f);
        return 0;
    }
    width = read_number(f);
    height = read_number(f);
    maxval = read_number(f);
    fgetc(f);
    if (width <= 0 || height <= 0 || maxval != 255) {
        fclose(f);
        return 0;
    }
    size = (size_t)width * height * 3;
    w->rgb = malloc(size);
    if (!w->rgb || fread(w->rgb, 1, size, f) != size) {
        free(w->rgb);
        w->rgb = NULL;
        fclose(f);
        return 0;
    }
    fclose(f);
    w->width = width;
    w->height = height;
    w->loaded = 1;
    read_world_file(path, w);
    return 1;
}

/* Nothing is locked, so any password is taken for a loaded file. */
unsigned char _SetPassword(const char *password, SidsWrapper *w) { return (unsigned char)w->loaded; }
unsigned char _IsLocked(SidsWrapper *w) { return 0; }
int _GetWidth(SidsWrapper *w) { return w->width; }
int _GetHeight(SidsWrapper *w) { return w->height; }
unsigned char _IsFileLoaded(SidsWrapper *w) { return (unsigned char)w->loaded; }
unsigned char _HasWorldInfo(SidsWrapper *w) { return (unsigned char)w->has_world; }

/* Levels of detail: full size, then halved while the smaller side keeps a pixel. */
int _GetMaxLevel(SidsWrapper *w)
{
    int side = w->width < w->height ? w->width : w->height;
    int levels = 0;
    for (; side >= 1; side /= 2)
        levels++;
    return levels;
}

static unsigned char world_value(double *value, SidsWrapper *w, int index)
{
    if (!w->has_world)
        return 0;
    *value = w->world[index];
    return 1;
}

unsigned char _GetXResolution(double *value, SidsWrapper *w) { return world_value(value, w, 0); }
unsigned char _GetYRotate(double *value, SidsWrapper *w) { return world_value(value, w, 1); }
unsigned char _GetXRotate(double *value, SidsWrapper *w) { return world_value(value, w, 2); }
unsigned char _GetYResolution(double *value, SidsWrapper *w) { return world_value(value, w, 3); }
unsigned char _GetXU(double *value, SidsWrapper *w) { return world_value(value, w, 4); }
unsigned char _GetYU(double *value, SidsWrapper *w) { return world_value(value, w, 5); }

/*
 * The region of full-size pixels at (cx, cy), width x height, read at the level's scale 2^level
 * (nearest pixel); pixels outside the image are transparent. NULL for no file or an empty region.
 */
Dib *_GetBitmap(int cx, int cy, int width, int height, int level, SidsWrapper *w)
{
    double scale = pow(2.0, level);
    int out_width = (int)(width * scale), out_height = (int)(height * scale);
    int x, y;
    Dib *dib;
    if (!w->loaded || width <= 0 || height <= 0)
        return NULL;
    if (out_width < 1)
        out_width = 1;
    if (out_height < 1)
        out_height = 1;
    dib = calloc(1, sizeof(Dib) + (size_t)out_width * out_height * 4);
    if (!dib)
        return NULL;
    dib->width = out_width;
    dib->height = out_height;
    dib->bits = (unsigned char *)(dib + 1);
    for (y = 0; y < out_height; y++)
        for (x = 0; x < out_width; x++) {
            int sx = cx + (int)((x + 0.5) / scale), sy = cy + (int)((y + 0.5) / scale);
            unsigned char *out = dib->bits + ((size_t)y * out_width + x) * 4;
            if (sx >= 0 && sy >= 0 && sx < w->width && sy < w->height) {
                unsigned char *in = w->rgb + ((size_t)sy * w->width + sx) * 3;
                out[0] = in[2];
                out[1] = in[1];
                out[2] = in[0];
                out[3] = 255;
            }
        }
    return dib;
}
