/*
 * Stand-in for the terminal's imager library IMGdecodece / IMGdecodece.dll (its TD* and IMG*
 * exports), as IMGdecodeceVB, TDdecodeceVB and TDdecodeCe declare them. Result codes as their
 * enums give them (0 success, 10 no decode, 14 not connected, IMG_ERR_NOTINITIALIZED -3).
 * TD* calls need TDConnect, IMG* calls need IMGInit and IMGConnect. Settings are kept in one
 * table shared by both sets of calls, current and default apart; the config file holds it.
 * Settings (read at each call):
 *   DEVICE_IMG_BARCODES  file of the barcodes in view, one a line: code ID, AIM ID, modifier
 *                        (one character each) and the message, space-separated; a decode hands
 *                        back the first line and takes it out of the file. No file or no line:
 *                        nothing in view.
 *   DEVICE_IMG_PICTURE   raw 8-bit gray picture in view, COLSxROWS bytes, row by row.
 *   DEVICE_IMG_SIZE      the imager's size COLSxROWS (default 640x480).
 * Image windows are top..bottom, left..right with right and bottom exclusive; formats give
 * 1, 2 or 8 bits a pixel, rows packed most significant bit first. Aimer and lights go to stderr.
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <time.h>
#include <unistd.h>

enum { OK = 0, BADFILENAME = 1, BADREGION = 3, FILEERR = 6, FILEINVALID = 8, NODECODE = 10,
	NOIMAGE = 12, NOTCONNECTED = 14, PARAMETER = 15, UNSUPPORTED = 16, TOOSMALL = 23,
	NOTINITIALIZED = -3, NSYM = 34 };
/* flags kept per symbology; Mesa keeps its six enables in f[0..5] */
enum { SSX, CHK, XMC, FULL, APP, TWO, COMP, A2, A5, AREQ, ASEP, NSYS, EXPE, CARR, NF };

typedef struct { int en, min, max, f[NF]; } Sym;
typedef struct { int left, top, right, bottom; } Rect;
typedef struct { int font, dir; char tmpl[256], g[256], h[256], chk[256]; } Ocr;
typedef struct { int v[15]; } Exposure;

/* everything the terminal keeps; [0] default, [1] current */
static struct {
	Sym sym[2][NSYM];
	Ocr ocr[2];
	int pw[2], center[2];
	Rect win[2];
	Exposure exp[2];
	int expmode, mode, num, sep, tdled, tdbuz, imgled, imgbuz, imgvib, aim, ill, tdscan,
		imgscan, apo, delib;
} st = { .win = { { 290, 210, 350, 270 }, { 290, 210, 350, 270 } } };

static int td, imgi, imgc;
static volatile int stop;
static char lmsg[4096], lcid, laim, lmod;
static int llen = -1;
static unsigned ltime;
static unsigned char *last;
static int lcols, lrows, lsize, lpos;
static int sskip, sl, st_, sr, sb, sflip, sbits, streaming;

#define TD if (!td) return NOTCONNECTED
#define IMG if (!imgc) return imgi ? NOTCONNECTED : NOTINITIALIZED
#define CUR(s) (&st.sym[1][s])
#define SYM(t, s) (&st.sym[(t) != 0][s])

/* ---- connection, messages ---- */
static const char *msgs[] = { "Success", "Bad file name", "Bad port", "Bad region", "Driver error",
	"Engine busy", "File error", "File incompatible", "File invalid", "Out of memory",
	"No decode", "No driver", "No image", "No response", "Not connected", "Bad parameter",
	"Unsupported", "Upgrade error", "Menu decode", "Reflash error", "No trigger",
	"Bad smart image", "Smart image too large", "Buffer too small", "No new decode" };

int TDConnect(void) { td = 1; return OK; }
int TDDisconnect(void) { TD; td = 0; return OK; }
int TDGetAPIRevision(char *rev) { strcpy(rev, "IMGdecodece stand-in 1.0"); return OK; }
int TDGetErrorMessage(char *buf, int err)
{
	if (err < 0 || err > 24) { sprintf(buf, "Unknown result %d", err); return PARAMETER; }
	strcpy(buf, msgs[err]);
	return OK;
}
int IMGInit(void) { imgi = 1; return OK; }
int IMGDeinit(void) { imgi = imgc = 0; return OK; }
int IMGConnect(void) { if (!imgi) return NOTINITIALIZED; imgc = 1; return OK; }
int IMGDisconnect(void) { IMG; imgc = 0; return OK; }

