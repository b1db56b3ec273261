/* Stand-in for coredll.dll, Windows CE's system library, that is the device, for the mobile
   client under Mono: built by gcc into libcoredll.so beside the program's .exe. */
#include <stdint.h>
#include <unistd.h>

/* Fills the 20-byte id from the application data and this machine's identity, its host name. */
int GetDeviceUniqueID(const unsigned char *appData, int appDataLength, int version, unsigned char *id, uint32_t *idLength)
{
	char host[256] = "";
	uint32_t hash = 2166136261u;
	int i;

	gethostname(host, sizeof host - 1);
	for (i = 0; host[i]; i++) hash = (hash ^ (unsigned char)host[i]) * 16777619u;
	for (i = 0; i < appDataLength; i++) hash = (hash ^ appData[i]) * 16777619u;
	for (i = 0; i < 20; i++)
	{
		hash = (hash ^ (uint32_t)i) * 16777619u;
		id[i] = (unsigned char)(hash >> 24);
	}
	*idLength = 20;
	return 0;
}

/* The screen is not the device's here: these do nothing and report success. */
void *GetDC(void *hWnd) { return (void *)1; }
int ReleaseDC(void *hWnd, void *hDC) { return 1; }
int BitBlt(void *hdcDest, int xDest, int yDest, int width, int height, void *hdcSrc, int xSrc, int ySrc, int rop) { return 1; }
int SendMessage(void *hWnd, int msg, int wParam, int lParam) { return 0; }
