/* Stand-in for the game's executables (the MP and SP programs that the Run Game tab starts),
   which cannot be had here. Built with cc under each of the two names that run_game.vb uses.
   It prints the command line it was given and keeps running until it is stopped. */
#include <stdio.h>
#include <unistd.h>

int main(int argc, char **argv)
{
    for (int i = 0; i < argc; i++)
        printf(i ? " %s" : "%s", argv[i]);
    printf("\n");
    fflush(stdout);
    for (;;)
        pause();
}
