/*
 * Stand-in for FTDI's D2XX driver (FTD2XX.dll) and the F6100 units behind it, for machines with
 * no USB device. It is built as libFTD2XX.so, which Mono binds to DllImport("FTD2XX.dll"), and
 * exports each FT_ function that FTDI232Driver.vb declares, with the same signatures.
 *
 * Each unit keeps what the host sets; CTS follows RTS, as on a loop-back plug. A write to a unit
 * is one request: a command byte, and for a configuration write the configuration block after
 * it. The unit answers into the receive queue: an Int32 is 4 bytes little-endian, a flag or code
 * one byte. A good configuration write is answered with ACK, anything else with NAK.
 *
 * Settings, from the environment, read at each call:
 *   FTD2XX_DEVICES       number of attached units (default 1)
 *   FTD2XX_FW_VERSION    firmware version in hundredths (default 120: 1.20)
 *   FTD2XX_HW_VERSION    hardware version in hundredths (default 100: 1.00)
 *   FTD2XX_SERIAL        serial of the first unit (default 10001; the next ones count up)
 *   FTD2XX_POINT_TESTER  1: the units are point testers (default 0)
 *   FTD2XX_H2O_CODE      the units' H2O code (default 1)
 *   FTD2XX_SILENT        1: the units do not answer (default 0)
 *   FTD2XX_MEMORY        folder where each unit keeps its configuration, a file a unit; unset,
 *                        the configuration lasts as long as the process. A new folder gives
 *                        fresh, unconfigured units.
 */
#include <pthread.h>
#include <stdint.h>
#include <stdio.h>
#include <stdlib.h>
#include <string.h>

typedef uint32_t DWORD;

enum { FT_OK, FT_INVALID_HANDLE, FT_DEVICE_NOT_FOUND, FT_DEVICE_NOT_OPENED, FT_INVALID_ARGS = 16 };

#define FT_OPEN_BY_SERIAL_NUMBER 1
#define FT_OPEN_BY_DESCRIPTION 2
#define FT_LIST_BY_INDEX 0x40000000
#define FT_LIST_NUMBER_ONLY 0x80000000
#define FT_PURGE_RX 1
#define MODEM_STATUS_CTS 0x10

#define UNITS_MAX 8
#define QUEUE_SIZE 4096
#define CONFIG_SIZE 152
#define ACK 0x06
#define NAK 0x15

struct unit {
	int open;
	DWORD baud, read_timeout, write_timeout, in_transfer_size, out_transfer_size;
	unsigned char word_length, stop_bits, parity, latency, xon, xoff;
	unsigned short flow;
	int dtr, rts;
	unsigned char rx[QUEUE_SIZE];
	DWORD rx_count;
	unsigned char memory[1 + CONFIG_SIZE]; /* configured flag, then the configuration block */
};

static struct unit units[UNITS_MAX];
static pthread_mutex_t lock = PTHREAD_MUTEX_INITIALIZER;

static int setting(const char *name, int otherwise)
{
	const char *value = getenv(name);
	return value && *value ? atoi(value) : otherwise;
}

static int unit_count(void)
{
	int count = setting("FTD2XX_DEVICES", 1);
	return count < 0 ? 0 : count > UNITS_MAX ? UNITS_MAX : count;
}

static void unit_name(int index, DWORD flags, char *name)
{
	if (flags & FT_OPEN_BY_DESCRIPTION)
		sprintf(name, "F6100 USB %d", index + 1);
	else
		sprintf(name, "FT%06d", index + 1);
}

/* The open unit behind a handle (its index + 1), or NULL. The lock is held on success. */
static struct unit *unit_of(DWORD handle)
{
	pthread_mutex_lock(&lock);
	if (handle >= 1 && handle <= UNITS_MAX && units[handle - 1].open)
		return &units[handle - 1];
	pthread_mutex_unlock(&lock);
	return NULL;
}

static int done(void)
{
	pthread_mutex_unlock(&lock);
	return FT_OK;
}

static const char *memory_folder(void)
{
	const char *folder = getenv("FTD2XX_MEMORY");
	return folder && *folder ? folder : NULL;
}

static FILE *memory_file(int index, const char *mode)
{
	char path[4096], serial[32];
	unit_name(index, FT_OPEN_BY_SERIAL_NUMBER, serial);
	snprintf(path, sizeof path, "%s/%s", memory_folder(), serial);
	return fopen(path, mode);
}

static void answer(struct unit *u, const unsigned char *bytes, DWORD length)
{
	if (length > QUEUE_SIZE - u->rx_count)
		length = QUEUE_SIZE - u->rx_count; /* a full queue loses the rest */
	memcpy(u->rx + u->rx_count, bytes, length);
	u->rx_count += length;
}

static void answer_int(struct unit *u, int32_t value)
{
	unsigned char bytes[4] = { value, value >> 8, value >> 16, value >> 24 };
	answer(u, bytes, 4);
}

static void answer_byte(struct unit *u, unsigned char value)
{
	answer(u, &value, 1);
}

