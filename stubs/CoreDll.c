/*
 * Stand-in for the terminal's CoreDll / coredll.dll (events, processes, files, serial ports,
 * windows), built as libCoreDll.so with libcoredll.so linked to the same file, so both names
 * reach one instance. Handles are small positive numbers; a failed CreateFile gives -1.
 * Setting: DEVICE_COM_DIR, the folder where each serial port "COMn:" appends what is written
 * to it, in a file named COMn (default /tmp).
 */
#include <errno.h>
#include <fcntl.h>
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>
#include <sys/stat.h>
#include <sys/wait.h>
#include <time.h>
#include <unistd.h>

#define MAX_HANDLES 256
#define WAIT_TIMEOUT 0x102
#define WAIT_FAILED (-1)
#define INFINITE_WAIT (-1)

enum kind { FREE, EVENT, PROCESS, THREAD, FILEH };

struct event { char name[128]; int manual, state, refs; };

struct handle {
	enum kind kind;
	struct event *ev;
	pid_t pid;
	int fd;
	unsigned char dcb[28];
};

static struct handle handles[MAX_HANDLES];
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;
static pthread_cond_t changed = PTHREAD_COND_INITIALIZER;

static intptr_t new_handle(enum kind kind)
{
	for (int i = 1; i < MAX_HANDLES; i++)
		if (handles[i].kind == FREE) {
			memset(&handles[i], 0, sizeof handles[i]);
			handles[i].kind = kind;
			return i;
		}
	return 0;
}

static struct handle *get(intptr_t h, enum kind kind)
{
	if (h <= 0 || h >= MAX_HANDLES || handles[h].kind == FREE) return NULL;
	if (kind != FREE && handles[h].kind != kind) return NULL;
	return &handles[h];
}

intptr_t CreateEvent(void *attributes, int manualReset, int initialState, const char *name)
{
	struct event *ev = NULL;
	pthread_mutex_lock(&lock);
	if (name && *name)
		for (int i = 1; i < MAX_HANDLES && !ev; i++)
			if (handles[i].kind == EVENT && strcmp(handles[i].ev->name, name) == 0)
				ev = handles[i].ev;
	if (!ev) {
		ev = calloc(1, sizeof *ev);
		if (name) snprintf(ev->name, sizeof ev->name, "%s", name);
		ev->manual = manualReset;
		ev->state = initialState;
	}
	intptr_t h = new_handle(EVENT);
	if (h) { handles[h].ev = ev; ev->refs++; }
	else if (!ev->refs) free(ev);
	pthread_mutex_unlock(&lock);
	return h;
}

static int set_state(intptr_t h, int state)
{
	pthread_mutex_lock(&lock);
	struct handle *p = get(h, EVENT);
	if (p) { p->ev->state = state; pthread_cond_broadcast(&changed); }
	pthread_mutex_unlock(&lock);
	return p != NULL;
}

int SetEvent(intptr_t h) { return set_state(h, 1); }
int ResetEvent(intptr_t h) { return set_state(h, 0); }

int WaitForSingleObject(intptr_t h, int ms)
{
	pthread_mutex_lock(&lock);
	struct handle *p = get(h, FREE);
	if (!p || (p->kind != EVENT && p->kind != PROCESS)) {
		pthread_mutex_unlock(&lock);
		return WAIT_FAILED;
	}
	if (p->kind == PROCESS) {
		pid_t pid = p->pid;
		pthread_mutex_unlock(&lock);
		int status;
		for (int waited = 0; ; waited += 10) {
			pid_t r = waitpid(pid, &status, WNOHANG);
			if (r == pid || (r < 0 && errno == ECHILD)) return 0;
			if (r < 0) return WAIT_FAILED;
			if (ms != INFINITE_WAIT && waited >= ms) return WAIT_TIMEOUT;
			usleep(10000);
		}
	}
	struct event *ev = p->ev;
	struct timespec until;
	clock_gettime(CLOCK_REALTIME, &until);
	if (ms != INFINITE_WAIT) {
		until.tv_sec += ms / 1000;
		until.tv_nsec += (long)(ms % 1000) * 1000000;
		if (until.tv_nsec >= 1000000000) { until.tv_sec++; until.tv_nsec -= 1000000000; }
	}
	while (!ev->state) {
		int r = ms == INFINITE_WAIT ? pthread_cond_wait(&changed, &lock)
		                            : pthread_cond_timedwait(&changed, &lock, &until);
		if (r == ETIMEDOUT && !ev->state) {
			pthread_mutex_unlock(&lock);
			return WAIT_TIMEOUT;
		}
	}
	if (!ev->manual) ev->state = 0;
	pthread_mutex_unlock(&lock);
	return 0;
}

