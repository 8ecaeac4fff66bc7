/*
 * Stand-in for the native 3D texture engine face.dll (built as libface.so, which Mono loads for
 * DllImport("face.dll")). It is not the engine: it renders no textures. It keeps scene and image
 * containers, a current scene, image container and object, and for each object its name,
 * rectangle, colour or texture and texture properties. Drawing fills each object's rectangle
 * with its colour through libgdiplus (under Mono an HDC from Graphics.GetHdc is libgdiplus's
 * GpGraphics itself); FACE_WriteScene writes the same picture as a JPEG, BMP or PNG file.
 *
 * Files are plain text of its own, one keyword a line ('#' starts a comment line):
 *   photo (scene), e.g. room.pfi:   FACE-SCENE <width> <height> <background RRGGBB>
 *                                   object <left> <top> <right> <bottom> <RRGGBB> <name>   (one a line)
 *   texture, e.g. silk.ppt:         FACE-TEXTURE <width> <height> <RRGGBB>
 *                                   (or a plain image under a texture file's name, read as below)
 *   side file of an image, e.g. wall_jpg.pfi beside wall.jpg:   FACE-PFI
 * Any of them may hold the lines
 *   prop <gloss> <contrast> <repeat> <dropX> <dropY> <placingX> <placingY> <width> <height> <transformation>
 *   data <type> <width> <height> <bitcount> <colortranslation> <ABGR hex> <size> <scaling>
 *   copyright <text>   application <text>   imagefile <path>   maskfile <path>
 * Rectangles are in scene pixels with y growing downwards; FACE_GetObjectFromPoint takes y
 * counted from the bottom, as the library passes it. Plain images (jpg, png, bmp) are read
 * through libgdiplus; their texture properties live in the side file <dir>/<base>_<ext>.pfi.
 * A texture file's side file, once written, holds its properties too.
 */
#include <ctype.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

enum { OK = 0, E_OPEN = 14, E_DATA = 22, E_NULLPOINTER = 33, E_NOSELECTION = 35, E_INVALIDOBJECT = 37,
       E_DUPLICATEID = 38, E_NOTEXTURE = 40, E_UNSUPPORTEDFORMAT = 47, E_INVALIDFORMAT = 48,
       E_NOSCENE = 49, E_NOIMAGE = 50, E_WRITE = 12 };
enum { TT_DIB = 0, TT_FILE = 1, TT_COLOR = 2 };

typedef struct { int32_t left, top, right, bottom; } RECT;
typedef struct { uint32_t dwSize; char szCopyright[64]; int32_t nWidth, nHeight, nObjectCount, bThumbnailImage,
                 nThumbnailImageWidth, nThumbnailImageHeight, bThumbnailObject, nThumbnailObjectWidth,
                 nThumbnailObjectHeight; } SCENEINFO;
typedef struct { uint32_t dwSize; char szName[64]; char szApplication[64]; int32_t bProtection, nParent, nChildCount;
                 void *arChild; RECT rcObject; int32_t bIsColorObject, nSurfaceCount; void *arSurface; } OBJECTINFO;
#pragma pack(push, 4)
typedef struct { uint32_t dwSize; double eGloss, eContrast; int32_t bRepeat; double eDropX, eDropY, ePlacingPointX,
                 ePlacingPointY, eWidth, eHeight; int32_t nTransformation; } TEXTUREPROP;
#pragma pack(pop)
typedef struct { uint32_t dwSize; int32_t nTextureType, nWidth, nHeight, nBitCount; uint32_t dwPalette[256];
                 void *pImageData; char szImageFile[260]; int32_t nColorTranslation; uint32_t dwColor;
                 int32_t nTextureSize, nTextureScaling; void *pMaskData; char szMaskFile[260]; } TEXTUREDATA;
typedef struct { uint32_t dwSize; char szCopyright[64]; char szApplication[64]; } IMAGEEXTRAINFO;
typedef struct { uint32_t dwSize; char szCopyright[64]; char szApplication[64]; int32_t nWidth, nHeight,
                 bThumbnailImage, nThumbnailImageWidth, nThumbnailImageHeight, bDesignImage, nDesignImageWidth,
                 nDesignImageHeight; } TEXTUREINFO;
typedef struct { uint32_t dwSize; char szCopyright[64]; char szApplication[64]; int32_t nWidth, nHeight,
                 nColorChannels, nBitDepth, bAlphaChannel, nColorSpace, nFileType; double eDpiX, eDpiY;
                 uint32_t dwPalette[256]; int32_t nCompression, nImageCount; } IMAGEINFO;
typedef struct { uint32_t dwSize, dwFileType, dwFlags; void *pViewInfo; } FILEFORMATINFO;
typedef struct { uint32_t dwSize, dwLanguageID; int32_t nFormatCount; uint32_t dwFormatSize; void *arFormatInfo; } PLUGININFO;

