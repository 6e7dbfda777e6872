/* Stand-in for the Windows MIDI device (winmm.dll), for running DeskTopHarmony2 under Mono.
 * Mono loads it as libwinmm.so for frmControl's Declare ... Lib "winmm.dll" functions.
 * It reports one device, opens it (handle 1), resets and closes it, and appends each short
 * message as one line "status data1 data2" in decimal to the file named by WINMM_LOG when set.
 * Build: gcc -shared -fPIC -o stubs/winmm/libwinmm.so stubs/winmm/winmm.c */
#include <stdio.h>
#include <stdlib.h>

int midiOutGetNumDevs(void)
{
  return 1;
}

unsigned int midiOutOpen(unsigned int *hmo, int iDeviceID, int dwCallback, int dwCallbackInstance, int dwFlags)
{
  *hmo = 1;
  return 0;
}

unsigned int midiOutShortMsg(int hMidiOut, unsigned int dwMsg)
{
  const char *path = getenv("WINMM_LOG");
  FILE *f;

  if (path != NULL && *path != '\0') {
    f = fopen(path, "a");
    if (f != NULL) {
      fprintf(f, "%u %u %u\n", dwMsg & 0xFF, (dwMsg >> 8) & 0xFF, (dwMsg >> 16) & 0xFF);
      fclose(f);
    }
  }
  return 0;
}

int midiOutReset(int hMidiOut)
{
  return 0;
}

int midiOutClose(unsigned int hMidiOut)
{
  return 0;
}
