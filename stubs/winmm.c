/* Stand-in for Windows' winmm.dll, the sound device, which this machine lacks: mciSendStringA only.
   It writes the command that it is given (play "path") as one line to standard error and answers 0. */
#include <stdio.h>

int mciSendStringA(const char *command, char *answer, unsigned int answer_length, void *callback)
{
    fprintf(stderr, "%s\n", command);
    return 0;
}