_Static_assert(sizeof(SCENEINFO) == 104, "SCENEINFO");
_Static_assert(sizeof(OBJECTINFO) == 184, "OBJECTINFO");
_Static_assert(sizeof(TEXTUREPROP) == 76, "TEXTUREPROP");
_Static_assert(sizeof(TEXTUREDATA) == 1608, "TEXTUREDATA");
_Static_assert(sizeof(TEXTUREINFO) == 164, "TEXTUREINFO");
_Static_assert(sizeof(IMAGEINFO) == 1208, "IMAGEINFO");
_Static_assert(sizeof(FILEFORMATINFO) == 24, "FILEFORMATINFO");

/* libgdiplus's flat API, the part used here. */
typedef struct { uint32_t Data1; uint16_t Data2, Data3; uint8_t Data4[8]; } GUID;
typedef struct { GUID Guid; uint32_t NumberOfValues, Type; void *Value; } EncoderParameter;
typedef struct { uint32_t Count; EncoderParameter Parameter[1]; } EncoderParameters;
typedef struct { uint32_t GdiplusVersion; void *DebugEventCallback; int32_t SuppressBackgroundThread, SuppressExternalCodecs; } GdiplusStartupInput;
extern int GdiplusStartup(uintptr_t *token, const GdiplusStartupInput *input, void *output);
extern int GdipReleaseDC(void *graphics, void *hdc);
extern int GdipGetDC(void *graphics, void **hdc);
extern int GdipCreateSolidFill(uint32_t argb, void **brush);
extern int GdipDeleteBrush(void *brush);
extern int GdipFillRectangleI(void *graphics, void *brush, int x, int y, int width, int height);
extern int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);
extern int GdipGetImageGraphicsContext(void *image, void **graphics);
extern int GdipDeleteGraphics(void *graphics);
extern int GdipGraphicsClear(void *graphics, uint32_t argb);
extern int GdipSaveImageToFile(void *image, const uint16_t *filename, const GUID *encoder, const EncoderParameters *params);
extern int GdipLoadImageFromFile(const uint16_t *filename, void **image);
extern int GdipDisposeImage(void *image);
extern int GdipGetImageWidth(void *image, uint32_t *width);
extern int GdipGetImageHeight(void *image, uint32_t *height);
extern int GdipGetImageHorizontalResolution(void *image, float *resolution);
extern int GdipGetImageVerticalResolution(void *image, float *resolution);
extern int GdipGetImagePixelFormat(void *image, int *format);
extern int GdipBitmapGetPixel(void *bitmap, int x, int y, uint32_t *argb);
extern int GdipDrawImageRectI(void *graphics, void *image, int x, int y, int width, int height);

#define MAX_TEXT 260
typedef struct { int kind; /* 0 none, 1 colour, 2 texture */ uint32_t argb; TEXTUREDATA data; TEXTUREPROP prop; } MAPPING;
typedef struct { char name[64]; RECT rc; uint32_t argb; MAPPING map; int highlighted; uint32_t highlight; } OBJECT;
/* What one FACE file says; objects only for scenes. */
typedef struct {
    int kind; /* 0 unknown, 1 scene, 2 texture, 3 pfi */
    int width, height; uint32_t argb; char copyright[64], application[64];
    int hasProp, hasData; TEXTUREPROP prop; TEXTUREDATA data;
    int count; OBJECT *objects;
} FACEFILE;
typedef struct { int id; int loaded; FACEFILE file; } SCENE;
typedef struct { int id; int kind; /* 0 empty, 1 FACE file, 2 plain image */ int width, height; uint32_t argb; void *image; } IMAGE;

static SCENE *scenes; static int sceneCount; static SCENE *currentScene; static int currentObject = -1;
static IMAGE *images; static int imageCount; static IMAGE *currentImage;
static int logEnabled;

static void startGdiplus(void)
{
    static int started;
    uintptr_t token;
    GdiplusStartupInput input = { 1, NULL, 0, 0 };
    if (!started) started = GdiplusStartup(&token, &input, NULL) == 0;
}

/* UTF-8 (Mono's ANSI) to the UTF-16 that libgdiplus takes; the caller frees. */
static uint16_t *wide(const char *s)
{
    size_t n = strlen(s), o = 0;
    uint16_t *w = malloc((n + 1) * sizeof(uint16_t));
    const unsigned char *p = (const unsigned char *)s;
    while (*p) {
        uint32_t c = *p++; int more = c >= 0xF0 ? 3 : c >= 0xE0 ? 2 : c >= 0xC0 ? 1 : 0;
        if (more) c &= 0x3F >> more;
        while (more-- && (*p & 0xC0) == 0x80) c = (c << 6) | (*p++ & 0x3F);
        if (c >= 0x10000) { c -= 0x10000; w[o++] = 0xD800 | (c >> 10); c = 0xDC00 | (c & 0x3FF); }
        w[o++] = (uint16_t)c;
    }
    w[o] = 0;
    return w;
}

static void *loadImage(const char *path)
{
    void *image = NULL;
    uint16_t *w = wide(path);
    startGdiplus();
    if (GdipLoadImageFromFile(w, &image) != 0) image = NULL;
    free(w);
    return image;
}