/* ---- decoding ---- */
static unsigned now_ms(void)
{
	struct timespec t;
	clock_gettime(CLOCK_MONOTONIC, &t);
	return t.tv_sec * 1000u + t.tv_nsec / 1000000;
}

/* takes the first barcode line out of DEVICE_IMG_BARCODES into the last decode */
static int take_code(void)
{
	const char *path = getenv("DEVICE_IMG_BARCODES");
	char line[sizeof lmsg + 6];
	FILE *f = path ? fopen(path, "r") : NULL;
	int got = 0;
	if (!f) return 0;
	fseek(f, 0, SEEK_END);
	char *rest = malloc(ftell(f) + 1);
	rewind(f);
	while (!got && fgets(line, sizeof line, f)) {
		line[strcspn(line, "\r\n")] = 0;
		if (strlen(line) < 6) continue;
		lcid = line[0]; laim = line[2]; lmod = line[4];
		snprintf(lmsg, sizeof lmsg, "%s", line + 6);
		llen = strlen(lmsg);
		got = 1;
	}
	size_t n = fread(rest, 1, 1 << 30, f);
	fclose(f);
	if (got && (f = fopen(path, "w"))) { fwrite(rest, 1, n, f); fclose(f); }
	free(rest);
	return got;
}

/* waits up to ms (0: until a barcode or IMGStopDecode) for a barcode in view */
static int wait_code(unsigned ms)
{
	unsigned t0 = now_ms();
	for (stop = 0; !take_code(); usleep(20000))
		if (stop || (ms && now_ms() - t0 >= ms)) return NODECODE;
	ltime = now_ms() - t0;
	return OK;
}

int TDWaitForDecode(unsigned ms, char *msg, char *cid, char *aim, char *mod, unsigned short *len, void *cb)
{
	TD;
	int r = wait_code(ms);
	if (r) return r;
	strcpy(msg, lmsg); *cid = lcid; *aim = laim; *mod = lmod; *len = llen;
	return OK;
}
int IMGWaitForDecode(int ms, char *msg, char *cid, char *aim, char *mod, int *len, void *cb)
{
	IMG;
	int r = wait_code(ms);
	if (r) return r;
	strcpy(msg, lmsg); *cid = lcid; *aim = laim; *mod = lmod; *len = llen;
	return OK;
}
int IMGWaitForDecodeRaw(int ms, unsigned char *msg, char *cid, char *aim, char *mod, int *len, void *cb)
{
	IMG;
	int r = wait_code(ms);
	if (r) return r;
	memcpy(msg, lmsg, llen); *cid = lcid; *aim = laim; *mod = lmod; *len = llen;
	return OK;
}
int IMGStopDecode(void) { IMG; stop = 1; return OK; }
int TDGetMessage(char *msg, char *cid, char *aim, char *mod, unsigned short *len)
{
	TD;
	if (llen < 0) return NODECODE;
	strcpy(msg, lmsg); *cid = lcid; *aim = laim; *mod = lmod; *len = llen;
	return OK;
}
int TDGetDecodeTime(unsigned *t) { TD; if (llen < 0) return NODECODE; *t = ltime; return OK; }
int TDGetMaxMessageChars(unsigned short *n) { TD; *n = sizeof lmsg - 1; return OK; }
int TDSetDecodeMode(unsigned short m, unsigned short n, char s) { TD; st.mode = m; st.num = n; st.sep = s; return OK; }
int TDGetDecodeMode(unsigned short *m, unsigned short *n, char *s) { TD; *m = st.mode; *n = st.num; *s = st.sep; return OK; }
int IMGSetDecodeMode(int m, int n, char s) { IMG; st.mode = m; st.num = n; st.sep = s; return OK; }
int IMGGetDecodeMode(int *m, int *n, char *s) { IMG; *m = st.mode; *n = st.num; *s = st.sep; return OK; }

/* ---- symbologies: TD* ---- */
int TDEnableSymbologyAll(void) { TD; for (int i = 0; i < NSYM; i++) CUR(i)->en = 1; return OK; }
int TDDisableSymbologyAll(void) { TD; for (int i = 0; i < NSYM; i++) CUR(i)->en = 0; return OK; }
int TDEnableSymbology(int *l) { TD; for (int i = 0; i < NSYM; i++) if (l[i]) CUR(i)->en = 1; return OK; }
int TDDisableSymbology(int *l) { TD; for (int i = 0; i < NSYM; i++) if (l[i]) CUR(i)->en = 0; return OK; }
int TDDefaultSymbology(int *l)
{
	TD;
	for (int i = 0; i < NSYM; i++) if (l[i]) st.sym[1][i] = st.sym[0][i];
	if (l[15]) st.ocr[1] = st.ocr[0];
	return OK;
}
int TDGetSetupAll(int t, int *en) { TD; for (int i = 0; i < NSYM; i++) en[i] = SYM(t, i)->en; return OK; }

