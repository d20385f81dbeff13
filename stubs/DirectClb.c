/*
 * Stand-in for the terminal's system library DirectClb / DirectClb.dll (libDirectClb.so): power
 * management, keys, indicator LED, buzzer, vibrator, WLAN, CPU mode, display. The system state is
 * kept for the process and starts at 0 / off; each Set stores, the matching Get returns it.
 * BOOL results are 4-byte ints, TRUE (1) is success. What the terminal does to the world (power
 * off, soft reset, display off/on, buzzer, vibrator, indicator) is written to stderr.
 * Settings: DEVICE_CHARGER, 1 when the terminal stands in its charger (default 0);
 * DEVICE_ID_CODE, the device ID code text (default empty); DEVICE_USER_ID, the user ID code,
 * a 16-bit number (default 0).
 */
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define KEYS 28
#define TYPES 8
#define MODES 4

static unsigned bootable, maskKey, maskCard, onSense, offSense, ledMode, ledTime, ledOn, ledOff;
static unsigned inputChange, cpuMode, disableBits, virtualOff;
static int powerOffAllowed, apo, wlan, fnButtons, notRepeat;
static unsigned buzzerVolume[TYPES];
static int buzzerMute[TYPES], vibratorMute[TYPES];
static unsigned convNormal[KEYS], convFn[KEYS];
static unsigned repeatKeys[16], falsehoodKeys[4], turning[MODES][KEYS][20];

static const char *setting(const char *name)
{
	const char *v = getenv(name);
	return v ? v : "";
}

int CLBSetBootableButtons(unsigned v) { bootable = v; return 1; }
int CLBGetBootableButtons(unsigned *v) { *v = bootable; return 1; }
int CLBSetOffMaskTime(unsigned key, unsigned card) { maskKey = key; maskCard = card; return 1; }
int CLBGetOffMaskTime(unsigned *key, unsigned *card) { *key = maskKey; *card = maskCard; return 1; }
int CLBSetPowerOnKeySenseTime(unsigned t) { onSense = t; return 1; }
int CLBGetPowerOnKeySenseTime(unsigned *t) { *t = onSense; return 1; }
int CLBSetPowerOffKeySenseTime(unsigned t) { offSense = t; return 1; }
int CLBGetPowerOffKeySenseTime(unsigned *t) { *t = offSense; return 1; }

void CLBPowerOff(void) { fprintf(stderr, "DirectClb: power off\n"); }
int CLBDisablePowerOff(void) { powerOffAllowed = 0; return 1; }
int CLBEnablePowerOff(void) { powerOffAllowed = 1; return 1; }
int CLBGetPowerOff(void) { return powerOffAllowed; }
int CLBAPODisable(void) { apo = 0; return 1; }
int CLBAPOEnable(void) { apo = 1; return 1; }
int CLBAPOGet(void) { return apo; }
void CLBSoftReset(void) { fprintf(stderr, "DirectClb: soft reset\n"); }
void CLBDisplayOff(void) { fprintf(stderr, "DirectClb: display off\n"); }
void CLBDisplayOn(void) { fprintf(stderr, "DirectClb: display on\n"); }

int CLBSetIndicator(unsigned mode, unsigned time, unsigned on, unsigned off)
{
	ledMode = mode; ledTime = time; ledOn = on; ledOff = off;
	fprintf(stderr, "DirectClb: indicator mode %u time %u on %u off %u\n", mode, time, on, off);
	return 1;
}
unsigned CLBGetIndicator(void) { return ledMode; }

int CLBCheckCharger(unsigned timeOut) { return atoi(setting("DEVICE_CHARGER")) != 0; }

int CLBWLANDisable(void) { wlan = 0; return 1; }
int CLBWLANEnable(void) { wlan = 1; return 1; }
int CLBWLANGet(void) { return wlan; }
int CLBSetFnButtons(int on) { fnButtons = on != 0; return 1; }
int CLBGetFnButtons(void) { return fnButtons; }
int CLBSetInputChangeButtons(unsigned v) { inputChange = v; return 1; }
unsigned CLBGetInputChangeButtons(void) { return inputChange; }

