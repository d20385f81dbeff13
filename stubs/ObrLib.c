/*
 * Stand-in for the terminal's ObrLib.dll (the barcode scanner), built as libObrLib.so and linked
 * against libCoreDll.so, whose named event "OBRScanningEvent" it signals. 0 is success.
 * The settings are one option table, laid out as ObrLibVB.M_TBL packs it (152 bytes); each Set
 * stores into its field and the matching Get reads it back.
 * Settings:
 *   DEVICE_BARCODES   file of the barcodes in front of the scanner, one a line: the code-type
 *                     bit (1 Code39, 2 NW-7, 4 WPC Add ... 16384 RSSEXP), a comma, the data.
 *                     Reading one (OBRGets) takes its line off the file. Unset: none.
 *   DEVICE_OBR_CONFIG file OBRSaveConfigFile writes the table to and OBRLoadConfigFile reads it
 *                     from (default /tmp/ObrConfig.bin).
 * Opening and closing the scanner are told on stderr.
 * A read happens at OBROpen and OBRStartScanning: if a barcode waits, it is buffered, the last
 * event status becomes 1 and, with notification mode 2, "OBRScanningEvent" is signalled.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

intptr_t CreateEvent(void *attributes, int manualReset, int initialState, const char *name);
int SetEvent(intptr_t h);
int ResetEvent(intptr_t h);
int CloseHandle(intptr_t h);

#define NSYM 15

static struct table {
	int32_t code;
	uint8_t sym[NSYM][6];	/* enable, min, max, out format, check digit, check char */
	uint8_t resv[2];
	uint8_t type, gain, buzc, ledc, bufc, endc, mode, dumy;
	int32_t cmp_ct, rd_ct, scn_tm, filter_mode, filter_cnt, rfu1, vibc, scanning_key, swing,
		focus, notification, decode_level;
} tbl;
_Static_assert(sizeof(struct table) == 152, "table as M_TBL packs it");

static intptr_t notify_wnd;
static int is_open, buffered, last_status;

enum { CODE39, NW7, WPCADD, WPC, UPCEADD, UPCE, IDF, ITF, CODE93, CODE128, MSI, IATA, RSS14,
	RSSLTD, RSSEXP };

static void event_state(int on)
{
	intptr_t h = CreateEvent(NULL, 0, 0, "OBRScanningEvent");
	if (on) SetEvent(h); else ResetEvent(h);
	CloseHandle(h);
}

/* The first barcode in front of the scanner: its code type and data; 0 when none waits. */
static int first_barcode(int *code, char *data, size_t size)
{
	const char *path = getenv("DEVICE_BARCODES");
	char line[512];
	FILE *f = path ? fopen(path, "r") : NULL;
	int got = 0;
	if (!f) return 0;
	while (!got && fgets(line, sizeof line, f)) {
		char *comma = strchr(line, ',');
		if (!comma) continue;
		line[strcspn(line, "\r\n")] = 0;
		*code = atoi(line);
		snprintf(data, size, "%s", comma + 1);
		got = 1;
	}
	fclose(f);
	return got;
}

/* Takes the first barcode line off the file. */
static void drop_first_barcode(void)
{
	const char *path = getenv("DEVICE_BARCODES");
	FILE *f = path ? fopen(path, "r") : NULL;
	char *rest, line[512];
	size_t n;
	int dropped = 0;
	if (!f) return;
	rest = calloc(1, 1);
	n = 0;
	while (fgets(line, sizeof line, f)) {
		if (!dropped && strchr(line, ',')) { dropped = 1; continue; }
		rest = realloc(rest, n + strlen(line) + 1);
		strcpy(rest + n, line);
		n += strlen(line);
	}
	fclose(f);
	if ((f = fopen(path, "w"))) { fputs(rest, f); fclose(f); }
	free(rest);
}

static void scan(void)
{
	int code;
	char data[256];
	buffered = first_barcode(&code, data, sizeof data);
	last_status = buffered;
	if (buffered && tbl.notification == 2) event_state(1);
}

int OBROpen(intptr_t hWnd, int dwMode)
{
	if (!is_open)
		fprintf(stderr, "[ObrLib] scanner open (buzzer %d, vibrator %d)\n", tbl.buzc, tbl.vibc);
	is_open = 1;
	scan();
	return 0;
}