static uint32_t abgrToArgb(uint32_t c)
{
    return (c & 0xFF00FF00u) | ((c & 0xFF) << 16) | ((c >> 16) & 0xFF);
}

static void copyText(char *to, const char *from, size_t size)
{
    snprintf(to, size, "%s", from);
}

static int fileExists(const char *path)
{
    FILE *f = fopen(path, "rb");
    if (f) fclose(f);
    return f != NULL;
}

static void defaultProp(TEXTUREPROP *prop, int width, int height)
{
    memset(prop, 0, sizeof *prop);
    prop->dwSize = sizeof *prop;
    prop->bRepeat = 1;
    prop->eWidth = width;
    prop->eHeight = height;
}

/* Reads a FACE file; answers OK, E_OPEN when it is missing, E_INVALIDFORMAT when it is none. */
static int readFaceFile(const char *path, FACEFILE *file)
{
    char line[1024], word[32];
    int n;
    FILE *f = fopen(path, "r");
    memset(file, 0, sizeof *file);
    if (!f) return E_OPEN;
    while (fgets(line, sizeof line, f)) {
        char *rest;
        line[strcspn(line, "\r\n")] = 0;
        if (line[0] == '#' || sscanf(line, "%31s%n", word, &n) != 1) continue;
        rest = line + n;
        while (*rest == ' ' || *rest == '\t') rest++;
        if (!file->kind) {
            if (!strcmp(word, "FACE-SCENE") && sscanf(rest, "%d %d %x", &file->width, &file->height, &file->argb) == 3) file->kind = 1;
            else if (!strcmp(word, "FACE-TEXTURE") && sscanf(rest, "%d %d %x", &file->width, &file->height, &file->argb) == 3) file->kind = 2;
            else if (!strcmp(word, "FACE-PFI")) file->kind = 3;
            else break;
            file->argb |= 0xFF000000u;
        } else if (!strcmp(word, "object") && file->kind == 1) {
            OBJECT o;
            memset(&o, 0, sizeof o);
            if (sscanf(rest, "%d %d %d %d %x %n", &o.rc.left, &o.rc.top, &o.rc.right, &o.rc.bottom, &o.argb, &n) < 5) continue;
            o.argb |= 0xFF000000u;
            copyText(o.name, rest + n, sizeof o.name);
            file->objects = realloc(file->objects, (file->count + 1) * sizeof(OBJECT));
            file->objects[file->count++] = o;
        } else if (!strcmp(word, "prop")) {
            TEXTUREPROP *p = &file->prop;
            p->dwSize = sizeof *p;
            file->hasProp = sscanf(rest, "%lf %lf %d %lf %lf %lf %lf %lf %lf %d", &p->eGloss, &p->eContrast, &p->bRepeat,
                                   &p->eDropX, &p->eDropY, &p->ePlacingPointX, &p->ePlacingPointY, &p->eWidth, &p->eHeight,
                                   &p->nTransformation) == 10;
        } else if (!strcmp(word, "data")) {
            TEXTUREDATA *d = &file->data;
            d->dwSize = sizeof *d;
            file->hasData = sscanf(rest, "%d %d %d %d %d %x %d %d", &d->nTextureType, &d->nWidth, &d->nHeight, &d->nBitCount,
                                   &d->nColorTranslation, &d->dwColor, &d->nTextureSize, &d->nTextureScaling) == 8;
        } else if (!strcmp(word, "copyright")) copyText(file->copyright, rest, sizeof file->copyright);
        else if (!strcmp(word, "application")) copyText(file->application, rest, sizeof file->application);
        else if (!strcmp(word, "imagefile")) copyText(file->data.szImageFile, rest, sizeof file->data.szImageFile);
        else if (!strcmp(word, "maskfile")) copyText(file->data.szMaskFile, rest, sizeof file->data.szMaskFile);
    }
    fclose(f);
    if (!file->kind) return E_INVALIDFORMAT;
    if (!file->hasProp) defaultProp(&file->prop, file->width, file->height);
    return OK;
}

/* The side file that holds an image's texture properties: a .pfi file is its own. */
static void sideFileName(const char *image, char *pfi, size_t size)
{
    const char *slash = strrchr(image, '/'), *dot = strrchr(image, '.');
    size_t n = strlen(image);
    if (n >= 4 && !strcasecmp(image + n - 4, ".pfi")) { copyText(pfi, image, size); return; }
    if (!dot || (slash && dot < slash)) { snprintf(pfi, size, "%s.pfi", image); return; }
    snprintf(pfi, size, "%.*s_%s.pfi", (int)(dot - image), image, dot + 1);
}

/* A plain image as a texture, read through libgdiplus: its size, its centre pixel's colour and
   default properties (file zeroed by the caller). */
static int readPlainImage(const char *path, FACEFILE *file)
{
    uint32_t width = 0, height = 0;
    void *image = loadImage(path);
    if (!image) return E_UNSUPPORTEDFORMAT;
    GdipGetImageWidth(image, &width);
    GdipGetImageHeight(image, &height);
    GdipBitmapGetPixel(image, width / 2, height / 2, &file->argb);
    GdipDisposeImage(image);
    file->kind = 2;
    file->width = (int)width;
    file->height = (int)height;
    defaultProp(&file->prop, file->width, file->height);
    return OK;
}

