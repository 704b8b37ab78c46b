/*
 * Stand-in for the Windows library Kernel32, which this machine does not have.
 * It holds only GetSystemDefaultLangID, which clsFunc declares and frmMain_Load calls to choose
 * the language: it answers the Windows language ID of the process's locale, taken from LC_ALL,
 * else LC_MESSAGES, else LANG. A locale starting "ja" gives &H411 (Japanese), any other &H409
 * (English, United States).
 */
#include <stdlib.h>
#include <string.h>

int GetSystemDefaultLangID(void)
{
    const char *names[] = { "LC_ALL", "LC_MESSAGES", "LANG" };
    const char *value;
    int i;

    for (i = 0; i < 3; i++) {
        value = getenv(names[i]);
        if (value != NULL && value[0] != '\0') {
            return strncmp(value, "ja", 2) == 0 ? 0x411 : 0x409;
        }
    }
    return 0x409;
}
