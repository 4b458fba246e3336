/*
 * Stand-in for the Windows DLLs that Form1 declares (gdi32/GDI32 and user32), for Mono on X11.
 * Only the functions that Form1 calls are here. They work on the X display that DISPLAY names:
 * the screen DC copies the root window's pixels, GetAsyncKeyState reads the X keyboard state.
 * A bitmap handle is the address of a libgdiplus bitmap below 2^31, so that Mono's
 * Bitmap.FromHbitmap (GdipCreateBitmapFromHBITMAP) can clone it from a 32-bit Integer.
 * Built by src/Norrelia.vbproj; mapped to these DLL names by src/App.config.
 */
#define _GNU_SOURCE
#include <X11/Xlib.h>
#include <X11/Xutil.h>
#include <malloc.h>
#include <stdint.h>
#include <stdlib.h>
#include <string.h>
#include <sys/mman.h>

#define HORZRES 8
#define VERTRES 10
#define MAX_DCS 64
#define MAX_BITMAPS 64

typedef struct {
    int used;
    int screen;   /* 1 for the display's DC, 0 for a memory DC */
    int selected; /* bitmap handle selected into a memory DC */
} DC;

typedef struct {
    int handle;    /* page address of the copy of the libgdiplus bitmap */
    void *gpbitmap; /* the libgdiplus bitmap itself */
    uint32_t *pixels;
    int width, height;
    size_t pagelen;
} Bitmap;

extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);
extern int GdipDisposeImage(void *image);
#define PixelFormat32bppARGB 0x26200A

static Display *display;
static DC dcs[MAX_DCS];
static Bitmap bitmaps[MAX_BITMAPS];
static unsigned char keys_down[256];

static Display *open_display(void)
{
    if (!display)
        display = XOpenDisplay(NULL);
    return display;
}

static int new_dc(int screen)
{
    for (int i = 1; i < MAX_DCS; i++) {
        if (!dcs[i].used) {
            dcs[i].used = 1;
            dcs[i].screen = screen;
            dcs[i].selected = 0;
            return i;
        }
    }
    return 0;
}

static DC *find_dc(int hdc)
{
    return hdc > 0 && hdc < MAX_DCS && dcs[hdc].used ? &dcs[hdc] : NULL;
}

static Bitmap *find_bitmap(int handle)
{
    for (int i = 0; i < MAX_BITMAPS; i++)
        if (handle && bitmaps[i].handle == handle)
            return &bitmaps[i];
    return NULL;
}

int CreateDCA(const char *driver, const char *device, const char *output, const void *init)
{
    if (!driver || strcmp(driver, "DISPLAY") != 0 || !open_display())
        return 0;
    return new_dc(1);
}

int CreateCompatibleDC(int hdc)
{
    return new_dc(0);
}

int GetDeviceCaps(int hdc, int index)
{
    if (!find_dc(hdc) || !open_display())
        return 0;
    if (index == HORZRES)
        return DisplayWidth(display, DefaultScreen(display));
    if (index == VERTRES)
        return DisplayHeight(display, DefaultScreen(display));
    return 0;
}

int CreateCompatibleBitmap(int hdc, int width, int height)
{
    Bitmap *bm = NULL;
    for (int i = 0; i < MAX_BITMAPS && !bm; i++)
        if (!bitmaps[i].handle)
            bm = &bitmaps[i];
    if (!bm || !find_dc(hdc) || width <= 0 || height <= 0)
        return 0;
    bm->pixels = calloc((size_t)width * height, 4);
    bm->gpbitmap = NULL;
    if (!bm->pixels || GdipCreateBitmapFromScan0(width, height, width * 4, PixelFormat32bppARGB,
                                                  bm->pixels, &bm->gpbitmap) != 0) {
        free(bm->pixels);
        return 0;
    }
    /* Copy the bitmap object to a page below 2^31, so that its address fits in an Integer. */
    size_t size = malloc_usable_size(bm->gpbitmap);
    size_t pagelen = (size + 4095) & ~(size_t)4095;
    for (uintptr_t hint = 0x10000000; hint < 0x80000000; hint += 0x100000) {
        void *page = mmap((void *)hint, pagelen, PROT_READ | PROT_WRITE,
                          MAP_PRIVATE | MAP_ANONYMOUS | MAP_FIXED_NOREPLACE, -1, 0);
        if (page == MAP_FAILED)
            continue;
        memcpy(page, bm->gpbitmap, size);
        bm->handle = (int)(uintptr_t)page;
        bm->pagelen = pagelen;
        bm->width = width;
        bm->height = height;
        return bm->handle;
    }
    GdipDisposeImage(bm->gpbitmap);
    free(bm->pixels);
    return 0;
}

int SelectObject(int hdc, int object)
{
    DC *dc = find_dc(hdc);
    if (!dc)
        return 0;
    int old = dc->selected;
    dc->selected = object;
    return old;
}

int BitBlt(int desthdc, int x, int y, int width, int height, int srchdc, int srcx, int srcy, int rop)
{
    DC *dest = find_dc(desthdc), *src = find_dc(srchdc);
    Bitmap *bm = dest ? find_bitmap(dest->selected) : NULL;
    if (!bm || !src || !src->screen || !open_display())
        return 0;
    if (x + width > bm->width)
        width = bm->width - x;
    if (y + height > bm->height)
        height = bm->height - y;
    if (x < 0 || y < 0 || width <= 0 || height <= 0)
        return 0;
    XImage *image = XGetImage(display, DefaultRootWindow(display), srcx, srcy, width, height,
                              AllPlanes, ZPixmap);
    if (!image)
        return 0;
    for (int row = 0; row < height; row++)
        for (int col = 0; col < width; col++)
            bm->pixels[(size_t)(y + row) * bm->width + x + col] =
                0xFF000000u | (uint32_t)XGetPixel(image, col, row);
    XDestroyImage(image);
    return 1;
}

int DeleteDC(int hdc)
{
    DC *dc = find_dc(hdc);
    if (!dc)
        return 0;
    dc->used = 0;
    return 1;
}

int DeleteObject(int object)
{
    Bitmap *bm = find_bitmap(object);
    if (!bm)
        return 0;
    GdipDisposeImage(bm->gpbitmap);
    munmap((void *)(uintptr_t)bm->handle, bm->pagelen);
    free(bm->pixels);
    bm->handle = 0;
    return 1;
}

/* Windows' meaning: &H8000 while the key is down, plus 1 when it went down since the last call. */
short GetAsyncKeyState(int vk)
{
    char keymap[32];
    if (vk < 0 || vk > 255 || !open_display())
        return 0;
    /* Letters are their upper-case ASCII code; digits and space are the same as their keysyms. */
    KeySym keysym = vk >= 'A' && vk <= 'Z' ? vk + ('a' - 'A') : vk;
    KeyCode code = XKeysymToKeycode(display, keysym);
    XQueryKeymap(display, keymap);
    int down = code && (keymap[code / 8] >> (code % 8) & 1);
    int pressed = down && !keys_down[vk];
    keys_down[vk] = down;
    return down ? (short)(0x8000 | pressed) : 0;
}
