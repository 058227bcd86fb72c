/* Stand-in for user32, the Windows desktop: a host that is not rebuilt here. It holds only the
   call that Wallpaper.SetWallpaper makes. SPI_SETDESKWALLPAPER records the path it is given as the
   desktop's wallpaper, one line, in the file that DESKTOP_WALLPAPER names.
   Build: gcc -shared -fPIC -o stubs/libuser32.so stubs/user32.c */
#include <stdio.h>
#include <stdlib.h>

#define SPI_SETDESKWALLPAPER 20

int SystemParametersInfo(int uAction, int uParam, const char *lpvParam, int fuWinIni)
{
    const char *desktop = getenv("DESKTOP_WALLPAPER");
    FILE *file;

    if (uAction != SPI_SETDESKWALLPAPER || desktop == NULL || (file = fopen(desktop, "w")) == NULL)
        return 0;
    fprintf(file, "%s\n", lpvParam);
    fclose(file);
    return 1;
}