int OBRClose(void)
{
	if (is_open) { event_state(0); fprintf(stderr, "[ObrLib] scanner closed\n"); }
	is_open = buffered = 0;
	return 0;
}

int OBRStartScanning(int dwTimeout) { if (!is_open) return 1; scan(); return 0; }
int OBRStopScanning(void) { if (!is_open) return 1; event_state(0); return 0; }

int OBRGetLastEventStatus(int *pStatus) { if (!is_open) return 1; *pStatus = last_status; return 0; }

int OBRGets(uint8_t *pData, int *pCode, uint8_t *pLength)
{
	int code = 0;
	char data[256] = "";
	if (!is_open) return 1;
	if (buffered && first_barcode(&code, data, sizeof data)) drop_first_barcode();
	buffered = 0;
	*pCode = code;
	*pLength = (uint8_t)strlen(data);
	memcpy(pData, data, *pLength);
	return 0;
}

int OBRGetStat(int *pSize, uint8_t *pNum)
{
	int code;
	char data[256] = "";
	if (!is_open) return 1;
	if (buffered) first_barcode(&code, data, sizeof data);
	*pSize = (int)strlen(data);
	*pNum = (uint8_t)buffered;
	return 0;
}

int OBRClearBuff(void) { if (!is_open) return 1; buffered = 0; return 0; }

int OBRIntLogRequest(void)
{
	fprintf(stderr, "[ObrLib] OBRIntLogRequest\n");
	return 0;
}

/* Single settings: each Set stores into its field, each Get reads it back. */
#define PAIR(Name, T, field) \
	int OBRGet##Name(T *p) { *p = tbl.field; return 0; } \
	int OBRSet##Name(T v) { tbl.field = v; return 0; }
PAIR(LED, uint8_t, ledc)
PAIR(Buzzer, uint8_t, buzc)
PAIR(Vibrator, int, vibc)
PAIR(Swing, int, swing)
PAIR(Focus, int, focus)
PAIR(ScanningKey, int, scanning_key)
PAIR(BuffType, uint8_t, bufc)
PAIR(CheckCounter, int, cmp_ct)
PAIR(ScanningTimeout, int, scn_tm)
PAIR(SuffixChar, uint8_t, endc)
PAIR(ScanningType, uint8_t, type)
PAIR(ScanningCounter, int, rd_ct)
PAIR(MultiStepReading, uint8_t, mode)
PAIR(ScanningCode, int, code)
PAIR(FilterFunction, int, filter_mode)
PAIR(FilterOnTimer, int, filter_cnt)

int OBRGetScanningNotification(int *pMode, intptr_t *hWnd)
{
	*pMode = tbl.notification;
	*hWnd = notify_wnd;
	return 0;
}

int OBRSetScanningNotification(int dwMode, intptr_t hWnd)
{
	tbl.notification = dwMode;
	notify_wnd = hWnd;
	return 0;
}

int OBRGetAllOptions(uint8_t *pTbl) { memcpy(pTbl, &tbl, sizeof tbl); return 0; }
int OBRSetAllOptions(const uint8_t *pTbl) { memcpy(&tbl, pTbl, sizeof tbl); return 0; }

/* The symbology blocks start zeroed, as the table does. */
int OBRSetDefaultSymbology(void) { memset(tbl.sym, 0, sizeof tbl.sym); return 0; }

static const char *config_path(void)
{
	const char *path = getenv("DEVICE_OBR_CONFIG");
	return path && *path ? path : "/tmp/ObrConfig.bin";
}

int OBRSaveConfigFile(void)
{
	FILE *f = fopen(config_path(), "wb");
	size_t n = f ? fwrite(&tbl, sizeof tbl, 1, f) : 0;
	if (f) fclose(f);
	return n == 1 ? 0 : 1;
}

int OBRLoadConfigFile(void)
{
	struct table t;
	FILE *f = fopen(config_path(), "rb");
	size_t n = f ? fread(&t, sizeof t, 1, f) : 0;
	if (f) fclose(f);
	if (n != 1) return 1;
	tbl = t;
	return 0;
}

/* Per-symbology options: the getter gives the six bytes of the block, enable as an int; each
   setter writes the bytes it is given at their places in the block (-1: not given). */
