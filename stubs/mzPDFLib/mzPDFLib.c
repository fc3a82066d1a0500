/*
 * Stand-in for the native PDF engine mzPDFLib.dll, which cannot be had here.
 * It is not the engine: each page is a 96 dpi bitmap drawn through libgdiplus, and the PDF
 * holds every page as one image. Entry points, layouts and status codes follow MzPdfWrapper.cs,
 * MZPAGEINFO.cs, MZPDFOPTIONSW.cs and ErrorEnum.cs. A bitmap page cannot tell text from
 * graphics, so the Flags of MZPDFOPTIONSW are taken and not applied. mzUnlockKey always refuses.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <zlib.h>
#include <jpeglib.h>

#define SUCCESS 1
#define INVALID_PARAMETER (-2)
#define PAGE_ALREADY_CLOSED (-3)
#define DOCUMENT_NOT_CLOSED (-4)
#define DOCUMENT_CLOSED (-5)
#define DOCUMENT_EMPTY (-6)
#define INVALID_STRUCTURE_SIZE (-7)
#define USER_ABORT (-8)
#define CANT_CREATE_PAGE (-9)
#define PASSWORD_LOCK (-11)
#define FILE_OPEN (-16)
#define FILE_WRITE (-17)
#define DPI 96

#pragma pack(push, 1)
typedef struct { int32_t left, top, right, bottom; } MZRECT;
typedef struct { uint32_t uStructSize; void *hPageDC; double xDPI, yDPI; MZRECT rcPagePx; } MZPAGEINFO;
typedef struct {
    uint32_t StructSize, Flags;
    int32_t Version, PDFCompress, JPGCompress;
    const uint16_t *Title, *Subject, *Author, *Keywords;
    int32_t PageMode, PageLayout;
    uint32_t Interface, Page;
    int32_t Magnification;
    uint32_t CustomMagnification, JPGQuality;
} MZPDFOPTIONSW;
#pragma pack(pop)

/* The few libgdiplus calls used, declared here. */
typedef struct { uint32_t GdiplusVersion; void *DebugEventCallback; int SuppressBackgroundThread, SuppressExternalCodecs; } GdiplusStartupInput;
typedef struct { void *NotificationHook, *NotificationUnhook; } GdiplusStartupOutput;
int GdiplusStartup(uintptr_t *token, const GdiplusStartupInput *input, GdiplusStartupOutput *output);
int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, unsigned char *scan0, void **bitmap);
int GdipBitmapSetResolution(void *bitmap, float xdpi, float ydpi);
int GdipGetImageGraphicsContext(void *image, void **graphics);
int GdipDeleteGraphics(void *graphics);
int GdipDisposeImage(void *image);
#define PixelFormat32bppRGB 0x00022009

typedef int (*PDFProgressCallback)(void *doc, int page, int total, int progress, void *data);

typedef struct Link { char *url; MZRECT rect; struct Link *next; } Link;
typedef struct {
    double width, height; /* inches */
    int pw, ph;
    unsigned char *pixels; /* BGRX rows */
    void *bitmap, *graphics;
    Link *links;
} Page;
typedef struct { Page **pages; int count; Page *open; int closed; } Document;

static Document **documents;
static int documentCount;

int mzCreateDocument(Document **phDocument)
{
    static int started;
    if (!phDocument)
        return INVALID_PARAMETER;
    if (!started) {
        GdiplusStartupInput input = { 1, NULL, 0, 0 };
        GdiplusStartupOutput output;
        uintptr_t token;
        started = GdiplusStartup(&token, &input, &output) == 0;
    }
    *phDocument = calloc(1, sizeof(Document));
    documents = realloc(documents, (documentCount + 1) * sizeof(Document *));
    documents[documentCount++] = *phDocument;
    return SUCCESS;
}

