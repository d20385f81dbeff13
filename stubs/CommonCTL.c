/*
 * Stand-in for the terminal's CommonCTL.dll (message box, file dialog, wait cursor), called by
 * CommonCTLVB and CommonCTLCS. What the box and the cursor show goes to stderr.
 * Settings:
 *   DEVICE_MSGBOX_ANSWERS  the buttons the user presses, as CTL_I_ codes in order (e.g. "102,103");
 *                          each box takes the first one and leaves the rest in the setting, so a
 *                          newly set list always starts from its beginning. When it is empty or
 *                          used up, a box answers with the first button of its type (OK 100,
 *                          CANCEL 101, YES 102, RETRY 105).
 *   DEVICE_FILE_PICK       the path the user picks in the file dialog; unset or empty: cancelled.
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

/* The first button of each CTL_M_ type (index = type, 1 to 16); a type without buttons gives OK. */
static const int first_button[17] = { 100, 100, 101, 102, 102, 105, 101, 100, 100, 100, 100,
                                      102, 102, 102, 105, 101, 101 };

static void put_text(const char *s)
{
	for (; s && *s; s++)
		if (*s == '\n') fputs("\\n", stderr);
		else fputc(*s, stderr);
}

int CTLMessageBox(intptr_t hWnd, const char *text, const char *caption, int type)
{
	const char *set = getenv("DEVICE_MSGBOX_ANSWERS");
	int buttons = type & 0xff, answer = 0;
	if (set && *set) {
		char *end, rest[1024];
		answer = (int)strtol(set, &end, 10);
		snprintf(rest, sizeof rest, "%s", *end ? end + 1 : end);
		setenv("DEVICE_MSGBOX_ANSWERS", rest, 1);
	}
	if (!answer) answer = buttons <= 16 ? first_button[buttons] : 100;
	fputs("[CommonCTL] MessageBox \"", stderr);
	put_text(caption);
	fputs("\": \"", stderr);
	put_text(text);
	fprintf(stderr, "\" (type %d) -> %d\n", type, answer);
	return answer;
}

int CTLFileDialogControl(void *owner, void *reserved, const char *defaultFolder, int mode,
                         char *returnFilePath, const char *maskExtension)
{
	const char *pick = getenv("DEVICE_FILE_PICK");
	fprintf(stderr, "[CommonCTL] FileDialog folder \"%s\" mode %d mask \"%s\" -> ",
	        defaultFolder ? defaultFolder : "", mode, maskExtension ? maskExtension : "");
	if (!pick || !*pick) {
		fputs("cancelled\n", stderr);
		return 0;
	}
	if (returnFilePath) {
		size_t room = strlen(returnFilePath), n = strlen(pick);
		memcpy(returnFilePath, pick, n < room ? n : room);
		if (n < room) returnFilePath[n] = 0;
	}
	fprintf(stderr, "picked \"%s\"\n", pick);
	return 1;
}

void CTLDispWaitCursor(void) { fputs("[CommonCTL] wait cursor shown\n", stderr); }

void CTLUndispWaitCursor(void) { fputs("[CommonCTL] wait cursor hidden\n", stderr); }