#define TD_EN(name, S) int TDGetSetup##name(int t, int *en) { TD; *en = SYM(t, S)->en; return OK; }
#define TD_LEN(name, S) \
	int TDGetSetup##name(int t, int *en, unsigned short *mn, unsigned short *mx) \
	{ TD; Sym *y = SYM(t, S); *en = y->en; *mn = y->min; *mx = y->max; return OK; } \
	int TDSetup##name(unsigned short mn, unsigned short mx) { TD; CUR(S)->min = mn; CUR(S)->max = mx; return OK; }
TD_EN(AusPost, 26) TD_EN(BPO, 24) TD_EN(CanPost, 25) TD_EN(DutchPost, 31) TD_EN(ISBT, 23) TD_EN(Japost, 29)
TD_LEN(Aztec, 0) TD_LEN(Codablock, 28) TD_LEN(Code128, 4) TD_LEN(Code49, 6) TD_LEN(Code93, 7)
TD_LEN(Composite, 8) TD_LEN(DataMatrix, 9) TD_LEN(IATA25, 27) TD_LEN(MicroPDF, 14) TD_LEN(PDF417, 16)
TD_LEN(QR, 18) TD_LEN(RSS, 19)

#define GETL(S) TD; Sym *y = SYM(t, S); *en = y->en; *mn = y->min; *mx = y->max
#define SETL(S) TD; Sym *y = CUR(S); y->min = mn; y->max = mx
typedef unsigned short us;
int TDGetSetupCodabar(int t, int *en, us *mn, us *mx, int *ssx, int *chk, int *xmc)
{ GETL(2); *ssx = y->f[SSX]; *chk = y->f[CHK]; *xmc = y->f[XMC]; return OK; }
int TDSetupCodabar(int ssx, int chk, int xmc, us mn, us mx)
{ SETL(2); y->f[SSX] = ssx; y->f[CHK] = chk; y->f[XMC] = xmc; return OK; }
int TDGetSetupCode11(int t, int *en, us *mn, us *mx, int *two) { GETL(3); *two = y->f[TWO]; return OK; }
int TDSetupCode11(int two, us mn, us mx) { SETL(3); y->f[TWO] = two; return OK; }
int TDGetSetupCode39(int t, int *en, us *mn, us *mx, int *ssx, int *full, int *app, int *chk, int *xmc)
{ GETL(5); *ssx = y->f[SSX]; *full = y->f[FULL]; *app = y->f[APP]; *chk = y->f[CHK]; *xmc = y->f[XMC]; return OK; }
int TDSetupCode39(int ssx, int chk, int xmc, int full, int app, us mn, us mx)
{ SETL(5); y->f[SSX] = ssx; y->f[CHK] = chk; y->f[XMC] = xmc; y->f[FULL] = full; y->f[APP] = app; return OK; }
int TDGetSetupCompositeEx(int t, int *en, us *mn, us *mx, int *c) { GETL(8); *c = y->f[COMP]; return OK; }
int TDSetupCompositeEx(us mn, us mx, int c) { SETL(8); y->f[COMP] = c; return OK; }
int TDGetSetupInt25(int t, int *en, us *mn, us *mx, int *chk, int *xmc) { GETL(12); *chk = y->f[CHK]; *xmc = y->f[XMC]; return OK; }
int TDSetupInt25(int chk, int xmc, us mn, us mx) { SETL(12); y->f[CHK] = chk; y->f[XMC] = xmc; return OK; }
int TDGetSetupMaxicode(int t, int *en, us *mn, us *mx, int *c) { GETL(13); *c = y->f[CARR]; return OK; }
int TDSetupMaxicode(int c, us mn, us mx) { SETL(13); y->f[CARR] = c; return OK; }
int TDGetSetupMSI(int t, int *en, us *mn, us *mx, int *xmc) { GETL(32); *xmc = y->f[XMC]; return OK; }
int TDSetupMSI(us mn, us mx, int xmc) { SETL(32); y->f[XMC] = xmc; return OK; }
int TDGetSetupPlanet(int t, int *en, int *xmc) { TD; *en = SYM(t, 30)->en; *xmc = SYM(t, 30)->f[XMC]; return OK; }
int TDSetupPlanet(int xmc) { TD; CUR(30)->f[XMC] = xmc; return OK; }
int TDGetSetupPostnet(int t, int *en, int *xmc) { TD; *en = SYM(t, 17)->en; *xmc = SYM(t, 17)->f[XMC]; return OK; }
int TDSetupPostnet(int xmc) { TD; CUR(17)->f[XMC] = xmc; return OK; }
int TDGetSetupMesa(int t, int *a, int *b, int *c, int *d, int *e, int *f)
{ TD; int *v = SYM(t, 1)->f; *a = v[0]; *b = v[1]; *c = v[2]; *d = v[3]; *e = v[4]; *f = v[5]; return OK; }
int TDSetupMesa(int a, int b, int c, int d, int e, int f)
{ TD; int *v = CUR(1)->f; v[0] = a; v[1] = b; v[2] = c; v[3] = d; v[4] = e; v[5] = f; return OK; }
static void get_ean(Sym *y, int *en, int *xmc, int *req, int *sep, int *a2, int *a5)
{ *en = y->en; *xmc = y->f[XMC]; *req = y->f[AREQ]; *sep = y->f[ASEP]; *a2 = y->f[A2]; *a5 = y->f[A5]; }
static void set_ean(Sym *y, int xmc, int a2, int a5, int req, int sep)
{ y->f[XMC] = xmc; y->f[A2] = a2; y->f[A5] = a5; y->f[AREQ] = req; y->f[ASEP] = sep; }
int TDGetSetupEAN8(int t, int *en, int *xmc, int *req, int *sep, int *a2, int *a5) { TD; get_ean(SYM(t, 10), en, xmc, req, sep, a2, a5); return OK; }
int TDSetupEAN8(int xmc, int a2, int a5, int req, int sep) { TD; set_ean(CUR(10), xmc, a2, a5, req, sep); return OK; }
int TDGetSetupEAN13(int t, int *en, int *xmc, int *req, int *sep, int *a2, int *a5) { TD; get_ean(SYM(t, 11), en, xmc, req, sep, a2, a5); return OK; }
int TDSetupEAN13(int xmc, int a2, int a5, int req, int sep) { TD; set_ean(CUR(11), xmc, a2, a5, req, sep); return OK; }
int TDGetSetupUPCA(int t, int *en, int *xmc, int *req, int *sep, int *a2, int *a5, int *ns)
{ TD; get_ean(SYM(t, 20), en, xmc, req, sep, a2, a5); *ns = SYM(t, 20)->f[NSYS]; return OK; }
int TDSetupUPCA(int xmc, int ns, int a2, int a5, int req, int sep) { TD; set_ean(CUR(20), xmc, a2, a5, req, sep); CUR(20)->f[NSYS] = ns; return OK; }
int TDGetSetupUPCE(int t, int *e0, int *e1, int *xmc, int *req, int *exp, int *sep, int *a2, int *a5, int *ns)
{
	TD; Sym *y = SYM(t, 21);
	*e0 = y->en; *e1 = SYM(t, 22)->en; *xmc = y->f[XMC]; *req = y->f[AREQ]; *exp = y->f[EXPE];
	*sep = y->f[ASEP]; *a2 = y->f[A2]; *a5 = y->f[A5]; *ns = y->f[NSYS];
	return OK;
}
int TDSetupUPCE(int xmc, int ns, int exp, int a2, int a5, int req, int sep)
{ TD; set_ean(CUR(21), xmc, a2, a5, req, sep); CUR(21)->f[NSYS] = ns; CUR(21)->f[EXPE] = exp; return OK; }
int TDSetupOCR(int font, const char *tm, const char *g, const char *h, const char *c, int dir)
{
	TD; Ocr *o = &st.ocr[1];
	o->font = font; o->dir = dir;
	snprintf(o->tmpl, 256, "%s", tm); snprintf(o->g, 256, "%s", g); snprintf(o->h, 256, "%s", h); snprintf(o->chk, 256, "%s", c);
	return OK;
}
int TDGetSetupOCR(int t, int *font, char *tm, char *g, char *h, char *c, int *dir)
{
	TD; Ocr *o = &st.ocr[t != 0];
	*font = o->font; *dir = o->dir; strcpy(tm, o->tmpl); strcpy(g, o->g); strcpy(h, o->h); strcpy(c, o->chk);
	return OK;
}