/* The unit's side: one request, answered into the receive queue. */
static void request(struct unit *u, const unsigned char *bytes, DWORD length)
{
	int index = (int)(u - units);
	char command = length ? bytes[0] : 0;
	FILE *file;

	if (setting("FTD2XX_SILENT", 0))
		return;
	if (length == 1 && command == 'F')
		answer_int(u, setting("FTD2XX_FW_VERSION", 120));
	else if (length == 1 && command == 'H')
		answer_int(u, setting("FTD2XX_HW_VERSION", 100));
	else if (length == 1 && command == 'S')
		answer_int(u, setting("FTD2XX_SERIAL", 10001) + index);
	else if (length == 1 && command == 'P')
		answer_byte(u, setting("FTD2XX_POINT_TESTER", 0) != 0);
	else if (length == 1 && command == 'M')
		answer_byte(u, setting("FTD2XX_H2O_CODE", 1));
	else if (length == 1 && command == 'R') {
		if (memory_folder()) {
			memset(u->memory, 0, sizeof u->memory); /* no file: unconfigured */
			if ((file = memory_file(index, "rb"))) {
				if (fread(u->memory, sizeof u->memory, 1, file) != 1)
					memset(u->memory, 0, sizeof u->memory);
				fclose(file);
			}
		}
		answer(u, u->memory, sizeof u->memory);
	} else if (length == 1 + CONFIG_SIZE && command == 'W') {
		u->memory[0] = 1;
		memcpy(u->memory + 1, bytes + 1, CONFIG_SIZE);
		if (memory_folder() && (file = memory_file(index, "wb"))) {
			fwrite(u->memory, sizeof u->memory, 1, file);
			fclose(file);
		}
		answer_byte(u, ACK);
	} else
		answer_byte(u, NAK);
}

int FT_ListDevices(void *arg1, void *arg2, DWORD flags)
{
	DWORD index = (DWORD)(uintptr_t)arg1;

	if (flags & FT_LIST_NUMBER_ONLY) {
		*(DWORD *)arg1 = unit_count();
		return FT_OK;
	}
	if (!(flags & FT_LIST_BY_INDEX))
		return FT_INVALID_ARGS;
	if (index >= (DWORD)unit_count())
		return FT_DEVICE_NOT_FOUND;
	unit_name(index, flags, arg2);
	return FT_OK;
}

int FT_OpenEx(void *arg, DWORD flags, DWORD *handle)
{
	char name[32];
	int index;

	for (index = 0; index < unit_count(); index++) {
		unit_name(index, flags, name);
		if (strcmp(name, arg) == 0) {
			pthread_mutex_lock(&lock);
			if (units[index].open) {
				pthread_mutex_unlock(&lock);
				return FT_DEVICE_NOT_OPENED;
			}
			units[index].open = 1;
			units[index].rx_count = 0;
			*handle = index + 1;
			return done();
		}
	}
	return FT_DEVICE_NOT_FOUND;
}

#define UNIT_CALL(name, params, work) \
	int name params \
	{ \
		struct unit *u = unit_of(handle); \
		if (!u) \
			return FT_INVALID_HANDLE; \
		work; \
		return done(); \
	}

UNIT_CALL(FT_Close, (DWORD handle), u->open = 0)
UNIT_CALL(FT_SetBaudRate, (DWORD handle, DWORD baud), u->baud = baud)
UNIT_CALL(FT_Purge, (DWORD handle, DWORD mask), if (mask & FT_PURGE_RX) u->rx_count = 0)
UNIT_CALL(FT_SetTimeouts, (DWORD handle, DWORD read_ms, DWORD write_ms),
	u->read_timeout = read_ms; u->write_timeout = write_ms)
UNIT_CALL(FT_SetDtr, (DWORD handle), u->dtr = 1)
UNIT_CALL(FT_ClrDtr, (DWORD handle), u->dtr = 0)
UNIT_CALL(FT_SetRts, (DWORD handle), u->rts = 1)
UNIT_CALL(FT_ClrRts, (DWORD handle), u->rts = 0)
UNIT_CALL(FT_GetStatus, (DWORD handle, DWORD *rx, DWORD *tx, DWORD *events),
	*rx = u->rx_count; *tx = 0; *events = 0) /* the unit takes each write at once */
UNIT_CALL(FT_ResetDevice, (DWORD handle), )
UNIT_CALL(FT_Write, (DWORD handle, const unsigned char *buffer, DWORD length, DWORD *written),
	request(u, buffer, length); *written = length)
/* Nothing arrives but answers to writes, so waiting out the read timeout would bring no more. */
UNIT_CALL(FT_Read, (DWORD handle, unsigned char *buffer, DWORD length, DWORD *returned),
	*returned = length < u->rx_count ? length : u->rx_count;
	memcpy(buffer, u->rx, *returned);
	memmove(u->rx, u->rx + *returned, u->rx_count - *returned);
	u->rx_count -= *returned)
UNIT_CALL(FT_SetDataCharacteristics, (DWORD handle, unsigned char bits, unsigned char stop, unsigned char parity),
	u->word_length = bits; u->stop_bits = stop; u->parity = parity)
UNIT_CALL(FT_SetFlowControl, (DWORD handle, unsigned short flow, unsigned char xon, unsigned char xoff),
	u->flow = flow; u->xon = xon; u->xoff = xoff)
UNIT_CALL(FT_GetModemStatus, (DWORD handle, DWORD *status), *status = u->rts ? MODEM_STATUS_CTS : 0)
UNIT_CALL(FT_SetUSBParameters, (DWORD handle, DWORD in_size, DWORD out_size),
	u->in_transfer_size = in_size; u->out_transfer_size = out_size)
UNIT_CALL(FT_SetLatencyTimer, (DWORD handle, unsigned char timer), u->latency = timer)