/* Reads a texture file: its text form, or a plain image under a texture file's name (.ppt, .pet,
   .pcb, .pdt). The properties written into its side file stand before its own. */
static int readTextureFile(const char *path, FACEFILE *file)
{
    static const char *names[] = { ".ppt", ".pet", ".pcb", ".pdt" };
    FACEFILE side;
    char pfi[1024];
    const char *dot = strrchr(path, '.');
    int error = readFaceFile(path, file);
    for (size_t i = 0; error == E_INVALIDFORMAT && dot && i < sizeof names / sizeof *names; i++)
        if (!strcasecmp(dot, names[i]) && readPlainImage(path, file) == OK) error = OK;
    if (error == OK && file->kind != 2) error = E_INVALIDFORMAT;
    if (error != OK) return error;
    sideFileName(path, pfi, sizeof pfi);
    if (readFaceFile(pfi, &side) == OK && side.hasProp) file->prop = side.prop;
    free(side.objects);
    return OK;
}

static SCENE *findScene(int id)
{
    for (int i = 0; i < sceneCount; i++) if (scenes[i].id == id) return &scenes[i];
    return NULL;
}

static IMAGE *findImage(int id)
{
    for (int i = 0; i < imageCount; i++) if (images[i].id == id) return &images[i];
    return NULL;
}

static OBJECT *selectedObject(void)
{
    if (!currentScene || currentObject < 0 || currentObject >= currentScene->file.count) return NULL;
    return &currentScene->file.objects[currentObject];
}

static void fill(void *graphics, uint32_t argb, int x, int y, int width, int height)
{
    void *brush;
    if (GdipCreateSolidFill(argb, &brush) == 0) {
        GdipFillRectangleI(graphics, brush, x, y, width, height);
        GdipDeleteBrush(brush);
    }
}

/* An opaque colour: the highlight laid over the object's colour by the highlight's alpha. */
static uint32_t blend(uint32_t under, uint32_t over)
{
    uint32_t a = over >> 24, result = 0xFF000000u;
    for (int shift = 0; shift < 24; shift += 8)
        result |= ((((over >> shift) & 0xFF) * a + ((under >> shift) & 0xFF) * (255 - a)) / 255) << shift;
    return result;
}

/* Paints every object of the scene, scaled from scene pixels onto x, y, width, height. */
static void paintScene(void *graphics, FACEFILE *file, int x, int y, int width, int height)
{
    for (int i = 0; i < file->count; i++) {
        OBJECT *o = &file->objects[i];
        int left = x + (int)((long long)o->rc.left * width / file->width), top = y + (int)((long long)o->rc.top * height / file->height);
        int right = x + (int)((long long)o->rc.right * width / file->width), bottom = y + (int)((long long)o->rc.bottom * height / file->height);
        fill(graphics, o->highlighted ? blend(o->map.kind ? o->map.argb : o->argb, o->highlight) : o->map.kind ? o->map.argb : o->argb,
             left, top, right - left, bottom - top);
    }
}

/* ---- System ---- */
int FACE_InitSystem(void *initInfo) { (void)initInfo; return OK; }

void FACE_ExitSystem(void)
{
    for (int i = 0; i < sceneCount; i++) free(scenes[i].file.objects);
    for (int i = 0; i < imageCount; i++) if (images[i].image) GdipDisposeImage(images[i].image);
    free(scenes); free(images);
    scenes = NULL; images = NULL; sceneCount = imageCount = 0;
    currentScene = NULL; currentImage = NULL; currentObject = -1;
}

int FACE_EnableLog(int enable) { logEnabled = enable; return OK; }

int FACE_GetPluginInfo(PLUGININFO *info)
{
    if (!info) return E_NULLPOINTER;
    info->dwLanguageID = 0x409;
    info->nFormatCount = 0;
    info->dwFormatSize = 0;
    info->arFormatInfo = NULL;
    return OK;
}

/* ---- Scenes ---- */
int FACE_CreateSceneContainer(int id)
{
    if (findScene(id)) return E_DUPLICATEID;
    scenes = realloc(scenes, (sceneCount + 1) * sizeof(SCENE));
    memset(&scenes[sceneCount], 0, sizeof(SCENE));
    scenes[sceneCount].id = id;
    currentScene = &scenes[sceneCount++];
    currentObject = -1;
    return OK;
}

int FACE_DeleteSceneContainer(int id)
{
    SCENE *scene = findScene(id);
    int current = currentScene ? currentScene->id : 0;
    if (!scene) return E_NOSCENE;
    free(scene->file.objects);
    *scene = scenes[--sceneCount];
    currentScene = current && current != id ? findScene(current) : NULL;
    if (!currentScene) currentObject = -1;
    return OK;
}