/* ---- symbologies: IMG* (current setup) ---- */
#define IMG_EN(name, S) \
	int IMGGet##name(int *en) { IMG; *en = CUR(S)->en; return OK; } \
	int IMGSet##name(int en) { IMG; CUR(S)->en = en; return OK; }
#define IMG_LEN(name, S) \
	int IMGGet##name(int *en, int *mn, int *mx) { IMG; Sym *y = CUR(S); *en = y->en; *mn = y->min; *mx = y->max; return OK; } \
	int IMGSet##name(int en, int mn, int mx) { IMG; Sym *y = CUR(S); y->en = en; y->min = mn; y->max = mx; return OK; }
IMG_EN(ISBT, 23) IMG_EN(TLC39, 33)
IMG_LEN(Code128, 4) IMG_LEN(Code49, 6) IMG_LEN(Code93, 7) IMG_LEN(IATA, 27) IMG_LEN(MicroPDF, 14)
IMG_LEN(PDF417, 16) IMG_LEN(RSS, 19) IMG_LEN(Codablock, 28)
#define IGETL(S) IMG; Sym *y = CUR(S); *en = y->en; *mn = y->min; *mx = y->max
#define ISETL(S) IMG; Sym *y = CUR(S); y->en = en; y->min = mn; y->max = mx
int IMGGetCodabar(int *en, int *mn, int *mx, int *ssx, int *chk, int *xmc) { IGETL(2); *ssx = y->f[SSX]; *chk = y->f[CHK]; *xmc = y->f[XMC]; return OK; }
int IMGSetCodabar(int en, int mn, int mx, int ssx, int chk, int xmc) { ISETL(2); y->f[SSX] = ssx; y->f[CHK] = chk; y->f[XMC] = xmc; return OK; }
int IMGGetCode11(int *en, int *mn, int *mx, int *two) { IGETL(3); *two = y->f[TWO]; return OK; }
int IMGSetCode11(int en, int mn, int mx, int two) { ISETL(3); y->f[TWO] = two; return OK; }
int IMGGetCode39(int *en, int *mn, int *mx, int *ssx, int *chk, int *xmc, int *full, int *app)
{ IGETL(5); *ssx = y->f[SSX]; *chk = y->f[CHK]; *xmc = y->f[XMC]; *full = y->f[FULL]; *app = y->f[APP]; return OK; }
int IMGSetCode39(int en, int mn, int mx, int ssx, int chk, int xmc, int full, int app)
{ ISETL(5); y->f[SSX] = ssx; y->f[CHK] = chk; y->f[XMC] = xmc; y->f[FULL] = full; y->f[APP] = app; return OK; }
int IMGGetComposite(int *en, int *mn, int *mx, int *c) { IGETL(8); *c = y->f[COMP]; return OK; }
int IMGSetComposite(int en, int mn, int mx, int c) { ISETL(8); y->f[COMP] = c; return OK; }
int IMGGetITF(int *en, int *mn, int *mx, int *chk, int *xmc) { IGETL(12); *chk = y->f[CHK]; *xmc = y->f[XMC]; return OK; }
int IMGSetITF(int en, int mn, int mx, int chk, int xmc) { ISETL(12); y->f[CHK] = chk; y->f[XMC] = xmc; return OK; }
int IMGGetMSI(int *en, int *mn, int *mx, int *xmc) { IGETL(32); *xmc = y->f[XMC]; return OK; }
int IMGSetMSI(int en, int mn, int mx, int xmc) { ISETL(32); y->f[XMC] = xmc; return OK; }
int IMGGetEAN13(int *en, int *xmc, int *req, int *sep, int *a2, int *a5) { IMG; get_ean(CUR(11), en, xmc, req, sep, a2, a5); return OK; }
int IMGSetEAN13(int en, int xmc, int req, int sep, int a2, int a5) { IMG; CUR(11)->en = en; set_ean(CUR(11), xmc, a2, a5, req, sep); return OK; }
int IMGGetEAN8(int *en, int *xmc, int *req, int *sep, int *a2, int *a5) { IMG; get_ean(CUR(10), en, xmc, req, sep, a2, a5); return OK; }
int IMGSetEAN8(int en, int xmc, int req, int sep, int a2, int a5) { IMG; CUR(10)->en = en; set_ean(CUR(10), xmc, a2, a5, req, sep); return OK; }
int IMGGetUPCA(int *en, int *xmc, int *req, int *sep, int *a2, int *a5, int *ns)
{ IMG; get_ean(CUR(20), en, xmc, req, sep, a2, a5); *ns = CUR(20)->f[NSYS]; return OK; }
int IMGSetUPCA(int en, int xmc, int req, int sep, int a2, int a5, int ns)
{ IMG; CUR(20)->en = en; set_ean(CUR(20), xmc, a2, a5, req, sep); CUR(20)->f[NSYS] = ns; return OK; }
int IMGGetUPCE(int *en, int *xmc, int *req, int *sep, int *a2, int *a5, int *ns, int *exp)
{ IMG; get_ean(CUR(21), en, xmc, req, sep, a2, a5); *ns = CUR(21)->f[NSYS]; *exp = CUR(21)->f[EXPE]; return OK; }
int IMGSetUPCE(int en, int xmc, int req, int sep, int a2, int a5, int ns, int exp)
{ IMG; CUR(21)->en = en; set_ean(CUR(21), xmc, a2, a5, req, sep); CUR(21)->f[NSYS] = ns; CUR(21)->f[EXPE] = exp; return OK; }

