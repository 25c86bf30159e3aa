/*
 * Stand-in for LDVLib.dll, the native 3D viewer library that 002_XMPD/src/LDView/Viewer.vb
 * declares. The real library is a renderer and is not rebuilt here: this one draws nothing.
 * It gives out a handle per viewer, keeps the settings of each handle so they read back as set,
 * reports GL init as done, and loads a model only when the file named exists and can be read,
 * or an empty model for an empty file name.
 * Built by XMPD.vbproj with gcc into libLDVLib.so, which Mono finds for Lib "LDVLib.dll".
 * BOOL values cross as 4-byte ints, Single as float, strings as ANSI char pointers.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef struct {
    void *panel;
    char *filename;
    int width, height, inputEnabled, viewingAngle;
    int backgroundRGB[3], defaultRGB[3], defaultTransparent;
    int usesSpecular, showsEdges, blackEdges, showsConditionalEdges, lowQualityStuds, lighting,
        subduedLighting, textureStuds, textureFilterType, drawWireframe, wireframeFog,
        removeHiddenLines, primitiveSubstitution, smoothing, lineSmoothing, edgesOnly, bfc,
        redBackFaces, greenFrontFaces, blueNeutralFaces, checkPartsTracker, showsAxes,
        showsBoundingBox, boundingBoxesOnly, obi, randomColors, texmaps,
        showsAllConditionalEdges;
    float seamWidth, anisoLevel, fov;
} LDV;

static char *ldrawDir;
static char *registryAppName;

static char *copyString(const char *value)
{
    return value ? strdup(value) : NULL;
}

void *LDVInit(void *handlePanel)
{
    LDV *viewer = calloc(1, sizeof(LDV));
    viewer->panel = handlePanel;
    return viewer;
}

int LDVGLInit(LDV *viewer) { (void)viewer; return 1; }

void LDVDeInit(LDV *viewer)
{
    free(viewer->filename);
    free(viewer);
}

int LDVLoadModel(LDV *viewer, int resetViewport)
{
    FILE *file;
    (void)resetViewport;
    if (viewer->filename != NULL && viewer->filename[0] == '\0')
        return 1; /* an empty file name shows an empty model */
    if (viewer->filename == NULL || (file = fopen(viewer->filename, "rb")) == NULL)
        return 0;
    fgetc(file);
    int readable = !ferror(file);
    fclose(file);
    return readable;
}

void LDVUpdate(LDV *viewer) { (void)viewer; }
void LDVZoomToFit(LDV *viewer) { (void)viewer; }

void LDVSetFilename(LDV *viewer, const char *filename)
{
    free(viewer->filename);
    viewer->filename = copyString(filename);
}

void LDVSetSize(LDV *viewer, int width, int height) { viewer->width = width; viewer->height = height; }
int LDVGetWidth(LDV *viewer) { return viewer->width; }
int LDVGetHeight(LDV *viewer) { return viewer->height; }

void SetRegistryAppName(const char *applicationName)
{
    free(registryAppName);
    registryAppName = copyString(applicationName);
}

void LDVSetLDrawDir(const char *dir)
{
    free(ldrawDir);
    ldrawDir = copyString(dir);
}

void LDVSetBackgroundRGB(LDV *viewer, int red, int green, int blue)
{
    viewer->backgroundRGB[0] = red; viewer->backgroundRGB[1] = green; viewer->backgroundRGB[2] = blue;
}

void LDVGetBackgroundRGB(LDV *viewer, int *r, int *g, int *b)
{
    *r = viewer->backgroundRGB[0]; *g = viewer->backgroundRGB[1]; *b = viewer->backgroundRGB[2];
}

void LDVSetDefaultRGB(LDV *viewer, int r, int g, int b, int transparent)
{
    viewer->defaultRGB[0] = r; viewer->defaultRGB[1] = g; viewer->defaultRGB[2] = b;
    viewer->defaultTransparent = transparent;
}

void LDVGetDefaultRGB(LDV *viewer, int *r, int *g, int *b, int *transparent)
{
    *r = viewer->defaultRGB[0]; *g = viewer->defaultRGB[1]; *b = viewer->defaultRGB[2];
    *transparent = viewer->defaultTransparent;
}

void LDVResetView(LDV *viewer, int viewingAngle) { viewer->viewingAngle = viewingAngle; }
void LDVEnableInput(LDV *viewer, int enable) { viewer->inputEnabled = enable; }
int LDVIsInputEnabled(LDV *viewer) { return viewer->inputEnabled; }
int LDVHasFocus(LDV *viewer) { (void)viewer; return 0; }
float LDVGetMaxAnisoLevel(void) { return 16.0f; }

/* One getter and one setter per kept setting. */
#define SETTING(type, name, field) \
    type LDVGet##name(LDV *viewer) { return viewer->field; } \
    void LDVSet##name(LDV *viewer, type value) { viewer->field = value; }

SETTING(int, UsesSpecular, usesSpecular)
SETTING(float, SeamWidth, seamWidth)
SETTING(int, ShowsEdges, showsEdges)
SETTING(int, BlackEdges, blackEdges)
SETTING(int, ShowsConditionalEdges, showsConditionalEdges)
SETTING(int, LowQualityStuds, lowQualityStuds)
SETTING(int, Lighting, lighting)
SETTING(int, SubduedLighting, subduedLighting)
SETTING(int, TextureStuds, textureStuds)
SETTING(int, TextureFilterType, textureFilterType)
SETTING(float, AnisoLevel, anisoLevel)
SETTING(int, DrawWireframe, drawWireframe)
SETTING(int, WireframeFog, wireframeFog)
SETTING(int, RemoveHiddenLines, removeHiddenLines)
SETTING(int, PrimitiveSubstitution, primitiveSubstitution)
SETTING(int, Smoothing, smoothing)
SETTING(int, LineSmoothing, lineSmoothing)
SETTING(int, EdgesOnly, edgesOnly)
SETTING(int, BFC, bfc)
SETTING(int, RedBackFaces, redBackFaces)
SETTING(int, GreenFrontFaces, greenFrontFaces)
SETTING(int, BlueNeutralFaces, blueNeutralFaces)
SETTING(int, CheckPartsTracker, checkPartsTracker)
SETTING(int, ShowsAxes, showsAxes)
SETTING(int, ShowsBoundingBox, showsBoundingBox)
SETTING(int, BoundingBoxesOnly, boundingBoxesOnly)
SETTING(int, OBI, obi)
SETTING(int, RandomColors, randomColors)
SETTING(int, Texmaps, texmaps)
SETTING(float, FOV, fov)
SETTING(int, ShowsAllConditionalEdges, showsAllConditionalEdges)