int FACE_SelectSceneContainer(int id)
{
    SCENE *scene = findScene(id);
    if (!scene) return E_NOSCENE;
    if (scene != currentScene) currentObject = -1;
    currentScene = scene;
    return OK;
}

int FACE_ReadScene(const char *path)
{
    FACEFILE file;
    int error;
    if (!currentScene) return E_NOSCENE;
    if (!path) return E_NULLPOINTER;
    error = readFaceFile(path, &file);
    if (error == OK && file.kind != 1) error = E_INVALIDFORMAT;
    if (error != OK) { free(file.objects); return error; }
    free(currentScene->file.objects);
    currentScene->file = file;
    currentScene->loaded = 1;
    currentObject = -1;
    return OK;
}

static void sceneInfo(FACEFILE *file, SCENEINFO *info)
{
    copyText(info->szCopyright, file->copyright, sizeof info->szCopyright);
    info->nWidth = file->width;
    info->nHeight = file->height;
    info->nObjectCount = file->count;
    info->bThumbnailImage = info->bThumbnailObject = 0;
    info->nThumbnailImageWidth = info->nThumbnailImageHeight = info->nThumbnailObjectWidth = info->nThumbnailObjectHeight = 0;
}

int FACE_GetSceneInfo(SCENEINFO *info)
{
    if (!info) return E_NULLPOINTER;
    if (!currentScene || !currentScene->loaded) return E_NOSCENE;
    sceneInfo(&currentScene->file, info);
    return OK;
}

int FACE_ReadSceneInfo(const char *path, SCENEINFO *info)
{
    FACEFILE file;
    int error;
    if (!path || !info) return E_NULLPOINTER;
    error = readFaceFile(path, &file);
    if (error == OK && file.kind != 1) error = E_INVALIDFORMAT;
    if (error == OK) sceneInfo(&file, info);
    free(file.objects);
    return error;
}

int FACE_RenderScene(void)
{
    return currentScene && currentScene->loaded ? OK : E_NOSCENE;
}

int FACE_DrawScene(void *hdc, int x, int y, int width, int height, int mode, RECT *clip)
{
    void *again;
    (void)mode; (void)clip;
    if (!hdc) return E_NULLPOINTER;
    if (!currentScene || !currentScene->loaded) return E_NOSCENE;
    GdipReleaseDC(hdc, hdc);
    paintScene(hdc, &currentScene->file, x, y, width, height);
    GdipGetDC(hdc, &again);
    return OK;
}

int FACE_WriteScene(const char *path, FILEFORMATINFO *format)
{
    static const GUID encoders[3] = {
        { 0x557CF401, 0x1A04, 0x11D3, { 0x9A, 0x73, 0x00, 0x00, 0xF8, 0x1E, 0xF3, 0x2E } },  /* JPEG */
        { 0x557CF400, 0x1A04, 0x11D3, { 0x9A, 0x73, 0x00, 0x00, 0xF8, 0x1E, 0xF3, 0x2E } },  /* BMP */
        { 0x557CF406, 0x1A04, 0x11D3, { 0x9A, 0x73, 0x00, 0x00, 0xF8, 0x1E, 0xF3, 0x2E } } };/* PNG */
    static const GUID quality = { 0x1D5BE4B5, 0xFA4A, 0x452D, { 0x9C, 0xDD, 0x5D, 0xB3, 0x51, 0x05, 0xE7, 0xEB } };
    uint32_t type = format ? format->dwFileType : 0, level = format && format->dwFlags ? format->dwFlags : 90;
    EncoderParameters params = { 1, { { quality, 1, 4 /* long */, &level } } };
    void *bitmap, *graphics;
    uint16_t *w;
    int status;
    FACEFILE *file;
    if (!path) return E_NULLPOINTER;
    if (!currentScene || !currentScene->loaded) return E_NOSCENE;
    if (type > 2) return E_UNSUPPORTEDFORMAT;
    file = &currentScene->file;
    startGdiplus();
    if (GdipCreateBitmapFromScan0(file->width, file->height, 0, 0x0026200A /* 32bpp ARGB */, NULL, &bitmap) != 0) return E_WRITE;
    GdipGetImageGraphicsContext(bitmap, &graphics);
    GdipGraphicsClear(graphics, file->argb);
    paintScene(graphics, file, 0, 0, file->width, file->height);
    GdipDeleteGraphics(graphics);
    w = wide(path);
    status = GdipSaveImageToFile(bitmap, w, &encoders[type], type == 0 ? &params : NULL);
    free(w);
    GdipDisposeImage(bitmap);
    return status == 0 ? OK : E_WRITE;
}

/* ---- Objects ---- */
int FACE_SelectObject(int number)
{
    if (!currentScene || !currentScene->loaded) return E_NOSCENE;
    if (number < 0 || number >= currentScene->file.count) return E_INVALIDOBJECT;
    currentObject = number;
    return OK;
}