/* ---- terminal and imager settings ---- */
int TDAimerOn(int on) { TD; fprintf(stderr, "IMGdecodece: aimer %s\n", on ? "on" : "off"); return OK; }
int TDLightsOn(int on) { TD; fprintf(stderr, "IMGdecodece: lights %s\n", on ? "on" : "off"); return OK; }
int IMGAimerOn(int on) { IMG; fprintf(stderr, "IMGdecodece: aimer %s\n", on ? "on" : "off"); return OK; }
int IMGIlluminationOn(int on) { IMG; fprintf(stderr, "IMGdecodece: illumination %s\n", on ? "on" : "off"); return OK; }
int TDSetLEDIntensity(us a, us i) { TD; st.aim = a; st.ill = i; return OK; }
int TDGetLEDIntensity(us *a, us *i) { TD; *a = st.aim; *i = st.ill; return OK; }
int IMGSetAimer(int a) { IMG; st.aim = a; return OK; }
int IMGGetAimer(int *a) { IMG; *a = st.aim; return OK; }
int IMGSetIllumination(int i) { IMG; st.ill = i; return OK; }
int IMGGetIllumination(int *i) { IMG; *i = st.ill; return OK; }
int TDSetIndicator(us led, us buz) { TD; st.tdled = led; st.tdbuz = buz; return OK; }
int TDGetIndicator(us *led, us *buz) { TD; *led = st.tdled; *buz = st.tdbuz; return OK; }
int IMGSetLED(int v) { IMG; st.imgled = v; return OK; }
int IMGGetLED(int *v) { IMG; *v = st.imgled; return OK; }
int IMGSetBuzzer(int v) { IMG; st.imgbuz = v; return OK; }
int IMGGetBuzzer(int *v) { IMG; *v = st.imgbuz; return OK; }
int IMGSetVibrator(int v) { IMG; st.imgvib = v; return OK; }
int IMGGetVibrator(int *v) { IMG; *v = st.imgvib; return OK; }
int TDSetPrintWeight(us w) { TD; st.pw[1] = w; return OK; }
int TDGetPrintWeight(int t, us *w) { TD; *w = st.pw[t != 0]; return OK; }
int IMGSetPrintWeight(int w) { IMG; st.pw[1] = w; return OK; }
int IMGGetPrintWeight(int *w) { IMG; *w = st.pw[1]; return OK; }
int TDSetScanMode(int m) { TD; st.tdscan = m; return OK; }
int TDGetScanMode(int *m) { TD; *m = st.tdscan; return OK; }
int IMGSetScanMode(int m) { IMG; st.imgscan = m; return OK; }
int IMGGetScanMode(int *m) { IMG; *m = st.imgscan; return OK; }
int IMGSetImagerAPO(int v) { IMG; st.apo = v; return OK; }
int IMGGetImagerAPO(int *v) { IMG; *v = st.apo; return OK; }
int IMGSetDeliberation(int v) { IMG; st.delib = v; return OK; }
int IMGGetDeliberation(int *v) { IMG; *v = st.delib; return OK; }
int TDSetDecodeCenteringWindow(int en, Rect *r) { TD; st.center[1] = en; st.win[1] = *r; return OK; }
int TDGetDecodeCenteringWindow(int t, int *en, Rect *r) { TD; *en = st.center[t != 0]; *r = st.win[t != 0]; return OK; }
int TDSetExposureMode(int m) { TD; st.expmode = m; return OK; }
int TDSetExposureSettings(Exposure *e) { TD; st.exp[1] = *e; return OK; }
int TDGetExposureSettings(Exposure *e) { TD; *e = st.exp[1]; return OK; }
/* imager setup: NumUpdates, Exposure, Gain, TargetWhite, TargetWhiteWindow, Reserved, as the
   exposure settings give them */