int mzStartPage(Document *doc, uint32_t uIndex, double dPageWidth, double dPageHeight, MZPAGEINFO *pPageInfo, int nFlags)
{
    (void)nFlags;
    if (!doc || !pPageInfo)
        return INVALID_PARAMETER;
    if (pPageInfo->uStructSize != sizeof(MZPAGEINFO))
        return INVALID_STRUCTURE_SIZE;
    if (doc->closed)
        return DOCUMENT_CLOSED;
    if (dPageWidth <= 0 || dPageHeight <= 0 || (uIndex != 0xFFFFFFFFu && (uIndex < 1 || uIndex > (uint32_t)doc->count + 1)))
        return INVALID_PARAMETER;
    Page *page = calloc(1, sizeof(Page));
    page->width = dPageWidth;
    page->height = dPageHeight;
    page->pw = (int)(dPageWidth * DPI + 0.5);
    page->ph = (int)(dPageHeight * DPI + 0.5);
    page->pixels = malloc((size_t)page->pw * page->ph * 4);
    if (!page->pixels || GdipCreateBitmapFromScan0(page->pw, page->ph, page->pw * 4, PixelFormat32bppRGB, page->pixels, &page->bitmap) != 0) {
        free(page->pixels);
        free(page);
        return CANT_CREATE_PAGE;
    }
    memset(page->pixels, 0xFF, (size_t)page->pw * page->ph * 4);
    GdipBitmapSetResolution(page->bitmap, DPI, DPI);
    GdipGetImageGraphicsContext(page->bitmap, &page->graphics);
    int at = uIndex == 0xFFFFFFFFu ? doc->count : (int)uIndex - 1;
    doc->pages = realloc(doc->pages, (doc->count + 1) * sizeof(Page *));
    memmove(doc->pages + at + 1, doc->pages + at, (doc->count - at) * sizeof(Page *));
    doc->pages[at] = page;
    doc->count++;
    doc->open = page;
    pPageInfo->hPageDC = page->graphics;
    pPageInfo->xDPI = pPageInfo->yDPI = DPI;
    pPageInfo->rcPagePx = (MZRECT){ 0, 0, page->pw, page->ph };
    return SUCCESS;
}

int mzEndCurrentPage(Document *doc)
{
    if (!doc)
        return INVALID_PARAMETER;
    if (!doc->open)
        return PAGE_ALREADY_CLOSED;
    doc->open = NULL;
    return SUCCESS;
}

int mzCloseDocument(Document *doc)
{
    if (!doc)
        return INVALID_PARAMETER;
    doc->open = NULL;
    doc->closed = 1;
    return SUCCESS;
}

int mzDeleteDocument(Document *doc)
{
    if (!doc)
        return INVALID_PARAMETER;
    for (int i = 0; i < doc->count; i++) {
        Page *page = doc->pages[i];
        GdipDeleteGraphics(page->graphics);
        GdipDisposeImage(page->bitmap);
        while (page->links) {
            Link *next = page->links->next;
            free(page->links->url);
            free(page->links);
            page->links = next;
        }
        free(page->pixels);
        free(page);
    }
    for (int i = 0; i < documentCount; i++)
        if (documents[i] == doc)
            documents[i] = documents[--documentCount];
    free(doc->pages);
    free(doc);
    return SUCCESS;
}

int mzUnlockKey(const char *pUserName, const char *pPassword)
{
    (void)pUserName;
    (void)pPassword;
    return PASSWORD_LOCK;
}

int mzGetDPI(float *pxDPI, float *pyDPI)
{
    if (!pxDPI || !pyDPI)
        return INVALID_PARAMETER;
    *pxDPI = *pyDPI = DPI;
    return SUCCESS;
}

int mzInsertLink(void *hdc, const char *pszUrl, const MZRECT *pRect, uint32_t dFlags)
{
    (void)dFlags;
    for (int d = 0; hdc && pszUrl && pRect && d < documentCount; d++)
        for (int i = 0; i < documents[d]->count; i++) {
            Page *page = documents[d]->pages[i];
            if (page->graphics != hdc)
                continue;
            Link *link = malloc(sizeof(Link));
            link->url = strdup(pszUrl);
            link->rect = *pRect;
            link->next = page->links;
            page->links = link;
            return SUCCESS;
        }
    return INVALID_PARAMETER;
}

