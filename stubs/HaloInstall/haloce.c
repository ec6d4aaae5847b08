/* Stand-in for the game's haloce.exe (Halo Custom Edition), which the map managers start with
   "Run Halo". It records how it was started: one line with its arguments and its working folder
   in $HALOCE_LOG (default /tmp/haloce.log), also printed. Then it stays running, as the game
   would, for $HALOCE_SECONDS seconds (default 60), so that the managers see a process named
   "haloce". The setup script beside it builds it as <install folder>/haloce.exe. */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <unistd.h>

int main(int argc, char **argv)
{
    const char *log = getenv("HALOCE_LOG"), *seconds = getenv("HALOCE_SECONDS");
    char line[8192] = "haloce.exe", cwd[4096] = "";
    FILE *f;
    int i;

    for (i = 1; i < argc; i++)
        snprintf(line + strlen(line), sizeof line - strlen(line), " %s", argv[i]);
    if (getcwd(cwd, sizeof cwd) == NULL)
        cwd[0] = 0;
    printf("%s (in %s)\n", line, cwd);
    fflush(stdout);
    f = fopen(log ? log : "/tmp/haloce.log", "a");
    if (f != NULL) {
        fprintf(f, "%s (in %s)\n", line, cwd);
        fclose(f);
    }
    sleep(seconds ? atoi(seconds) : 60);
    return 0;
}