static void imager_setup(int t, int *s)
{
	int *v = st.exp[t != 0].v;
	s[0] = v[7]; s[1] = v[0]; s[2] = v[2]; s[3] = v[4]; s[4] = v[5]; s[5] = 0;
}
int TDGetSetupImager(int t, int *s) { TD; imager_setup(t, s); return OK; }

static int save(const char *name)
{
	FILE *f = name && *name ? fopen(name, "wb") : NULL;
	if (!f) return BADFILENAME;
	int ok = fwrite(&st, sizeof st, 1, f) == 1;
	return fclose(f) == 0 && ok ? OK : FILEERR;
}
static int load(const char *name)
{
	FILE *f = name && *name ? fopen(name, "rb") : NULL;
	if (!f) return BADFILENAME;
	static char buf[sizeof st + 1];
	size_t n = fread(buf, 1, sizeof buf, f);
	fclose(f);
	if (n != sizeof st) return FILEINVALID;
	memcpy(&st, buf, sizeof st);
	return OK;
}
int TDSaveConfigFile(const char *name) { TD; return save(name); }
int TDLoadConfigFile(const char *name) { TD; return load(name); }
int IMGSaveConfigFile(const char *name) { IMG; return save(name); }
int IMGLoadConfigFile(const char *name) { IMG; return load(name); }