static int get_sym(int i, int *en, uint8_t *mn, uint8_t *mx, uint8_t *of, uint8_t *cd, uint8_t *cc)
{
	*en = tbl.sym[i][0]; *mn = tbl.sym[i][1]; *mx = tbl.sym[i][2];
	*of = tbl.sym[i][3]; *cd = tbl.sym[i][4]; *cc = tbl.sym[i][5];
	return 0;
}

static int set_sym(int i, int en, int mn, int mx, int of, int cd, int cc)
{
	int v[6] = { en, mn, mx, of, cd, cc };
	for (int k = 0; k < 6; k++)
		if (v[k] >= 0) tbl.sym[i][k] = (uint8_t)v[k];
	return 0;
}

#define GETSYM(Name, i) \
	int OBRGet##Name##Option(int *en, uint8_t *mn, uint8_t *mx, uint8_t *of, uint8_t *cd, uint8_t *cc) \
	{ return get_sym(i, en, mn, mx, of, cd, cc); }
GETSYM(Code39, CODE39) GETSYM(NW7, NW7) GETSYM(WPCAddon, WPCADD) GETSYM(WPC, WPC)
GETSYM(UPCEAddon, UPCEADD) GETSYM(UPCE, UPCE) GETSYM(IDF, IDF) GETSYM(ITF, ITF)
GETSYM(Code93, CODE93) GETSYM(Code128, CODE128) GETSYM(MSI, MSI) GETSYM(IATA, IATA)
GETSYM(RSS14, RSS14) GETSYM(RSSLimited, RSSLTD) GETSYM(RSSExpanded, RSSEXP)

#define SETSYM6(Name, i) \
	int OBRSet##Name(uint8_t en, uint8_t mn, uint8_t mx, uint8_t of, uint8_t cd, uint8_t cc) \
	{ return set_sym(i, en, mn, mx, of, cd, cc); }
SETSYM6(Code39Option, CODE39) SETSYM6(WPCAddonOptionEx, WPCADD) SETSYM6(WPCOptionEx, WPC)
SETSYM6(UPCEAddonOptionEx, UPCEADD) SETSYM6(UPCEOptionEx, UPCE) SETSYM6(RSS14Option, RSS14)
SETSYM6(RSSLimitedOption, RSSLTD) SETSYM6(RSSExpandedOption, RSSEXP)

int OBRSetNW7Option(uint8_t en, uint8_t mn, uint8_t mx, uint8_t of)
{ return set_sym(NW7, en, mn, mx, of, -1, -1); }
int OBRSetWPCAddonOption(uint8_t en, uint8_t cd) { return set_sym(WPCADD, en, -1, -1, -1, cd, -1); }
int OBRSetWPCOption(uint8_t en, uint8_t cd) { return set_sym(WPC, en, -1, -1, -1, cd, -1); }
int OBRSetUPCEAddonOption(uint8_t en, uint8_t cd, uint8_t cc)
{ return set_sym(UPCEADD, en, -1, -1, -1, cd, cc); }
int OBRSetUPCEOption(uint8_t en, uint8_t cd, uint8_t cc) { return set_sym(UPCE, en, -1, -1, -1, cd, cc); }
int OBRSetIDFOption(uint8_t en, uint8_t mn, uint8_t mx, uint8_t cd, uint8_t cc)
{ return set_sym(IDF, en, mn, mx, -1, cd, cc); }
int OBRSetITFOption(uint8_t en, uint8_t mn, uint8_t mx, uint8_t cd, uint8_t cc)
{ return set_sym(ITF, en, mn, mx, -1, cd, cc); }
int OBRSetCode93Option(uint8_t en, uint8_t mn, uint8_t mx, uint8_t cd)
{ return set_sym(CODE93, en, mn, mx, -1, cd, -1); }
int OBRSetCode128Option(uint8_t en, uint8_t mn, uint8_t mx, uint8_t of, uint8_t cd)
{ return set_sym(CODE128, en, mn, mx, of, cd, -1); }
int OBRSetMSIOption(uint8_t en, uint8_t mn, uint8_t mx, uint8_t cd, uint8_t cc)
{ return set_sym(MSI, en, mn, mx, -1, cd, cc); }
int OBRSetIATAOption(uint8_t en, uint8_t mn, uint8_t mx, uint8_t cd)
{ return set_sym(IATA, en, mn, mx, -1, cd, -1); }
