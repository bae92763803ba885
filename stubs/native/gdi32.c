/* Stand-in for Windows' Gdi32.dll (built as libGdi32.so): CreateRoundRectRgn, as declared in
   008 Common.vb. Under Mono a region handle (HRGN) is a libgdiplus GpRegion*, which is what
   Region.FromHrgn copies (GdipCreateRegionHrgn), so the region is made by libgdiplus itself. */
#include <stddef.h>

typedef void GpPath;
typedef void GpRegion;
extern int GdipCreatePath(int fillMode, GpPath **path);
extern int GdipAddPathArc(GpPath *path, float x, float y, float w, float h, float start, float sweep);
extern int GdipClosePathFigure(GpPath *path);
extern int GdipCreateRegionPath(GpPath *path, GpRegion **region);
extern int GdipDeletePath(GpPath *path);

/* The rectangle (left, top)-(right, bottom) with corners rounded by an ellipse of w x h. */
void *CreateRoundRectRgn(int left, int top, int right, int bottom, int w, int h)
{
    GpPath *path = NULL;
    GpRegion *region = NULL;
    float l = left, t = top, r = right, b = bottom;
    if (w > right - left) w = right - left;
    if (h > bottom - top) h = bottom - top;
    if (GdipCreatePath(0, &path) != 0)
        return NULL;
    GdipAddPathArc(path, l, t, w, h, 180, 90);
    GdipAddPathArc(path, r - w, t, w, h, 270, 90);
    GdipAddPathArc(path, r - w, b - h, w, h, 0, 90);
    GdipAddPathArc(path, l, b - h, w, h, 90, 90);
    GdipClosePathFigure(path);
    if (GdipCreateRegionPath(path, &region) != 0)
        region = NULL;
    GdipDeletePath(path);
    return region;
}
