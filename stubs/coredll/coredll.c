/* Stand-in for coredll.dll, the Windows CE system library, built as libcoredll.so (and
 * libCoreDll.dll.so for the other spelling) so that Mono finds it. It holds only the functions that
 * Air300Demo reaches: Mono's Windows Forms keeps its own message queue, so PeekMessage finds no
 * message waiting, and there is no speaker here, so PlaySound writes the sound's name to
 * standard error. */
#include <stdio.h>

int PeekMessage(void *msg, void *hwnd, unsigned int filterMin, unsigned int filterMax, unsigned int removeMsg)
{
    return 0;
}

int TranslateMessage(void *msg)
{
    return 0;
}

int DispatchMessage(void *msg)
{
    return 0;
}

int PlaySound(const char *sound, void *module, int flags)
{
    fprintf(stderr, "PlaySound %s\n", sound ? sound : "");
    fflush(stderr);
    return 1;
}