/* ---- the imager ---- */
static void imager_size(int *c, int *r)
{
	const char *s = getenv("DEVICE_IMG_SIZE");
	if (!s || sscanf(s, "%dx%d", c, r) != 2) { *c = 640; *r = 480; }
}
int TDGetImagerInfo(us *c, us *r, us *b) { TD; int cc, rr; imager_size(&cc, &rr); *c = cc; *r = rr; *b = 8; return OK; }

/* takes the window of the picture in view into the last image, bits a pixel, every skip-th
   pixel, flipped top to bottom when asked */
static int grab(int top, int left, int right, int bottom, int skip, int bits, int flip)
{
	int cols, rows;
	imager_size(&cols, &rows);
	if (skip < 1) skip = 1;
	if (left < 0 || top < 0 || right > cols || bottom > rows || left >= right || top >= bottom) return BADREGION;
	const char *path = getenv("DEVICE_IMG_PICTURE");
	FILE *f = path ? fopen(path, "rb") : NULL;
	if (!f) return NOIMAGE;
	unsigned char *pic = malloc((size_t)cols * rows);
	size_t n = fread(pic, 1, (size_t)cols * rows, f);
	fclose(f);
	if (n != (size_t)cols * rows) { free(pic); return NOIMAGE; }
	int w = (right - left + skip - 1) / skip, h = (bottom - top + skip - 1) / skip, rb = (w * bits + 7) / 8;
	free(last);
	last = calloc((size_t)rb * h, 1);
	for (int y = 0; y < h; y++)
		for (int x = 0; x < w; x++) {
			int v = pic[(size_t)(top + y * skip) * cols + left + x * skip] >> (8 - bits);
			unsigned char *p = last + (size_t)(flip ? h - 1 - y : y) * rb + x * bits / 8;
			*p |= v << (8 - bits - x * bits % 8);
		}
	free(pic);
	lcols = w; lrows = h; lsize = rb * h; lpos = 0;
	return OK;
}
/* hands the last image to the caller's buffer of *size bytes */
static int give(unsigned char *buf, unsigned *size)
{
	if (*size < (unsigned)lsize) { *size = lsize; return TOOSMALL; }
	memcpy(buf, last, lsize);
	*size = lsize;
	return OK;
}
static int tdbits(int ff) { return ff == 0 ? 1 : 8; }            /* FF_RAW_BINARY, FF_RAW_GRAY */
static int imgbits(int f) { return f == 0 ? 1 : f == 1 ? 2 : 8; } /* IMAGE_2MONO, _4MONO, _256MONO */

