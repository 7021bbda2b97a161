/*
 * Stand-in for the two Windows shell functions that Nova.UI.Tools declares (SHGetFileInfo in
 * shell32.dll, DestroyIcon in user32.dll), which Mono cannot load. SHGetFileInfo hands back a blank
 * icon of the asked size; under Mono an icon handle is a libgdiplus bitmap, so libgdiplus makes it.
 * NovaUI.dll.config maps both DLLs to this library.
 */
#include <stdint.h>
#include <stddef.h>

typedef void *GpBitmap;
typedef struct { uint32_t version; void *callback; int suppressThread; int suppressCodecs; } StartupInput;

extern int GdiplusStartup(uintptr_t *token, const StartupInput *input, void *output);
extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, uint8_t *scan0, GpBitmap *bitmap);
extern int GdipCreateHICONFromBitmap(GpBitmap bitmap, void **icon);
extern int GdipDisposeImage(void *image);

#define SHGFI_SMALLICON 0x1
#define PIXEL_FORMAT_32BPP_ARGB 0x26200A

/* The start of SHFILEINFO: the icon handle comes first. */
typedef struct { void *hIcon; int iIcon; } ShellFileInfo;

intptr_t SHGetFileInfo(const char *path, int attributes, ShellFileInfo *info, int size, int flags)
{
    static uintptr_t token;
    StartupInput input = { 1, NULL, 0, 0 };
    int pixels = (flags & SHGFI_SMALLICON) ? 16 : 32;
    GpBitmap bitmap = NULL;
    void *icon = NULL;

    (void)path; (void)attributes; (void)size;
    if (!token && GdiplusStartup(&token, &input, NULL) != 0)
        return 0;
    if (GdipCreateBitmapFromScan0(pixels, pixels, 0, PIXEL_FORMAT_32BPP_ARGB, NULL, &bitmap) != 0)
        return 0;
    GdipCreateHICONFromBitmap(bitmap, &icon);
    GdipDisposeImage(bitmap);
    info->hIcon = icon;
    info->iIcon = 0;
    return icon != NULL;
}

int64_t DestroyIcon(void *icon)
{
    return icon != NULL && GdipDisposeImage(icon) == 0;
}
