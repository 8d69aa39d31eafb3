/* Stand-in for hhctrl.ocx, the HTML Help viewer, which cannot be had here. HtmlHelpA prints the
   file and command it was asked for to standard error and returns 0, as when no window opens. */
#include <stdio.h>

int HtmlHelpA(int hwndCaller, const char *pszFile, int uCommand, int dwData)
{
    fprintf(stderr, "HtmlHelp: %s, command %d\n", pszFile ? pszFile : "", uCommand);
    return 0;
}
