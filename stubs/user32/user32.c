/*
 * STAND-IN for the Windows desktop (user32.dll), which does not exist here. It exports only
 * SystemParametersInfo, as the program declares it (Module_MDSW.Set_Wallpaper), built to
 * libuser32.so beside the program's exe.
 *
 * For SPI_SETDESKWALLPAPER it checks that the file it is given exists and is a BMP, writes
 * "desktop wallpaper: <path>" to stderr and returns nonzero; for anything else it returns 0.
 */
#include <stdio.h>

#define SPI_SETDESKWALLPAPER 20

int SystemParametersInfo(int uAction, int uParam, const char *lpvParam, int fuWinIni)
{
    char magic[2];
    FILE *file;
    size_t got;

    (void)uParam;
    (void)fuWinIni;
    if (uAction != SPI_SETDESKWALLPAPER || lpvParam == NULL)
        return 0;
    file = fopen(lpvParam, "rb");
    if (file == NULL)
        return 0;
    got = fread(magic, 1, 2, file);
    fclose(file);
    if (got != 2 || magic[0] != 'B' || magic[1] != 'M')
        return 0;
    fprintf(stderr, "desktop wallpaper: %s\n", lpvParam);
    return 1;
}