int FACE_GetObjectInfo(OBJECTINFO *info)
{
    OBJECT *o = selectedObject();
    if (!info) return E_NULLPOINTER;
    if (!o) return E_NOSELECTION;
    copyText(info->szName, o->name, sizeof info->szName);
    copyText(info->szApplication, currentScene->file.application, sizeof info->szApplication);
    info->bProtection = 0;
    info->nParent = -1;
    info->nChildCount = info->nSurfaceCount = 0;
    info->arChild = info->arSurface = NULL;
    info->rcObject = o->rc;
    info->bIsColorObject = o->map.kind == 1;
    return OK;
}

int FACE_GetObjectFromPoint(int x, int y, RECT *drawn)
{
    FACEFILE *file;
    long long sx, sy;
    if (!drawn) return -1;
    if (!currentScene || !currentScene->loaded || drawn->right <= drawn->left || drawn->bottom <= drawn->top) return -1;
    file = &currentScene->file;
    /* y comes counted from the bottom of the drawn area. */
    sx = (long long)(x - drawn->left) * file->width / (drawn->right - drawn->left);
    sy = (long long)(drawn->bottom - drawn->top - 1 - y) * file->height / (drawn->bottom - drawn->top);
    for (int i = file->count - 1; i >= 0; i--) {
        RECT *r = &file->objects[i].rc;
        if (sx >= r->left && sx < r->right && sy >= r->top && sy < r->bottom) return i;
    }
    return -1;
}

int FACE_HighlightObject(int highlight, uint32_t abgr, int shadow)
{
    OBJECT *o = selectedObject();
    (void)shadow;
    if (!o) return E_NOSELECTION;
    o->highlighted = highlight != 0;
    o->highlight = abgrToArgb(abgr);
    return OK;
}

/* ---- Textures ---- */
int FACE_DeleteTexture(void)
{
    OBJECT *o = selectedObject();
    if (!o) return E_NOSELECTION;
    memset(&o->map, 0, sizeof o->map);
    return OK;
}

/* The colour a texture puts on an object: its own, a texture file's, or a plain image's centre pixel. */
static int textureColour(const TEXTUREDATA *data, uint32_t *argb)
{
    FACEFILE file;
    int error;
    if (data->nTextureType != TT_FILE) { *argb = abgrToArgb(data->dwColor); return OK; }
    if (readFaceFile(data->szImageFile, &file) == OK && file.kind == 2) { *argb = file.argb; return OK; }
    free(file.objects);
    if (!fileExists(data->szImageFile)) return E_OPEN;
    memset(&file, 0, sizeof file);
    if ((error = readPlainImage(data->szImageFile, &file)) == OK) *argb = file.argb;
    return error;
}

int FACE_CreateTexture(TEXTUREDATA *data, TEXTUREPROP *prop)
{
    OBJECT *o = selectedObject();
    uint32_t argb;
    int error;
    if (!data || !prop) return E_NULLPOINTER;
    if (!o) return E_NOSELECTION;
    if ((error = textureColour(data, &argb)) != OK) return error;
    o->map.kind = data->nTextureType == TT_COLOR ? 1 : 2;
    o->map.argb = argb;
    o->map.data = *data;
    o->map.prop = *prop;
    return OK;
}

int FACE_ReadTexture(char *path)
{
    OBJECT *o = selectedObject();
    FACEFILE file;
    int error;
    if (!path) return E_NULLPOINTER;
    if (!o) return E_NOSELECTION;
    error = readTextureFile(path, &file);
    if (error != OK) { free(file.objects); return error; }
    memset(&o->map, 0, sizeof o->map);
    o->map.kind = 2;
    o->map.argb = file.argb;
    o->map.data.nTextureType = TT_FILE;
    o->map.data.nWidth = file.width;
    o->map.data.nHeight = file.height;
    copyText(o->map.data.szImageFile, path, sizeof o->map.data.szImageFile);
    o->map.prop = file.prop;
    return OK;
}

int FACE_GetTextureProperties(TEXTUREPROP *prop)
{
    OBJECT *o = selectedObject();
    if (!prop) return E_NULLPOINTER;
    if (!o) return E_NOSELECTION;
    if (!o->map.kind) return E_NOTEXTURE;
    *prop = o->map.prop;
    prop->dwSize = sizeof *prop;
    return OK;
}

int FACE_ReadTextureInfo(const char *path, TEXTUREINFO *info)
{
    FACEFILE file;
    int error;
    if (!path || !info) return E_NULLPOINTER;
    error = readTextureFile(path, &file);
    free(file.objects);
    if (error != OK) return error;
    copyText(info->szCopyright, file.copyright, sizeof info->szCopyright);
    copyText(info->szApplication, file.application, sizeof info->szApplication);
    info->nWidth = file.width;
    info->nHeight = file.height;
    info->bThumbnailImage = info->bDesignImage = 0;
    info->nThumbnailImageWidth = info->nThumbnailImageHeight = info->nDesignImageWidth = info->nDesignImageHeight = 0;
    return OK;
}

