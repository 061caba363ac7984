/*
 * Stand-in for the native nesting engine (x64\RhinoNestKernel.dll / x86\RhinoNestKernel.dll),
 * which cannot be had here. It exports the functions that
 * 003_RhinoNestTools/src/RhinoNestTools/RhinoNestNesting.vb declares, with the same argument
 * order and struct layouts, and places the copies it is given by a plain bounding-box shelf
 * packing: rows from the sheet's minimum corner, inside the sheet less the sheet gap, the item
 * gap between copies, a copy turned 90 degrees only when its orientation allows turning and the
 * turn lets it fit. What does not fit is left out.
 *
 * Build (for the machine's own architecture):
 *   gcc -shared -fPIC -O2 -o libRhinoNestKernel.so RhinoNestKernel.c
 * RhinoNestTools.dll.config maps both Declare paths to libRhinoNestKernel.so beside the dll.
 */
#include <stdlib.h>
#include <string.h>

#ifdef _WIN32
#define EXPORT __declspec(dllexport)
#define CALL __stdcall
#else
#define EXPORT __attribute__((visibility("default")))
#define CALL
#endif

/* NestingObjects: sequential layout, natural alignment (16032 bytes on x86_64 and arm64). */
typedef struct {
    int ident;
    int quantity;
    int orientations;
    double priority;
    int KpRotate;
    int vertex;
    double punts[2000];
} NestingObjects;

/* NativeSheet: the sheet rectangle by its corners. */
typedef struct {
    int Mode;
    int PointCount;
    double MinX2, MinY, MaxX, MaxY;
} NativeSheet;

/* NativePlacement: Pack 4, Size 20. */
typedef struct {
    int ItemIdent;
    int SheetIndex;
    float X, Y, Angle;
} NativePlacement;

typedef int (CALL *progress_cb)(int);

typedef struct {
    int ident, quantity, turnable;
    double x0, y0, x1, y1; /* bounding box of the outline */
} Part;

static Part *parts;
static int part_count, part_cap;
static NativeSheet sheet;
static double item_gap, sheet_gap;
static volatile int cancelled;

static void clear_parts(void) { free(parts); parts = NULL; part_count = part_cap = 0; }

EXPORT void CALL dllinit(float angle, float dec_dist, int multinst, const char *work_folder)
{
    (void)multinst; (void)work_folder;
    item_gap = angle;     /* the first value is the item-to-item distance */
    sheet_gap = dec_dist; /* the second is the item-to-sheet distance */
}

EXPORT void CALL dllinit_withpath(const char *work_folder, float angle, float dec_dist)
{
    (void)work_folder;
    item_gap = angle;
    sheet_gap = dec_dist;
}

EXPORT void CALL autocalc(int condition) { (void)condition; }
EXPORT void CALL SetCriterion(int criteri, int multisheet) { (void)criteri; (void)multisheet; }
EXPORT void CALL setsheet(NativeSheet s) { sheet = s; }
EXPORT void CALL CleanObjects(void) { clear_parts(); cancelled = 0; }
EXPORT void CALL cancelThread(void) { cancelled = 1; }
EXPORT void CALL getcrashinfo(int *ccode) { if (ccode) *ccode = 0; }

EXPORT void CALL dllReset(void)
{
    clear_parts();
    memset(&sheet, 0, sizeof sheet);
    item_gap = sheet_gap = 0;
    cancelled = 0;
}

EXPORT int CALL stopandreset(void) { dllReset(); return 0; }

