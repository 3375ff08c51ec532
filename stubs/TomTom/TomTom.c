/* Stand-in for TomTom Navigator, the navigator program that reads the map folder and that PoiDir
   stops before it copies and starts after. Built with gcc as TomTom beside the exes, it is listed
   as TomTom.exe and runs until it is killed. */
#include <unistd.h>

int main(void)
{
    for (;;) pause();
}