/* Properties of a texture file, or of an image from its side file. */
int FACE_ReadTextureProperties(const char *path, TEXTUREPROP *prop)
{
    FACEFILE file;
    char pfi[1024];
    int error;
    if (!path || !prop) return E_NULLPOINTER;
    error = readTextureFile(path, &file);
    free(file.objects);
    if (error == OK) { *prop = file.prop; return OK; }
    sideFileName(path, pfi, sizeof pfi);
    error = readFaceFile(pfi, &file);
    free(file.objects);
    if (error != OK) return error;
    if (!file.hasProp) return E_OPEN;
    *prop = file.prop;
    return OK;
}

/* Reads an image's side file; E_OPEN (with the file's own size and properties filled in) while there is none. */
int FACE_ReadImageFileInfo2(const char *path, TEXTUREDATA *data, TEXTUREPROP *prop, IMAGEEXTRAINFO *extra)
{
    FACEFILE file, own;
    char pfi[1024];
    int error;
    if (!path || !data || !prop || !extra) return E_NULLPOINTER;
    if (!fileExists(path)) return E_OPEN;
    memset(&own, 0, sizeof own);
    if (readPlainImage(path, &own) != OK) {
        /* Neither an image nor a FACE file: it has no texture properties. */
        error = readFaceFile(path, &own);
        free(own.objects);
        if (error != OK) return E_UNSUPPORTEDFORMAT;
    }
    sideFileName(path, pfi, sizeof pfi);
    error = readFaceFile(pfi, &file);
    free(file.objects);
    if (error == OK && !file.hasProp) error = E_OPEN;
    if (error != OK && error != E_OPEN) return error;
    if (error == E_OPEN) {
        /* No side file yet: the file's own size and properties. */
        file.prop = own.prop;
        memset(&file.data, 0, sizeof file.data);
        file.data.nTextureType = TT_FILE;
        file.data.nWidth = own.width;
        file.data.nHeight = own.height;
        file.data.nBitCount = 32;
        file.data.dwColor = 0xFFFFFFFFu;
        copyText(file.copyright, own.copyright, sizeof file.copyright);
        copyText(file.application, own.application, sizeof file.application);
    }
    if (!file.data.szImageFile[0]) copyText(file.data.szImageFile, path, sizeof file.data.szImageFile);
    file.data.dwSize = sizeof *data;
    file.data.pImageData = file.data.pMaskData = NULL;
    *data = file.data;
    *prop = file.prop;
    prop->dwSize = sizeof *prop;
    copyText(extra->szCopyright, file.copyright, sizeof extra->szCopyright);
    copyText(extra->szApplication, file.application, sizeof extra->szApplication);
    return error;
}

/* Writes the properties into the image's side file, keeping its other lines. */
int FACE_WriteImageFileInfo2(const char *path, TEXTUREDATA *data, TEXTUREPROP *prop, IMAGEEXTRAINFO *extra)
{
    static const char *ours[] = { "prop", "data", "copyright", "application", "imagefile", "maskfile" };
    char pfi[1024], line[1024], *kept = NULL;
    size_t keptSize = 0;
    FILE *f;
    if (!path || !data || !prop || !extra) return E_NULLPOINTER;
    if (!fileExists(path)) return E_OPEN;
    sideFileName(path, pfi, sizeof pfi);
    if ((f = fopen(pfi, "r"))) {
        while (fgets(line, sizeof line, f)) {
            size_t i, n = strlen(line);
            for (i = 0; i < sizeof ours / sizeof *ours; i++)
                if (!strncmp(line, ours[i], strlen(ours[i])) && isspace((unsigned char)line[strlen(ours[i])])) break;
            if (i < sizeof ours / sizeof *ours) continue;
            kept = realloc(kept, keptSize + n + 1);
            memcpy(kept + keptSize, line, n + 1);
            keptSize += n;
        }
        fclose(f);
    }
    if (!(f = fopen(pfi, "w"))) { free(kept); return E_WRITE; }
    fputs(keptSize ? kept : "FACE-PFI\n", f);
    free(kept);
    fprintf(f, "prop %.17g %.17g %d %.17g %.17g %.17g %.17g %.17g %.17g %d\n", prop->eGloss, prop->eContrast, prop->bRepeat,
            prop->eDropX, prop->eDropY, prop->ePlacingPointX, prop->ePlacingPointY, prop->eWidth, prop->eHeight, prop->nTransformation);
    fprintf(f, "data %d %d %d %d %d %08X %d %d\n", data->nTextureType, data->nWidth, data->nHeight, data->nBitCount,
            data->nColorTranslation, data->dwColor, data->nTextureSize, data->nTextureScaling);
    if (extra->szCopyright[0]) fprintf(f, "copyright %.63s\n", extra->szCopyright);
    if (extra->szApplication[0]) fprintf(f, "application %.63s\n", extra->szApplication);
    if (data->szImageFile[0]) fprintf(f, "imagefile %.259s\n", data->szImageFile);
    if (data->szMaskFile[0]) fprintf(f, "maskfile %.259s\n", data->szMaskFile);
    return fclose(f) == 0 ? OK : E_WRITE;
}