EXPORT void CALL SetObject(NestingObjects obj, int position)
{
    Part p;
    int i, n = obj.vertex;
    (void)position;
    if (n > 1000) n = 1000;
    if (n < 1 || obj.quantity < 1) return;
    if (part_count == part_cap) {
        int cap = part_cap ? part_cap * 2 : 16;
        Part *grown = realloc(parts, cap * sizeof(Part));
        if (!grown) return;
        parts = grown; part_cap = cap;
    }
    p.ident = obj.ident;
    p.quantity = obj.quantity;
    /* 0 = Fixed and 1 = Mirror keep the given orientation; every other value allows 90 degrees */
    p.turnable = obj.orientations != 0 && obj.orientations != 1;
    p.x0 = p.x1 = obj.punts[0];
    p.y0 = p.y1 = obj.punts[1];
    for (i = 1; i < n; i++) {
        double x = obj.punts[2 * i], y = obj.punts[2 * i + 1];
        if (x < p.x0) p.x0 = x;
        if (x > p.x1) p.x1 = x;
        if (y < p.y0) p.y0 = y;
        if (y > p.y1) p.y1 = y;
    }
    parts[part_count++] = p;
}

EXPORT int CALL allocation(NativePlacement *results, int *units, double precision, int time,
                           progress_cb callback)
{
    double sx0, sy0, sx1, sy1;            /* usable area: the sheet less the sheet gap */
    double shelf_y, shelf_h = 0, cur_x;   /* current row: bottom, height, next free x */
    int *order, total = 0, done = 0, count = 0, i, k, c;
    (void)precision; (void)time;

    sx0 = (sheet.MinX2 < sheet.MaxX ? sheet.MinX2 : sheet.MaxX) + sheet_gap;
    sx1 = (sheet.MinX2 < sheet.MaxX ? sheet.MaxX : sheet.MinX2) - sheet_gap;
    sy0 = (sheet.MinY < sheet.MaxY ? sheet.MinY : sheet.MaxY) + sheet_gap;
    sy1 = (sheet.MinY < sheet.MaxY ? sheet.MaxY : sheet.MinY) - sheet_gap;
    shelf_y = sy0;
    cur_x = sx0;

    /* tallest parts first (stable), so each row is as high as its first copy */
    order = malloc((part_count ? part_count : 1) * sizeof(int));
    if (!order) { if (units) *units = 0; return 0; }
    for (i = 0; i < part_count; i++) {
        double h = parts[i].y1 - parts[i].y0;
        for (k = i; k > 0 && parts[order[k - 1]].y1 - parts[order[k - 1]].y0 < h; k--)
            order[k] = order[k - 1];
        order[k] = i;
        total += parts[i].quantity;
    }

    for (i = 0; i < part_count && !cancelled; i++) {
        const Part *p = &parts[order[i]];
        double w0 = p->x1 - p->x0, h0 = p->y1 - p->y0;
        for (c = 0; c < p->quantity && !cancelled; c++) {
            /* tries: 0 = as given in this row, 1 = turned in this row,
                      2 = as given in a new row, 3 = turned in a new row */
            int t, placed = 0;
            for (t = 0; t < 4 && !placed; t++) {
                int turned = t & 1, new_row = t >> 1;
                double w = turned ? h0 : w0, h = turned ? w0 : h0;
                double x = new_row ? sx0 : cur_x;
                double y = new_row ? shelf_y + shelf_h + item_gap : shelf_y;
                if (turned && !p->turnable) continue;
                if (new_row && cur_x == sx0) continue; /* this row is still empty */
                if (x + w > sx1 + 1e-9 || y + h > sy1 + 1e-9) continue;
                if (new_row) { shelf_y = y; shelf_h = 0; }
                results[count].ItemIdent = p->ident;
                results[count].SheetIndex = 0;
                /* rotate the outline about the origin, then move its box corner to (x, y) */
                results[count].X = (float)(turned ? x + p->y1 : x - p->x0);
                results[count].Y = (float)(turned ? y - p->x0 : y - p->y0);
                results[count].Angle = turned ? 1.5707963267948966f : 0.0f;
                count++;
                cur_x = x + w + item_gap;
                if (h > shelf_h) shelf_h = h;
                placed = 1;
            }
            done++;
            if (callback && callback(total ? done * 100 / total : 100) != 0) cancelled = 1;
        }
    }
    free(order);
    if (units) *units = count;
    return count;
}
