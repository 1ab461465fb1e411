/* Stand-in for EZTW32.DLL, the Windows TWAIN library behind TwainNative.NativeMethods: a native
   shared library (built by src/Collector.vbproj with gcc as libEZTW32.DLL.so beside the program,
   where Mono looks for "EZTW32.DLL") whose scanner always holds one page: a 120 x 90 pixel,
   300 dpi picture, light with a 10 pixel black border. Image handles are small numbers (Int32).
   The page is written as a PNG file (uncompressed), since Mono's image reader takes the dpi of a
   PNG but not of a BMP. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define L 120
#define H 90
#define BORD 10
#define LIGNE (1 + L * 3)
#define DONNEES (H * LIGNE)
#define TAILLE (8 + 25 + 21 + 12 + 2 + 5 + DONNEES + 4 + 12)

static unsigned char *pages[16];

static unsigned char *mot(unsigned char *p, unsigned long v) { /* 4 bytes, big-endian */
    p[0] = v >> 24; p[1] = v >> 16; p[2] = v >> 8; p[3] = v; return p + 4;
}

static unsigned long crc(const unsigned char *p, size_t n) {
    unsigned long c = 0xffffffffUL;
    int k;
    while (n--) for (c ^= *p++, k = 0; k < 8; k++) c = (c >> 1) ^ (0xedb88320UL & -(c & 1));
    return c ^ 0xffffffffUL;
}

/* One chunk: length, type, data (already at p + 8), CRC. Returns the end of the chunk. */
static unsigned char *bloc(unsigned char *p, const char *type, size_t n) {
    mot(p, n); memcpy(p + 4, type, 4);
    return mot(p + 8 + n, crc(p + 4, n + 4));
}

int TWAIN_IsAvailable(void) { return 1; }

int TWAIN_SelectImageSource(int hwnd) { (void)hwnd; return 1; }

/* The scanned page as a PNG file in memory. */
int TWAIN_AcquireNative(int ForceDialogs, int PixelType) {
    int h, x, y;
    unsigned long a = 1, b = 0;
    unsigned char *f, *p, *d;
    (void)ForceDialogs; (void)PixelType;
    for (h = 1; h < 16 && pages[h]; h++) ;
    if (h == 16 || !(f = calloc(1, TAILLE))) return 0;
    memcpy(f, "\x89PNG\r\n\x1a\n", 8);
    p = f + 8; mot(p + 8, L); mot(p + 12, H); p[16] = 8; p[17] = 2; /* 8 bits RGB */
    p = bloc(p, "IHDR", 13);
    mot(mot(p + 8, 11811), 11811)[0] = 1; /* 11811 pixels a metre: 300 dpi */
    p = bloc(p, "pHYs", 9);
    d = p + 8; d[0] = 0x78; d[1] = 1; d[2] = 1; /* zlib, one stored final block */
    d[3] = DONNEES & 255; d[4] = DONNEES >> 8; d[5] = ~d[3]; d[6] = ~d[4];
    for (d += 7, y = 0; y < H; y++, d += LIGNE)
        for (x = 0; x < L; x++)
            if (!(x < BORD || x >= L - BORD || y < BORD || y >= H - BORD)) {
                d[1 + 3 * x] = 220; d[2 + 3 * x] = 180; d[3 + 3 * x] = 120;
            }
    for (d = p + 15, x = 0; x < DONNEES; x++) { a = (a + d[x]) % 65521; b = (b + a) % 65521; }
    mot(d + DONNEES, (b << 16) | a);
    p = bloc(p, "IDAT", 7 + DONNEES + 4);
    bloc(p, "IEND", 0);
    pages[h] = f;
    return h;
}

void TWAIN_FreeNative(int DIBHandle) {
    if (DIBHandle > 0 && DIBHandle < 16) { free(pages[DIBHandle]); pages[DIBHandle] = NULL; }
}

/* 0 on success, as EZTwain. */
int TWAIN_WriteNativeToFilename(int DIBHandle, const char *strFile) {
    FILE *f;
    int r;
    if (DIBHandle <= 0 || DIBHandle >= 16 || !pages[DIBHandle] || !(f = fopen(strFile, "wb"))) return -1;
    r = fwrite(pages[DIBHandle], 1, TAILLE, f) == TAILLE ? 0 : -1;
    return fclose(f) == 0 ? r : -1;
}
