/* Stand-in for HtmlHelpA in hhctrl.ocx, the Windows help viewer, which does not exist off
 * Windows; the program's App.config maps hhctrl.ocx to this library. It reports on standard
 * error the help file and the command it was asked to show, and returns. */
#include <stdint.h>
#include <stdio.h>

intptr_t HtmlHelpA(int hwnd, const char *file, int command, int data)
{
    fprintf(stderr, "HtmlHelpA: %s (command %d)\n", file ? file : "", command);
    return 0;
}
