/* Stand-in for the Windows Desktop Window Manager library (dwmapi.dll), built by
 * src/disegno/disegno.csproj as libdwmapi.so for disegno.Form1.SetGlass. An X display has
 * no desktop composition, so it reports composition off and refuses to extend the frame. */

#define S_OK 0
#define DWM_E_COMPOSITIONDISABLED ((int)0x80263001)

typedef struct { int left, right, top, bottom; } MARGINS;

int DwmIsCompositionEnabled(int *enabled)
{
	*enabled = 0;
	return S_OK;
}

int DwmExtendFrameIntoClientArea(void *hwnd, const MARGINS *margins)
{
	(void)hwnd;
	(void)margins;
	return DWM_E_COMPOSITIONDISABLED;
}