/* Splits a command line as Windows does: spaces separate, quotes group, and backslashes are
   literal unless they stand before a quote. */
static int split_args(const char *cmd, char **argv, int max)
{
	int argc = 0;
	while (*cmd && argc < max) {
		while (*cmd == ' ' || *cmd == '\t') cmd++;
		if (!*cmd) break;
		char *out = malloc(strlen(cmd) + 1), *o = out;
		int quoted = 0;
		while (*cmd && (quoted || (*cmd != ' ' && *cmd != '\t'))) {
			int slashes = 0;
			while (*cmd == '\\') { slashes++; cmd++; }
			if (*cmd == '"') {
				for (int i = 0; i < slashes / 2; i++) *o++ = '\\';
				if (slashes % 2) *o++ = '"';
				else if (quoted && cmd[1] == '"') { *o++ = '"'; cmd++; }
				else quoted = !quoted;
				cmd++;
			} else {
				for (int i = 0; i < slashes; i++) *o++ = '\\';
				if (*cmd && (quoted || (*cmd != ' ' && *cmd != '\t'))) *o++ = *cmd++;
			}
		}
		*o = 0;
		argv[argc++] = out;
	}
	argv[argc] = NULL;
	return argc;
}

static int find_on_path(const char *name, char *out, size_t size)
{
	if (strchr(name, '/')) {
		snprintf(out, size, "%s", name);
		return access(out, X_OK) == 0;
	}
	const char *path = getenv("PATH");
	while (path && *path) {
		const char *end = strchr(path, ':');
		size_t len = end ? (size_t)(end - path) : strlen(path);
		snprintf(out, size, "%.*s/%s", (int)len, path, name);
		struct stat st;
		if (stat(out, &st) == 0 && S_ISREG(st.st_mode) && access(out, X_OK) == 0) return 1;
		path = end ? end + 1 : NULL;
	}
	return 0;
}

struct process_info { intptr_t hProcess, hThread; int32_t processId, threadId; };

int CreateProcess(const char *imageName, const char *cmdLine, void *pa, void *ta, int inherit,
                  int flags, void *env, void *dir, unsigned char *si, struct process_info *pi)
{
	char path[4096];
	if (!imageName || !find_on_path(imageName, path, sizeof path)) return 0;
	char *argv[64];
	argv[0] = path;
	split_args(cmdLine ? cmdLine : "", argv + 1, 62);
	pid_t pid = fork();
	if (pid == 0) {
		execv(path, argv);
		_exit(127);
	}
	for (int i = 1; argv[i]; i++) free(argv[i]);
	if (pid < 0) return 0;
	pthread_mutex_lock(&lock);
	intptr_t hp = new_handle(PROCESS), ht = new_handle(THREAD);
	handles[hp].pid = pid;
	pthread_mutex_unlock(&lock);
	if (pi) {
		pi->hProcess = hp;
		pi->hThread = ht;
		pi->processId = pid;
		pi->threadId = pid;
	}
	return 1;
}

#define GENERIC_READ 0x80000000u
#define GENERIC_WRITE 0x40000000u

