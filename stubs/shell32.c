/* Stand-in for the Windows shell's shell32.dll: SHGetFileInfoA alone, for Mono on Linux. */
#include <ctype.h>
#include <stdio.h>
#include <string.h>
#include <sys/stat.h>

typedef struct { void *hIcon; int iIcon, dwAttributes; char szDisplayName[260], szTypeName[80]; } SHFILEINFO;
int GdipCreateBitmapFromScan0(int width, int height, int stride, int format, void *scan0, void **bitmap);

int SHGetFileInfoA(const char *pszPath, int dwFileAttributes, SHFILEINFO *psfi, int cbFileInfo, int uFlags)
{
    struct stat st;
    const char *name = strrchr(pszPath, '/'), *ext;
    int i, size = uFlags & 0x1 ? 16 : 32;

    if (stat(pszPath, &st) != 0 || cbFileInfo != sizeof(SHFILEINFO)) return 0;
    name = name ? name + 1 : pszPath;
    if (uFlags & 0x200) snprintf(psfi->szDisplayName, 260, "%s", name);
    if (uFlags & 0x400) {
        ext = strrchr(name, '.');
        if (ext && ext[1]) {
            snprintf(psfi->szTypeName, 80, "%s File", ext + 1);
            for (i = 0; ext[i + 1] && i < 79; i++) psfi->szTypeName[i] = toupper((unsigned char)ext[i + 1]);
        } else snprintf(psfi->szTypeName, 80, "File");
    }
    /* a blank 32bpp ARGB bitmap: under Mono an icon handle is a libgdiplus bitmap */
    if (uFlags & 0x100) GdipCreateBitmapFromScan0(size, size, 0, 0x26200A, NULL, &psfi->hIcon);
    return 1;
}
