/*
 * Stand-in for user32's GetAsyncKeyState and ShowWindow under Mono, where there is no user32: 001's Maus
 * declares it, and 020's calendar timer asks it whether the left mouse button is held before it
 * refreshes. The mouse buttons (VK_LBUTTON 1, VK_RBUTTON 2, VK_MBUTTON 4) are answered from the
 * X server's pointer state (XQueryPointer on $DISPLAY; libX11 is loaded at run time): 0x8000
 * while the button is down, else 0. Other keys answer 0. ShowWindow is given only the console
 * window of 020's sync worker, which under Mono does not exist (the kernel32 stand-in answers
 * NULL): it answers 0, "was not visible", and shows or hides nothing. User32.targets builds it as
 * libuser32stub.so and maps "user32" and "user32.dll" to it in the assembly's dllmap.
 */
#include <dlfcn.h>
#include <stddef.h>

#define EXPORT __attribute__((visibility("default")))

typedef void *(*open_t)(const char *);
typedef unsigned long (*root_t)(void *);
typedef int (*query_t)(void *, unsigned long, unsigned long *, unsigned long *, int *, int *, int *, int *,
                       unsigned int *);

static void *dpy;
static root_t root;
static query_t query;

EXPORT int GetAsyncKeyState(int vKey)
{
	unsigned long r, c;
	int rx, ry, wx, wy;
	unsigned int mask;

	if (!query) {
		void *x11 = dlopen("libX11.so.6", RTLD_LAZY);
		open_t open = x11 ? (open_t)dlsym(x11, "XOpenDisplay") : NULL;
		dpy = open ? open(NULL) : NULL;
		if (!dpy)
			return 0;
		root = (root_t)dlsym(x11, "XDefaultRootWindow");
		query = (query_t)dlsym(x11, "XQueryPointer");
	}
	if (!root || !query || !query(dpy, root(dpy), &r, &c, &rx, &ry, &wx, &wy, &mask))
		return 0;
	switch (vKey) {
	case 1: return mask & (1 << 8) ? 0x8000 : 0;	/* Button1Mask */
	case 2: return mask & (1 << 10) ? 0x8000 : 0;	/* Button3Mask */
	case 4: return mask & (1 << 9) ? 0x8000 : 0;	/* Button2Mask */
	}
	return 0;
}

EXPORT int ShowWindow(void *hWnd, int nCmdShow)
{
	(void)hWnd;
	(void)nCmdShow;
	return 0;
}
