/*
 * Stand-in for the terminal's BTLib.dll (the Bluetooth radio), called by BTLibVB and BTLibCs.
 * Every call returns 0 for success, -1 for failure; every call but BTLib_Initialize needs the radio
 * open. Records travel as the wrappers' byte buffers: names and addresses are little-endian UTF-16,
 * a device record is 220 bytes plus 2 per UUID. What the radio does (open, close, bind a port,
 * pair with the pass key last set, register) goes to stderr.
 * Settings:
 *   DEVICE_BT_DEVICES  file of the devices in radio range, one a line:
 *                      name,address[,major,minor,service[,uuid...]] (numbers as in C: 0x1101)
 *   DEVICE_BT_UUIDS    UUIDs in the caller's device record (default 8 for BTLibVB; BTLibCs: 16)
 */
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

#define NAME_LEN 82
#define ADDR_LEN 18
#define MAX_UUIDS 16
#define MAX_DEVS 16
#define LOCAL_SIZE 224

struct dev {                    /* one device record, fields at the wrappers' offsets */
	int32_t error;              /* 0 */
	uint16_t name[NAME_LEN];    /* 4 */
	uint16_t addr[ADDR_LEN];    /* 168 */
	int32_t major, minor, service, profiles;    /* 204, 208, 212, 216 */
	uint16_t uuid[MAX_UUIDS];   /* 220 */
};
_Static_assert(sizeof(struct dev) == 252, "device record layout");

static int radio_open;
static unsigned char local[LOCAL_SIZE];
static int32_t wake_on;
static struct dev regs[MAX_DEVS];
static int nregs;
static struct dev def;
static char def_port[32];
static int has_def;
static char pass_key[64];

/* How many UUIDs the caller's device record holds. */
static int record_uuids(void)
{
	const char *s = getenv("DEVICE_BT_UUIDS");
	int n = s && *s ? atoi(s) : 8;
	return n < 0 ? 0 : n > MAX_UUIDS ? MAX_UUIDS : n;
}

static int record_size(void)
{
	return 220 + 2 * record_uuids();
}

static void get_rec(struct dev *d, const void *buf)
{
	memset(d, 0, sizeof *d);
	memcpy(d, buf, record_size());
}

/* A record holds no more profiles than it has UUID entries. */
static void put_rec(void *buf, const struct dev *d)
{
	struct dev r = *d;
	if (r.profiles > record_uuids())
		r.profiles = record_uuids();
	memcpy(buf, &r, record_size());
}

/* UTF-8 (or ASCII) text into a zero-padded UTF-16 field of n units. */
static void to_utf16(uint16_t *field, int n, const char *s, size_t len)
{
	const unsigned char *p = (const unsigned char *)s, *end = p + len;
	int i = 0;
	memset(field, 0, n * 2);
	while (p < end && i < n) {
		unsigned c = *p++;
		if (c >= 0xE0 && p + 1 < end) { c = (c & 0x0F) << 12 | (p[0] & 0x3F) << 6 | (p[1] & 0x3F); p += 2; }
		else if (c >= 0xC0 && p < end) { c = (c & 0x1F) << 6 | (*p++ & 0x3F); }
		field[i++] = c;
	}
}

static void put_text(const uint16_t *field, int n)
{
	for (int i = 0; i < n && field[i]; i++)
		fputc(field[i] < 128 ? field[i] : '?', stderr);
}

static void log_dev(const char *what, const struct dev *d, const char *port, const char *tail)
{
	fprintf(stderr, "BTLib: %s ", what);
	put_text(d->name, NAME_LEN);
	fputs(" (", stderr);
	put_text(d->addr, ADDR_LEN);
	fprintf(stderr, ")%s%s%s\n", port ? " on " : "", port ? port : "", tail);
}

