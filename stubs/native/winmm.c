/*
 * Stand-in for the winmm.dll functions the program's built-in MIDI engine calls (MIDIENG.vb).
 * MIDI out is a plain device that writes each message it receives as one line of hex bytes to
 * standard error: short messages as their 2 or 3 bytes, long (SysEx) messages as the bytes of
 * their buffer. timeSetEvent runs a thread that calls the callback every uDelay ms until
 * timeKillEvent; a kill from inside the callback only ends the thread after the callback returns.
 * timeBeginPeriod and timeEndPeriod do nothing. Every function reports success (0).
 */
#include <pthread.h>
#include <stdio.h>
#include <stdlib.h>
#include <time.h>
#include <unistd.h>

/* MIDIENG.MIDIHDR: lpData is a Long (a pointer on this 64-bit machine), the others Integer. */
typedef struct {
	unsigned char *lpData;
	int dwBufferLength, dwBytesRecorded, dwUser, dwFlags, lpNext, reserved;
} MIDIHDR;

/* MIDIENG.TimeProcDelegate: five Integer arguments. */
typedef void (*TIMEPROC)(int uID, int uMsg, int dwUser, int dw1, int dw2);

static void print_hex(const unsigned char *b, int n)
{
	char line[3 * 256 + 1];
	int i, len = 0;

	for (i = 0; i < n && i < 256; i++)
		len += sprintf(line + len, i ? " %02X" : "%02X", b[i]);
	line[len++] = '\n';
	write(2, line, len);
}

int midiOutOpen(int *lphMidiOut, int uDeviceID, int dwCallback, int dwInstance, int dwFlags)
{
	*lphMidiOut = 1;
	return 0;
}

int midiOutClose(int hMidiOut)
{
	return 0;
}

int midiOutShortMsg(int hMidiOut, int dwMsg)
{
	unsigned char b[3] = { dwMsg & 0xFF, (dwMsg >> 8) & 0xFF, (dwMsg >> 16) & 0xFF };

	print_hex(b, b[0] >= 0xC0 && b[0] <= 0xDF ? 2 : 3);
	return 0;
}

int midiOutPrepareHeader(int hMidiOut, MIDIHDR *hdr, int uSize)
{
	hdr->dwFlags |= 2;	/* MHDR_PREPARED */
	return 0;
}

int midiOutUnprepareHeader(int hMidiOut, MIDIHDR *hdr, int uSize)
{
	hdr->dwFlags &= ~2;
	return 0;
}

int midiOutLongMsg(int hMidiOut, MIDIHDR *hdr, int uSize)
{
	print_hex(hdr->lpData, hdr->dwBufferLength);
	hdr->dwFlags |= 1;	/* MHDR_DONE */
	return 0;
}

int timeBeginPeriod(int uPeriod)
{
	return 0;
}

int timeEndPeriod(int uPeriod)
{
	return 0;
}

struct timer {
	pthread_t thread;
	TIMEPROC proc;
	int id, delay, user;
	volatile int alive, detached;
};

static struct timer *timers[16];
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

static void *run(void *arg)
{
	struct timer *t = arg;
	struct timespec next;

	clock_gettime(CLOCK_MONOTONIC, &next);
	while (t->alive) {
		next.tv_nsec += t->delay * 1000000L;
		next.tv_sec += next.tv_nsec / 1000000000L;
		next.tv_nsec %= 1000000000L;
		clock_nanosleep(CLOCK_MONOTONIC, TIMER_ABSTIME, &next, NULL);
		if (t->alive)
			t->proc(t->id, 0, t->user, 0, 0);
	}
	if (t->detached)
		free(t);
	return NULL;
}

/* The program always asks for a periodic timer (fuEvent TIME_PERIODIC), so every timer is one. */
int timeSetEvent(int uDelay, int uResolution, TIMEPROC lpTimeProc, int dwUser, int fuEvent)
{
	struct timer *t = calloc(1, sizeof *t);
	int i;

	t->proc = lpTimeProc;
	t->delay = uDelay;
	t->user = dwUser;
	t->alive = 1;
	pthread_mutex_lock(&lock);
	for (i = 0; i < 16 && timers[i]; i++)
		;
	if (i < 16) {
		t->id = i + 1;
		timers[i] = t;
		pthread_create(&t->thread, NULL, run, t);
	}
	pthread_mutex_unlock(&lock);
	if (i == 16)
		free(t);
	return i < 16 ? i + 1 : 0;
}

int timeKillEvent(int uID)
{
	struct timer *t = NULL;

	pthread_mutex_lock(&lock);
	if (uID >= 1 && uID <= 16) {
		t = timers[uID - 1];
		timers[uID - 1] = NULL;
	}
	pthread_mutex_unlock(&lock);
	if (!t)
		return 97;	/* TIMERR_NOCANDO */
	t->alive = 0;
	if (pthread_equal(t->thread, pthread_self())) {
		/* Called from the callback: the thread ends and frees itself once it returns. */
		t->detached = 1;
		pthread_detach(t->thread);
	} else {
		pthread_join(t->thread, NULL);
		free(t);
	}
	return 0;
}