/* A UTF-16 string as UTF-8, for the file name. */
static char *utf8(const uint16_t *s)
{
    size_t n = 0;
    while (s[n])
        n++;
    char *out = malloc(n * 3 + 1), *o = out;
    for (size_t i = 0; i < n; i++) {
        uint32_t c = s[i];
        if (c >= 0xD800 && c < 0xDC00 && i + 1 < n && s[i + 1] >= 0xDC00 && s[i + 1] < 0xE000)
            c = 0x10000 + ((c - 0xD800) << 10) + (s[++i] - 0xDC00);
        if (c < 0x80)
            *o++ = (char)c;
        else if (c < 0x800)
            *o++ = (char)(0xC0 | c >> 6), *o++ = (char)(0x80 | (c & 0x3F));
        else if (c < 0x10000)
            *o++ = (char)(0xE0 | c >> 12), *o++ = (char)(0x80 | (c >> 6 & 0x3F)), *o++ = (char)(0x80 | (c & 0x3F));
        else
            *o++ = (char)(0xF0 | c >> 18), *o++ = (char)(0x80 | (c >> 12 & 0x3F)), *o++ = (char)(0x80 | (c >> 6 & 0x3F)), *o++ = (char)(0x80 | (c & 0x3F));
    }
    *o = 0;
    return out;
}

typedef struct { FILE *f; long *offsets; } Writer;

static void beginObject(Writer *w, int number)
{
    w->offsets[number] = ftell(w->f);
    fprintf(w->f, "%d 0 obj\n", number);
}

static void writeStream(Writer *w, int number, const char *dict, const unsigned char *data, unsigned long length)
{
    beginObject(w, number);
    fprintf(w->f, "<< %s /Length %lu >>\nstream\n", dict, length);
    fwrite(data, 1, length, w->f);
    fputs("\nendstream\nendobj\n", w->f);
}

/* A text string of the Info dictionary, as UTF-16BE in hex. */
static void writeText(FILE *f, const char *key, const uint16_t *s)
{
    if (!s)
        return;
    fprintf(f, " /%s <FEFF", key);
    while (*s)
        fprintf(f, "%04X", *s++);
    fputs(">", f);
}

static unsigned char *deflateBytes(const unsigned char *data, unsigned long length, unsigned long *outLength)
{
    *outLength = compressBound(length);
    unsigned char *out = malloc(*outLength);
    compress2(out, outLength, data, length, Z_DEFAULT_COMPRESSION);
    return out;
}

static unsigned char *jpegBytes(const unsigned char *rgb, int width, int height, int quality, unsigned long *outLength)
{
    struct jpeg_compress_struct cinfo;
    struct jpeg_error_mgr jerr;
    unsigned char *out = NULL;
    cinfo.err = jpeg_std_error(&jerr);
    jpeg_create_compress(&cinfo);
    jpeg_mem_dest(&cinfo, &out, outLength);
    cinfo.image_width = width;
    cinfo.image_height = height;
    cinfo.input_components = 3;
    cinfo.in_color_space = JCS_RGB;
    jpeg_set_defaults(&cinfo);
    jpeg_set_quality(&cinfo, quality, TRUE);
    jpeg_start_compress(&cinfo, TRUE);
    while (cinfo.next_scanline < cinfo.image_height) {
        JSAMPROW row = (JSAMPROW)rgb + (size_t)cinfo.next_scanline * width * 3;
        jpeg_write_scanlines(&cinfo, &row, 1);
    }
    jpeg_finish_compress(&cinfo);
    jpeg_destroy_compress(&cinfo);
    return out;
}