/* The devices in range now, from DEVICE_BT_DEVICES; returns how many. */
static int in_range(struct dev *devs)
{
	const char *path = getenv("DEVICE_BT_DEVICES");
	FILE *f = path && *path ? fopen(path, "r") : NULL;
	char line[512];
	int n = 0;
	if (!f)
		return 0;
	while (n < MAX_DEVS && fgets(line, sizeof line, f)) {
		char *comma = strchr(line, ','), *p, *q;
		struct dev *d = &devs[n];
		if (!comma)
			continue;
		memset(d, 0, sizeof *d);
		to_utf16(d->name, NAME_LEN, line, comma - line);
		p = comma + 1;
		to_utf16(d->addr, ADDR_LEN, p, strcspn(p, ",\r\n"));
		p += strcspn(p, ",\r\n");
		int32_t *num[] = { &d->major, &d->minor, &d->service };
		for (int i = 0; *p == ',' && i < 3 + MAX_UUIDS; i++) {
			long v = strtol(p + 1, &q, 0);
			if (i < 3) *num[i] = v;
			else d->uuid[d->profiles++] = v;
			p = q;
		}
		n++;
	}
	fclose(f);
	return n;
}

/* The device in range with this record's address, or NULL. */
static const struct dev *find_in_range(const struct dev *rec, struct dev *devs)
{
	int n = in_range(devs);
	for (int i = 0; i < n; i++)
		if (!memcmp(devs[i].addr, rec->addr, sizeof rec->addr))
			return &devs[i];
	return NULL;
}

/* Does the UTF-16 field hold the ANSI key? */
static int holds(const uint16_t *field, int n, const char *key)
{
	size_t k = strlen(key);
	for (int i = 0; i + (int)k <= n; i++) {
		size_t j = 0;
		while (j < k && field[i + j] == (unsigned char)key[j])
			j++;
		if (j == k)
			return 1;
	}
	return 0;
}

int BTLib_Initialize(void)
{
	radio_open = 1;
	fputs("BTLib: radio on\n", stderr);
	return 0;
}

int BTLib_DeInitialize(void)
{
	if (!radio_open)
		return -1;
	radio_open = 0;
	fputs("BTLib: radio off\n", stderr);
	return 0;
}

int BTLib_GetLocalInfo(unsigned char *info)
{
	if (!radio_open || !info)
		return -1;
	memcpy(info, local, LOCAL_SIZE);
	return 0;
}

int BTLib_SetLocalInfo(const unsigned char *info)
{
	if (!radio_open || !info)
		return -1;
	memcpy(local, info, LOCAL_SIZE);
	return 0;
}

int BTLib_RegisterLocalInfo(void)
{
	if (!radio_open)
		return -1;
	fputs("BTLib: local info registered: ", stderr);
	put_text((const uint16_t *)local, NAME_LEN);
	fputs(" (", stderr);
	put_text((const uint16_t *)(local + 2 * NAME_LEN), ADDR_LEN);
	fputs(")\n", stderr);
	return 0;
}

int BTLib_Inquiry(int32_t *count, int32_t time)
{
	struct dev devs[MAX_DEVS];
	if (!radio_open || !count)
		return -1;
	*count = in_range(devs);
	return 0;
}

int BTLib_GetDeviceInfo(unsigned char *buf, int32_t count)
{
	struct dev devs[MAX_DEVS];
	int n = in_range(devs);
	if (!radio_open || count < 0 || count > n || (count && !buf))
		return -1;
	for (int i = 0; i < count; i++) {
		devs[i].profiles = 0;   /* services come from BTLib_GetServiceInfo */
		memset(devs[i].uuid, 0, sizeof devs[i].uuid);
		put_rec(buf + i * record_size(), &devs[i]);
	}
	return 0;
}

int BTLib_GetServiceInfo(unsigned char *buf)
{
	struct dev rec, devs[MAX_DEVS];
	const struct dev *d;
	if (!radio_open || !buf)
		return -1;
	get_rec(&rec, buf);
	if (!(d = find_in_range(&rec, devs)))
		return -1;
	put_rec(buf, d);
	return 0;
}