int TDGetImage(unsigned char *buf, unsigned *size, us top, us left, us right, us bottom, us skip, us nbits,
	int format, us white, us attempts, us gap, int invert, void *progress)
{
	TD;
	int r = grab(top, left, right, bottom, skip, tdbits(format), invert);
	return r ? r : give(buf, size);
}
int IMGGetImage(unsigned char *buf, int *size, int top, int left, int right, int bottom, int skip, int format, int white)
{
	IMG;
	int r = grab(top, left, right, bottom, skip, imgbits(format), 0);
	return r ? r : give(buf, (unsigned *)size);
}
int TDAcquireImage(int *s)
{
	TD;
	int c, r;
	imager_size(&c, &r);
	imager_setup(1, s);
	return grab(0, 0, c, r, 1, 8, 0);
}
int TDGetLastImageSize(us *c, us *r, unsigned *size) { TD; if (!last) return NOIMAGE; *c = lcols; *r = lrows; *size = lsize; return OK; }
int TDGetImageData(unsigned n, unsigned char *buf, unsigned *got)
{
	TD;
	if (!last) return NOIMAGE;
	if (n > (unsigned)(lsize - lpos)) n = lsize - lpos;
	memcpy(buf, last + lpos, n);
	lpos += n; *got = n;
	return OK;
}
/* desc: AspectRatio, OffsetX, OffsetY, width, height, resolution, format, reserved */
int TDStartIntellImgXfer(int *d) { TD; return grab(d[2], d[1], d[1] + d[3], d[2] + d[4], 1, tdbits(d[6]), 0); }
int IMGCaptureSign(unsigned char *buf, int aspect, int x, int y, int w, int h, int res, int format)
{
	IMG;
	int r = grab(y, x, x + w, y + h, 1, tdbits(format), 0);
	if (!r) memcpy(buf, last, lsize);
	return r;
}
int TDImageStreamInit(us skip, Rect *r, int flip)
{ TD; sskip = skip; sl = r->left; st_ = r->top; sr = r->right; sb = r->bottom; sflip = flip; sbits = 8; return OK; }
int TDImageStreamStart(void) { TD; streaming = 1; return OK; }
int TDImageStreamStop(void) { TD; streaming = 0; return OK; }
static int stream_read(unsigned char *buf, unsigned *size)
{
	if (!streaming) return PARAMETER;
	int r = grab(st_, sl, sr, sb, sskip, sbits, sflip);
	return r ? r : give(buf, size);
}
int TDImageStreamRead(unsigned char *buf, unsigned *size) { TD; return stream_read(buf, size); }
int IMGStartStream(int l, int t, int r, int b, int skip, int format)
{ IMG; sl = l; st_ = t; sr = r; sb = b; sskip = skip; sflip = 0; sbits = imgbits(format); streaming = 1; return OK; }
int IMGGetStreamData(unsigned char *buf, int *size) { IMG; return stream_read(buf, (unsigned *)size); }
int IMGStopStream(void) { IMG; streaming = 0; return OK; }

/* writes a buffer of 1, 2 or 8 bits a pixel (as the size tells) as an 8-bit gray BMP */
int TDMakeImageFile(const char *name, const unsigned char *buf, unsigned size, us w, us h, unsigned format)
{
	if ((format & 0xff) != 0) return UNSUPPORTED;
	if (!w || !h) return PARAMETER;
	int bits = size >= (unsigned)w * h ? 8 : size >= (unsigned)(w * 2 + 7) / 8 * h ? 2 : 1;
	int rb = (w * bits + 7) / 8, stride = (w + 3) & ~3, max = (1 << bits) - 1;
	if (size < (unsigned)rb * h) return PARAMETER;
	FILE *f = name && *name ? fopen(name, "wb") : NULL;
	if (!f) return BADFILENAME;
	unsigned off = 14 + 40 + 1024, fsz = off + stride * h;
	unsigned hd[13] = { fsz, 0, off, 40, w, h, 1 | 8 << 16, 0, stride * h, 2835, 2835, 256, 0 };
	fwrite("BM", 1, 2, f);
	fwrite(hd, 4, 13, f);
	for (int i = 0; i < 256; i++) { unsigned char q[4] = { i, i, i, 0 }; fwrite(q, 1, 4, f); }
	unsigned char *row = calloc(stride, 1);
	for (int y = h - 1; y >= 0; y--) {
		for (int x = 0; x < w; x++)
			row[x] = (buf[y * rb + x * bits / 8] >> (8 - bits - x * bits % 8) & max) * 255 / max;
		fwrite(row, 1, stride, f);
	}
	free(row);
	return fclose(f) == 0 ? OK : FILEERR;
}