intptr_t CreateFile(const char *name, unsigned access, int share, void *sa, int disposition,
                    int attributes, intptr_t templateFile)
{
	char path[4096];
	int flags, com = 0, n;
	if (!name) return -1;
	if (sscanf(name, "COM%d:", &n) == 1 && strchr(name, ':')) {
		const char *dir = getenv("DEVICE_COM_DIR");
		snprintf(path, sizeof path, "%s/COM%d", dir && *dir ? dir : "/tmp", n);
		flags = O_RDWR | O_CREAT | O_APPEND;
		com = 1;
	} else {
		snprintf(path, sizeof path, "%s", name);
		for (char *c = path; *c; c++) if (*c == '\\') *c = '/';
		flags = (access & GENERIC_WRITE) ? ((access & GENERIC_READ) ? O_RDWR : O_WRONLY) : O_RDONLY;
		switch (disposition) {
		case 1: flags |= O_CREAT | O_EXCL; break;  /* CREATE_NEW */
		case 2: flags |= O_CREAT | O_TRUNC; break; /* CREATE_ALWAYS */
		case 4: flags |= O_CREAT; break;           /* OPEN_ALWAYS */
		case 5: flags |= O_TRUNC; break;           /* TRUNCATE_EXISTING */
		}
	}
	int fd = open(path, flags, 0644);
	if (fd < 0) return -1;
	pthread_mutex_lock(&lock);
	intptr_t h = new_handle(FILEH);
	if (h) {
		handles[h].fd = fd;
		int32_t dcb[2] = { 28, 9600 };
		memcpy(handles[h].dcb, dcb, sizeof dcb);
	}
	pthread_mutex_unlock(&lock);
	if (!h) { close(fd); return -1; }
	if (com) fprintf(stderr, "[CoreDll] %s opened, writing to %s\n", name, path);
	return h;
}

int GetCommState(intptr_t h, unsigned char *dcb)
{
	struct handle *p = get(h, FILEH);
	if (!p || !dcb) return 0;
	memcpy(dcb, p->dcb, sizeof p->dcb);
	return 1;
}

int SetCommState(intptr_t h, const unsigned char *dcb)
{
	struct handle *p = get(h, FILEH);
	if (!p || !dcb) return 0;
	memcpy(p->dcb, dcb, sizeof p->dcb);
	return 1;
}

int WriteFile(intptr_t h, const void *buffer, int count, int *written, void *overlapped)
{
	struct handle *p = get(h, FILEH);
	if (written) *written = 0;
	if (!p || count < 0) return 0;
	ssize_t n = count ? write(p->fd, buffer, count) : 0;
	if (n < 0) return 0;
	if (written) *written = (int)n;
	return 1;
}

int ReadFile(intptr_t h, void *buffer, int count, int *read_count, void *overlapped)
{
	struct handle *p = get(h, FILEH);
	if (read_count) *read_count = 0;
	if (!p || count < 0) return 0;
	ssize_t n = count ? read(p->fd, buffer, count) : 0;
	if (n < 0) return 0;
	if (read_count) *read_count = (int)n;
	return 1;
}

int CloseHandle(intptr_t h)
{
	pthread_mutex_lock(&lock);
	struct handle *p = get(h, FREE);
	if (p) {
		if (p->kind == FILEH) close(p->fd);
		if (p->kind == EVENT && --p->ev->refs == 0) free(p->ev);
		p->kind = FREE;
	}
	pthread_mutex_unlock(&lock);
	return p != NULL;
}

/* No other program's windows exist on the stand-in: a search finds none. */
intptr_t FindWindow(const char *className, const char *windowName) { return 0; }

intptr_t FindWindowEx(intptr_t parent, intptr_t after, const char *className, const char *windowName)
{
	return 0;
}

int ShowWindow(intptr_t hwnd, int cmdShow)
{
	fprintf(stderr, "[CoreDll] ShowWindow(%ld, %d)\n", (long)hwnd, cmdShow);
	return 0;
}