/* Binds (or, with no record, frees) a port: the device must be in range. */
static int use_device(const char *what, const unsigned char *buf, const char *port, const char *tail)
{
	struct dev rec, devs[MAX_DEVS];
	const struct dev *d;
	if (!radio_open || !port)
		return -1;
	if (!buf) {
		fprintf(stderr, "BTLib: %s none on %s\n", what, port);
		return 0;
	}
	get_rec(&rec, buf);
	if (!(d = find_in_range(&rec, devs)))
		return -1;
	log_dev(what, d, port, tail);
	return 0;
}

int BTLib_SelectDevice(const unsigned char *buf, const char *port)
{
	return use_device("select", buf, port, "");
}

/* Pairs with the pass key last set. */
int BTLib_TrustDevice(const unsigned char *buf, const char *port)
{
	char tail[96];
	snprintf(tail, sizeof tail, "%s%s", *pass_key ? " with pass key " : "", pass_key);
	return use_device("trust", buf, port, tail);
}

int BTLib_SetPassKey(const char *key)
{
	if (!radio_open)
		return -1;
	snprintf(pass_key, sizeof pass_key, "%s", key ? key : "");
	return 0;
}

int BTLib_GetWakeOnStatus(int32_t *status)
{
	if (!radio_open || !status)
		return -1;
	*status = wake_on;
	return 0;
}

int BTLib_SetWakeOnStatus(int32_t status)
{
	if (!radio_open)
		return -1;
	wake_on = status;
	return 0;
}

/* Index of the registered device with this record's address, or -1. */
static int find_reg(const struct dev *rec)
{
	for (int i = 0; i < nregs; i++)
		if (!memcmp(regs[i].addr, rec->addr, sizeof rec->addr))
			return i;
	return -1;
}

int BTLib_RegisterDeviceInfo(const unsigned char *buf)
{
	struct dev rec;
	int i;
	if (!radio_open || !buf)
		return -1;
	get_rec(&rec, buf);
	if ((i = find_reg(&rec)) < 0) {
		if (nregs == MAX_DEVS)
			return -1;
		i = nregs++;
	}
	regs[i] = rec;
	log_dev("register", &rec, NULL, "");
	return 0;
}

int BTLib_DeleteDeviceInfo(const unsigned char *buf)
{
	struct dev rec;
	int i;
	if (!radio_open || !buf)
		return -1;
	get_rec(&rec, buf);
	if ((i = find_reg(&rec)) < 0)
		return -1;
	memmove(&regs[i], &regs[i + 1], (nregs - i - 1) * sizeof *regs);
	nregs--;
	log_dev("delete", &rec, NULL, "");
	return 0;
}

/* Registered devices whose name or address holds the key (all with no key): with no buffer it
 * gives their count, else it fills at most *count records and gives how many it filled. */
int BTLib_SearchDeviceInfo(unsigned char *buf, int32_t *count, const char *key)
{
	int found = 0;
	if (!radio_open || !count)
		return -1;
	for (int i = 0; i < nregs; i++) {
		if (key && !holds(regs[i].name, NAME_LEN, key) && !holds(regs[i].addr, ADDR_LEN, key))
			continue;
		if (buf && found == *count)
			break;
		if (buf)
			put_rec(buf + found * record_size(), &regs[i]);
		found++;
	}
	*count = found;
	return 0;
}

int BTLib_SetDefaultDevice(const unsigned char *buf, const char *port)
{
	if (!radio_open || !port)
		return -1;
	has_def = buf != NULL;
	if (buf)
		get_rec(&def, buf);
	snprintf(def_port, sizeof def_port, "%s", port);
	if (buf)
		log_dev("default", &def, port, "");
	else
		fprintf(stderr, "BTLib: default none on %s\n", port);
	return 0;
}

int BTLib_GetDefaultDeviceInfo(unsigned char *buf, const char *port)
{
	if (!radio_open || !buf || !port || !has_def || strcmp(port, def_port))
		return -1;
	put_rec(buf, &def);
	return 0;
}