static void escapeString(FILE *f, const char *s)
{
    fputc('(', f);
    for (; *s; s++) {
        if (*s == '(' || *s == ')' || *s == '\\')
            fputc('\\', f);
        fputc(*s, f);
    }
    fputc(')', f);
}

int mzGeneratePDFW(Document *doc, const uint16_t *pFileName, const MZPDFOPTIONSW *pOptions, PDFProgressCallback pCallback, void *pUserData)
{
    static const char *versions[] = { "1.3", "1.4", "1.5", "1.6" };
    static const char *modes[] = { "UseNone", "UseOutlines", "UseThumbs", "FullScreen" };
    static const char *layouts[] = { "SinglePage", "OneColumn", "TwoColumnLeft", "TwoColumnRight" };
    static const char *destinations[] = { "XYZ null null null", "FitBH null", "FitH null", "Fit", "XYZ null null %g" };
    if (!doc || !pFileName || !pOptions)
        return INVALID_PARAMETER;
    if (pOptions->StructSize != sizeof(MZPDFOPTIONSW))
        return INVALID_STRUCTURE_SIZE;
    if ((uint32_t)pOptions->Version > 3 || (uint32_t)pOptions->PageMode > 3 || (uint32_t)pOptions->PageLayout > 3 || (uint32_t)pOptions->Magnification > 4)
        return INVALID_PARAMETER;
    if (!doc->closed)
        return DOCUMENT_NOT_CLOSED;
    if (doc->count == 0)
        return DOCUMENT_EMPTY;
    char *fileName = utf8(pFileName);
    FILE *f = fopen(fileName, "wb");
    if (!f) {
        free(fileName);
        return FILE_OPEN;
    }

    /* Objects: 1 catalog, 2 page tree, 3 info, then page, content and image of each page, then
     * the link annotations. */
    int links = 0;
    for (int i = 0; i < doc->count; i++)
        for (Link *link = doc->pages[i]->links; link; link = link->next)
            links++;
    int objects = 4 + 3 * doc->count + links;
    Writer w = { f, calloc(objects, sizeof(long)) };
    int first = pOptions->Page < 1 ? 1 : pOptions->Page > (uint32_t)doc->count ? doc->count : (int)pOptions->Page;
    char destination[64];
    snprintf(destination, sizeof destination, destinations[pOptions->Magnification], pOptions->CustomMagnification / 100.0);

    fprintf(f, "%%PDF-%s\n%%\xE2\xE3\xCF\xD3\n", versions[pOptions->Version]);
    beginObject(&w, 1);
    fprintf(f, "<< /Type /Catalog /Pages 2 0 R /PageMode /%s /PageLayout /%s /OpenAction [%d 0 R /%s]"
               " /ViewerPreferences << /HideToolbar %s /HideMenubar %s /HideWindowUI %s >> >>\nendobj\n",
        modes[pOptions->PageMode], layouts[pOptions->PageLayout], 4 + 3 * (first - 1), destination,
        pOptions->Interface & 1 ? "true" : "false", pOptions->Interface & 2 ? "true" : "false", pOptions->Interface & 4 ? "true" : "false");
    beginObject(&w, 2);
    fputs("<< /Type /Pages /Kids [", f);
    for (int i = 0; i < doc->count; i++)
        fprintf(f, " %d 0 R", 4 + 3 * i);
    fprintf(f, " ] /Count %d >>\nendobj\n", doc->count);
    beginObject(&w, 3);
    fputs("<< /Producer (mzPDFLib stand-in)", f);
    writeText(f, "Title", pOptions->Title);
    writeText(f, "Subject", pOptions->Subject);
    writeText(f, "Author", pOptions->Author);
    writeText(f, "Keywords", pOptions->Keywords);
    fputs(" >>\nendobj\n", f);

    int annotation = 4 + 3 * doc->count, status = SUCCESS;
    for (int i = 0; i < doc->count && status == SUCCESS; i++) {
        Page *page = doc->pages[i];
        int number = 4 + 3 * i;
        double width = page->width * 72, height = page->height * 72;
        beginObject(&w, number);
        fprintf(f, "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 %g %g] /Resources << /XObject << /Im0 %d 0 R >> >> /Contents %d 0 R /Annots [",
            width, height, number + 2, number + 1);
        for (Link *link = page->links; link; link = link->next)
            fprintf(f, " %d 0 R", annotation++);
        fputs(" ] >>\nendobj\n", f);

        char content[128], dict[256];
        unsigned long length = snprintf(content, sizeof content, "q %g 0 0 %g 0 0 cm /Im0 Do Q", width, height), packedLength;
        unsigned char *packed = pOptions->PDFCompress ? deflateBytes((unsigned char *)content, length, &packedLength) : NULL;
        writeStream(&w, number + 1, packed ? "/Filter /FlateDecode" : "", packed ? packed : (unsigned char *)content, packed ? packedLength : length);
        free(packed);

        size_t pixelCount = (size_t)page->pw * page->ph;
        unsigned char *rgb = malloc(pixelCount * 3);
        for (size_t p = 0; p < pixelCount; p++) {
            rgb[p * 3] = page->pixels[p * 4 + 2];
            rgb[p * 3 + 1] = page->pixels[p * 4 + 1];
            rgb[p * 3 + 2] = page->pixels[p * 4];
        }
        const char *filter = "";
        length = pixelCount * 3;
        if (pOptions->JPGCompress) {
            int quality = pOptions->JPGQuality < 1 ? 1 : pOptions->JPGQuality > 100 ? 100 : (int)pOptions->JPGQuality;
            packed = jpegBytes(rgb, page->pw, page->ph, quality, &packedLength);
            filter = " /Filter /DCTDecode";
        } else if (pOptions->PDFCompress) {
            packed = deflateBytes(rgb, length, &packedLength);
            filter = " /Filter /FlateDecode";
        }
        snprintf(dict, sizeof dict, "/Type /XObject /Subtype /Image /Width %d /Height %d /ColorSpace /DeviceRGB /BitsPerComponent 8%s",
            page->pw, page->ph, filter);
        writeStream(&w, number + 2, dict, packed ? packed : rgb, packed ? packedLength : length);
        free(packed);
        free(rgb);

        if (ferror(f))
            status = FILE_WRITE;
        else if (pCallback && pCallback(doc, i + 1, doc->count, 100, pUserData) != 0)
            status = USER_ABORT;
    }

    annotation = 4 + 3 * doc->count;
    for (int i = 0; i < doc->count && status == SUCCESS; i++) {
        double height = doc->pages[i]->height * 72, scale = 72.0 / DPI;
        for (Link *link = doc->pages[i]->links; link; link = link->next) {
            beginObject(&w, annotation++);
            fprintf(f, "<< /Type /Annot /Subtype /Link /Rect [%g %g %g %g] /Border [0 0 0] /A << /S /URI /URI ",
                link->rect.left * scale, height - link->rect.bottom * scale, link->rect.right * scale, height - link->rect.top * scale);
            escapeString(f, link->url);
            fputs(" >> >>\nendobj\n", f);
        }
    }

    if (status == SUCCESS) {
        long xref = ftell(f);
        fprintf(f, "xref\n0 %d\n0000000000 65535 f \n", objects);
        for (int i = 1; i < objects; i++)
            fprintf(f, "%010ld 00000 n \n", w.offsets[i]);
        fprintf(f, "trailer\n<< /Size %d /Root 1 0 R /Info 3 0 R >>\nstartxref\n%ld\n%%%%EOF\n", objects, xref);
        if (ferror(f))
            status = FILE_WRITE;
    }
    if (fclose(f) != 0 && status == SUCCESS)
        status = FILE_WRITE;
    if (status != SUCCESS)
        remove(fileName);
    free(fileName);
    free(w.offsets);
    return status;
}