int CLBPlayBuzzer(unsigned type, unsigned hz, unsigned time)
{
	fprintf(stderr, "DirectClb: buzzer type %u %u Hz %u ms\n", type, hz, time);
	return 1;
}
int CLBStopBuzzer(void) { fprintf(stderr, "DirectClb: buzzer stop\n"); return 1; }
int CLBSetBuzzerVolume(unsigned type, unsigned v)
{
	if (type >= TYPES) return 0;
	buzzerVolume[type] = v;
	return 1;
}
unsigned CLBGetBuzzerVolume(unsigned type) { return type < TYPES ? buzzerVolume[type] : 0; }
int CLBSetBuzzerMute(unsigned type, int mute)
{
	if (type >= TYPES) return 0;
	buzzerMute[type] = mute != 0;
	return 1;
}
int CLBGetBuzzerMute(unsigned type) { return type < TYPES && buzzerMute[type]; }

int CLBSetCPUMode(unsigned mode) { cpuMode = mode; return 1; }
int CLBGetCPUMode(unsigned *mode) { *mode = cpuMode; return 1; }

/* The caller's buffer has no length: it must hold the code and its closing NUL. */
int CLBGetDeviceIDCode(char *id) { strcpy(id, setting("DEVICE_ID_CODE")); return 1; }
int CLBGetUserIDCode(unsigned short *id)
{
	*id = (unsigned short)strtoul(setting("DEVICE_USER_ID"), NULL, 0);
	return 1;
}

int CLBPlayVibrator(unsigned type, unsigned count, unsigned on, unsigned off)
{
	fprintf(stderr, "DirectClb: vibrator type %u count %u on %u ms off %u ms\n", type, count, on, off);
	return 1;
}
int CLBStopVibrator(void) { fprintf(stderr, "DirectClb: vibrator stop\n"); return 1; }
int CLBSetVibratorMute(unsigned type, int mute)
{
	if (type >= TYPES) return 0;
	vibratorMute[type] = mute != 0;
	return 1;
}
int CLBGetVibratorMute(unsigned type) { return type < TYPES && vibratorMute[type]; }

int CLBSetKeyConversionExceptFnMode(unsigned key, unsigned code)
{
	if (key >= KEYS) return 0;
	convNormal[key] = code;
	return 1;
}
int CLBGetKeyConversionExceptFnMode(unsigned key, unsigned *code)
{
	if (key >= KEYS) return 0;
	*code = convNormal[key];
	return 1;
}
int CLBSetKeyConversionFnMode(unsigned key, unsigned code)
{
	if (key >= KEYS) return 0;
	convFn[key] = code;
	return 1;
}
int CLBGetKeyConversionFnMode(unsigned key, unsigned *code)
{
	if (key >= KEYS) return 0;
	*code = convFn[key];
	return 1;
}

int CLBSetKeyRepeat(const unsigned *codes) { memcpy(repeatKeys, codes, sizeof repeatKeys); return 1; }
int CLBGetKeyRepeat(unsigned *codes) { memcpy(codes, repeatKeys, sizeof repeatKeys); return 1; }
int CLBSetKeyRepeatFalsehood(const unsigned *codes) { memcpy(falsehoodKeys, codes, sizeof falsehoodKeys); return 1; }
int CLBGetKeyRepeatFalsehood(unsigned *codes) { memcpy(codes, falsehoodKeys, sizeof falsehoodKeys); return 1; }

int CLBSetKeyConversionTurningOver(unsigned short mode, unsigned short key, const unsigned *codes)
{
	if (mode >= MODES || key >= KEYS) return 0;
	memcpy(turning[mode][key], codes, sizeof turning[mode][key]);
	return 1;
}
int CLBGetKeyConversionTurningOver(unsigned short mode, unsigned short key, unsigned *codes)
{
	if (mode >= MODES || key >= KEYS) return 0;
	memcpy(codes, turning[mode][key], sizeof turning[mode][key]);
	return 1;
}

int CLBSetKeyNotRepeat(int on) { notRepeat = on != 0; return 1; }
int CLBGetKeyNotRepeat(void) { return notRepeat; }
int CLBSetKeyInputDisableEx(unsigned bits) { disableBits = bits; return 1; }
unsigned CLBGetKeyInputDisableEx(void) { return disableBits; }
int CLBSetVirtualOffMode(unsigned mode) { virtualOff = mode; return 1; }
int CLBGetVirtualOffMode(unsigned *mode) { *mode = virtualOff; return 1; }
