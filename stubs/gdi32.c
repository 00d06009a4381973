/*
 * Stand-in for gdi32.dll's GetDeviceCaps under Mono (PrintModule.GetPrtMargin), built by
 * src/DESKTOPSCHEDULER.vbproj as libgdi32.so beside the exe and mapped by the dllmap in
 * stubs/App.config; a Windows build uses the real gdi32.dll.
 *
 * What Mono passes as the hdc: Graphics.GetHdc under libgdiplus hands back the GpGraphics
 * itself, whose first members are the backend and the cairo context (libgdiplus reads them
 * the same way in its own BitBlt). The device is the cairo surface that context draws on:
 *  - printing (StandardPrintController): a PostScript surface measured in points (1/72 inch);
 *    the printer resolution Mono passed is the surface's fallback resolution, and the device
 *    units are dots at that resolution;
 *  - preview (PreviewPrintController): a bitmap of the page; Mono's page coordinates are
 *    hundredths of an inch, so the bitmap's dots per inch are 100 times the scale of the
 *    context's transform.
 * The device prints to the paper's edges (as the CUPS PDF printer does), so the physical
 * offsets are 0 and the printable area is the whole page. Other indexes answer 0.
 */
#include <math.h>

typedef struct _cairo cairo_t;
typedef struct _cairo_surface cairo_surface_t;
typedef struct { double xx, yx, xy, yy, x0, y0; } cairo_matrix_t;
cairo_surface_t *cairo_get_target (cairo_t *cr);
int cairo_surface_get_type (cairo_surface_t *surface);
void cairo_surface_get_fallback_resolution (cairo_surface_t *surface, double *x, double *y);
void cairo_get_matrix (cairo_t *cr, cairo_matrix_t *matrix);
void cairo_save (cairo_t *cr);
void cairo_restore (cairo_t *cr);
void cairo_identity_matrix (cairo_t *cr);
void cairo_reset_clip (cairo_t *cr);
void cairo_clip_extents (cairo_t *cr, double *x1, double *y1, double *x2, double *y2);
#define CAIRO_SURFACE_TYPE_PS 2

struct gp_graphics { int backend; cairo_t *ct; };

#define HORZSIZE 4
#define VERTSIZE 6
#define HORZRES 8
#define VERTRES 10
#define PHYSICALWIDTH 110
#define PHYSICALHEIGHT 111
#define PHYSICALOFFSETX 112
#define PHYSICALOFFSETY 113

int GetDeviceCaps (void *hdc, int index)
{
	cairo_t *ct = ((struct gp_graphics *) hdc)->ct;
	cairo_surface_t *surface = cairo_get_target (ct);
	cairo_matrix_t m;
	double x1, y1, x2, y2, dpix, dpiy, w, h;

	/* the whole surface, in its own units */
	cairo_get_matrix (ct, &m);
	cairo_save (ct);
	cairo_identity_matrix (ct);
	cairo_reset_clip (ct);
	cairo_clip_extents (ct, &x1, &y1, &x2, &y2);
	cairo_restore (ct);
	w = x2 - x1;
	h = y2 - y1;

	if (cairo_surface_get_type (surface) == CAIRO_SURFACE_TYPE_PS) {
		cairo_surface_get_fallback_resolution (surface, &dpix, &dpiy);
		w = w * dpix / 72;
		h = h * dpiy / 72;
	} else {
		dpix = 100 * hypot (m.xx, m.yx);
		dpiy = 100 * hypot (m.xy, m.yy);
	}

	switch (index) {
	case HORZSIZE: return (int) lround (w / dpix * 25.4);
	case VERTSIZE: return (int) lround (h / dpiy * 25.4);
	case HORZRES:
	case PHYSICALWIDTH: return (int) lround (w);
	case VERTRES:
	case PHYSICALHEIGHT: return (int) lround (h);
	case PHYSICALOFFSETX:
	case PHYSICALOFFSETY: return 0;
	default: return 0;
	}
}
