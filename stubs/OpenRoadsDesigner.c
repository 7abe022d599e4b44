/* Stand-in for the CAD program's process: TypicalSection only looks for a process of this name. */
#include <unistd.h>

int main(void)
{
    for (;;)
        pause();
}