/* ---- Images ---- */
int FACE_CreateImageContainer(int id)
{
    int current = currentImage ? currentImage->id : 0;
    if (findImage(id)) return E_DUPLICATEID;
    images = realloc(images, (imageCount + 1) * sizeof(IMAGE));
    memset(&images[imageCount], 0, sizeof(IMAGE));
    images[imageCount++].id = id;
    currentImage = current ? findImage(current) : NULL;
    return OK;
}

int FACE_DeleteImageContainer(int id)
{
    IMAGE *image = findImage(id);
    int current = currentImage ? currentImage->id : 0;
    if (!image) return E_NOIMAGE;
    if (image->image) GdipDisposeImage(image->image);
    *image = images[--imageCount];
    currentImage = current && current != id ? findImage(current) : NULL;
    return OK;
}

int FACE_SelectImageContainer(int id)
{
    IMAGE *image = findImage(id);
    if (!image) return E_NOIMAGE;
    currentImage = image;
    return OK;
}

/* Loads a photo's thumb or one object's ((number << 16) | 1), a texture, or a plain image. */
int FACE_ReadImage(const char *path, int type)
{
    FACEFILE file;
    int error;
    void *picture;
    if (!path) return E_NULLPOINTER;
    if (!currentImage) return E_NOSELECTION;
    error = readFaceFile(path, &file);
    if (error == E_INVALIDFORMAT) {
        if (!(picture = loadImage(path))) return E_UNSUPPORTEDFORMAT;
        if (currentImage->image) GdipDisposeImage(currentImage->image);
        currentImage->kind = 2;
        currentImage->image = picture;
        GdipGetImageWidth(picture, (uint32_t *)&currentImage->width);
        GdipGetImageHeight(picture, (uint32_t *)&currentImage->height);
        return OK;
    }
    if (error != OK) return error;
    if ((type & 0xFFFF) == 1 && file.kind == 1) {
        int number = (type >> 16) & 0xFFFF;
        if (number >= file.count) { free(file.objects); return E_INVALIDOBJECT; }
        file.width = file.objects[number].rc.right - file.objects[number].rc.left;
        file.height = file.objects[number].rc.bottom - file.objects[number].rc.top;
        file.argb = file.objects[number].argb;
    }
    free(file.objects);
    if (currentImage->image) GdipDisposeImage(currentImage->image);
    currentImage->image = NULL;
    currentImage->kind = 1;
    currentImage->width = file.width;
    currentImage->height = file.height;
    currentImage->argb = file.argb;
    return OK;
}

int FACE_GetImageInfo(IMAGEINFO *info)
{
    if (!info) return E_NULLPOINTER;
    if (!currentImage || !currentImage->kind) return E_NOIMAGE;
    info->nWidth = currentImage->width;
    info->nHeight = currentImage->height;
    info->nColorChannels = 4;
    info->nBitDepth = 32;
    info->eDpiX = info->eDpiY = 96.0;
    info->nImageCount = 1;
    return OK;
}

int FACE_DrawImage(void *hdc, int x, int y, int width, int height, int mode, RECT *clip)
{
    void *again;
    (void)mode; (void)clip;
    if (!hdc) return E_NULLPOINTER;
    if (!currentImage || !currentImage->kind) return E_NOIMAGE;
    GdipReleaseDC(hdc, hdc);
    if (currentImage->image) GdipDrawImageRectI(hdc, currentImage->image, x, y, width, height);
    else fill(hdc, currentImage->argb, x, y, width, height);
    GdipGetDC(hdc, &again);
    return OK;
}

/* Size, depth and resolution of an image file (or of a FACE file, at 96 DPI). */
int FACE_ReadImageInfo(const char *path, IMAGEINFO *info)
{
    FACEFILE file;
    void *image;
    uint32_t width = 0, height = 0;
    float dpiX = 0, dpiY = 0;
    int format = 0, error;
    if (!path || !info) return E_NULLPOINTER;
    error = readFaceFile(path, &file);
    free(file.objects);
    if (error == E_OPEN) return E_OPEN;
    info->nImageCount = 1;
    if (error == OK) {
        info->nWidth = file.width;
        info->nHeight = file.height;
        info->nColorChannels = 4;
        info->nBitDepth = 32;
        info->eDpiX = info->eDpiY = 96.0;
        return OK;
    }
    if (!(image = loadImage(path))) return E_UNSUPPORTEDFORMAT;
    GdipGetImageWidth(image, &width);
    GdipGetImageHeight(image, &height);
    GdipGetImageHorizontalResolution(image, &dpiX);
    GdipGetImageVerticalResolution(image, &dpiY);
    GdipGetImagePixelFormat(image, &format);
    GdipDisposeImage(image);
    info->nWidth = (int)width;
    info->nHeight = (int)height;
    info->nBitDepth = (format >> 8) & 0xFF;
    info->bAlphaChannel = (format & 0x00040000) != 0;
    info->nColorChannels = info->bAlphaChannel ? 4 : 3;
    info->eDpiX = dpiX > 0 ? dpiX : 96.0;
    info->eDpiY = dpiY > 0 ? dpiY : 96.0;
    return OK;
}
