/*
 * Speaks a request and answer protocol with one F6100 over an FTDI link, where every answer has a
 * length known in advance. Open looks the device up by index and then opens it by serial number.
 * After that, every query goes through Request, which sends the command bytes and waits against a
 * single deadline for the whole reply. ReadOnlineConfig and WriteOnlineConfig move the entire
 * configuration block in one exchange; BinaryReader and BinaryWriter keep the same field order,
 * and ReadSocket, WriteSocket, ReadText and WriteText handle each socket's part. A failed exchange
 * comes back from Request as null, and the public methods turn that into false or 0.
 */
using System;
using System.IO;
using System.Text;
using System.Threading;
using Seldevio.FTDI232;



namespace Seldevio.Calbevio.F5E
{
	/// <summary>
	/// Talks to one F6100 through its FTDI chip. Each request is one command byte, with the
	/// configuration block after it for a write; each answer has a fixed size. Integers travel
	/// little-endian, an Int32 as 4 bytes and a bool or byte as 1.
	/// </summary>
	public class Driver
	{

		/// <summary>
		/// The member's value is the speed in bits per second. Open casts it to the FTDI library's
		/// own baud enum, and the cast carries the number 115200 across.
		/// </summary>
		public enum BAUD_RATE
		{
			BR_115200 = 115200
		}

		/// <summary>
		/// Each command is a single ASCII letter with a fixed answer size. F, H and S get 4 bytes,
		/// P and M get 1 byte, R gets 1 + CONFIG_SIZE bytes, and W gets 1 byte, which must be ACK.
		/// </summary>
		const byte CMD_FW_VERSION = (byte)'F';
		const byte CMD_HW_VERSION = (byte)'H';
		const byte CMD_SERIAL = (byte)'S';
		const byte CMD_IS_POINT_TESTER = (byte)'P';
		const byte CMD_H2O_CODE = (byte)'M';
		const byte CMD_READ_CONFIG = (byte)'R';
		const byte CMD_WRITE_CONFIG = (byte)'W';
		/// <summary>
		/// WriteOnlineConfig counts only this byte as success. Any other one-byte reply makes it
		/// return false.
		/// </summary>
		const byte ACK = 0x06;
		// The configuration block: 39 bytes of general settings, 40 for each socket and 33 for
		// the internal limits and alarm options.
		const int CONFIG_SIZE = 152;
		// Socket names and units are zero-padded ASCII fields of their TextBoxes' MaxLength.
		const int NAME_SIZE = 10;
		const int UNITS_SIZE = 5;
		/// <summary>
		/// Covers the whole answer and is measured from when the request is sent. It is not
		/// restarted each time bytes arrive.
		/// </summary>
		const int TIMEOUT_MS = 1000;

		/// <summary>
		/// Open sets up this handle and Close releases it. Every request this class sends goes
		/// through it.
		/// </summary>
		FTDI232Driver ftdi = new FTDI232Driver();

		/// <summary>
		/// Reads the library's static device count, so it works before Open is called.
		/// </summary>
		public UInt32 NumDevices
		{
			get { return FTDI232Driver.NumDevices; }
		}

		/// <summary>
		/// Opens the device at the index by its serial number.
		/// </summary>
		public bool Open(int index, BAUD_RATE baudRate)
		{
			string serial;
			// Looks up the serial number of the device at this position first, so the open below
			// names the device by serial rather than by index.
			FTDI232Driver.DeviceInfo((UInt32)index, out serial, FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER);
			// The && short-circuits, so the baud rate is set only after a successful open. A
			// failure at either step returns false.
			return ftdi.Open(serial, FTDI232Driver.DEVICE_INFO.SERIAL_NUMBER)
				&& ftdi.SetBaudRate((FTDI232Driver.BAUD_RATE)baudRate);
		}

		public void Close()
		{
			// Releases the FTDI handle that Open set up.
			ftdi.Close();
		}

		/// <summary>
		/// Firmware version in hundredths (120 is 1.20), or 0 when the unit does not answer.
		/// </summary>
		public int ReadFWVersion()
		{
			return RequestInt32(CMD_FW_VERSION);
		}

		public int ReadHWVersion()
		{
			// Same 4-byte exchange as the firmware version. It also gives 0 when the unit does not
			// answer.
			return RequestInt32(CMD_HW_VERSION);
		}

		public int GetSerial()
		{
			// Returns 0 when there is no answer, which cannot be told apart from a serial of 0.
			return RequestInt32(CMD_SERIAL);
		}

		public bool GetIsPointTester()
		{
			// Any nonzero byte means true. No answer gives false, just like an explicit 0.
			byte[] answer = Request(new byte[] { CMD_IS_POINT_TESTER }, 1);
			return answer != null && answer[0] != 0;
		}

		public byte GetH2OCode()
		{
			// A silent unit yields 0 here too.
			byte[] answer = Request(new byte[] { CMD_H2O_CODE }, 1);
			return answer == null ? (byte)0 : answer[0];
		}

		/// <summary>
		/// False when the unit does not answer in time. True with configured false when the unit
		/// holds no configuration; the other arguments are then left as they were.
		/// </summary>
		public bool ReadOnlineConfig(
			ref bool configured,
			ref Int32 standard,
			ref Int32 debounce,
			ref bool dewpointShowAtPressure,
			ref bool piezoOnNOTOK,
			ref Int32 lcdTimeoutMins,
			ref Int32 externalConnectDelay,
			ref Int32 logReadingDelay,
			ref Int32 logReminderInterval,
			ref Int32 startTime,
			ref Int32 endTime,
			ref bool useWorkingHoursForExt,
			ref bool useWorkingHoursForReminder,
			ref bool oilAlarmOnError,
			ref bool alarmOnError,
			ref bool showH2ODewpoint,
			ref bool socket1Enabled,
			ref string socket1Name,
			ref string socket1Units,
			ref Int32 sensor1At20mA,
			ref Int32 sensor1At4mA,
			ref Int32 socket1DecimalPlaces,
			ref bool socket1UseUpperLimit,
			ref Int32 socket1UpperLimit,
			ref bool socket1UseLowerLimit,
			ref Int32 socket1LowerLimit,
			ref bool socket1SoundBuzzer,
			ref bool socket1SoundAlarm,
			ref bool socket2Enabled,
			ref string socket2Name,
			ref string socket2Units,
			ref Int32 sensor2At20mA,
			ref Int32 sensor2At4mA,
			ref Int32 socket2DecimalPlaces,
			ref bool socket2UseUpperLimit,
			ref Int32 socket2UpperLimit,
			ref bool socket2UseLowerLimit,
			ref Int32 socket2LowerLimit,
			ref bool socket2SoundBuzzer,
			ref bool socket2SoundAlarm,
			ref Int32 COMax,
			ref Int32 CO2Max,
			ref Int32 O2Max,
			ref Int32 O2Min,
			ref Int32 H2OMax,
			ref Int32 DewMax,
			ref Int32 DewMin,
			ref byte alarmOptionsFlags,
			ref Int32 underPressureSeconds)
		{
			// The answer is a one-byte configured flag followed by the 152-byte block. Request
			// waits for all 153 bytes even from an unconfigured unit, so a shorter reply runs into
			// the timeout and becomes false.
			byte[] answer = Request(new byte[] { CMD_READ_CONFIG }, 1 + CONFIG_SIZE);
			if (answer == null)
				return false;

			// BinaryReader reads little-endian from the front of the answer. Each call below
			// consumes the next field, so the order of the reads is the layout.
			BinaryReader r = new BinaryReader(new MemoryStream(answer));
			configured = r.ReadBoolean();
			// Returns before any field is read, so every ref argument keeps the caller's value.
			// The remaining 152 bytes are received but ignored.
			if (configured == false)
				return true;

			// The block's order is WriteOnlineConfig's argument order.
			standard = r.ReadInt32();
			piezoOnNOTOK = r.ReadBoolean();
			debounce = r.ReadInt32();
			dewpointShowAtPressure = r.ReadBoolean();
			lcdTimeoutMins = r.ReadInt32();
			externalConnectDelay = r.ReadInt32();
			logReadingDelay = r.ReadInt32();
			logReminderInterval = r.ReadInt32();
			startTime = r.ReadInt32();
			endTime = r.ReadInt32();
			useWorkingHoursForExt = r.ReadBoolean();
			useWorkingHoursForReminder = r.ReadBoolean();
			oilAlarmOnError = r.ReadBoolean();
			alarmOnError = r.ReadBoolean();
			showH2ODewpoint = r.ReadBoolean();
			// Each ReadSocket call consumes 40 bytes. That is 1 enabled flag, a 10-byte name,
			// 5-byte units, three Int32s, and then the limit flags and values.
			ReadSocket(r, ref socket1Enabled, ref socket1Name, ref socket1Units, ref sensor1At20mA, ref sensor1At4mA,
				ref socket1DecimalPlaces, ref socket1UseUpperLimit, ref socket1UpperLimit, ref socket1UseLowerLimit,
				ref socket1LowerLimit, ref socket1SoundBuzzer, ref socket1SoundAlarm);
			ReadSocket(r, ref socket2Enabled, ref socket2Name, ref socket2Units, ref sensor2At20mA, ref sensor2At4mA,
				ref socket2DecimalPlaces, ref socket2UseUpperLimit, ref socket2UpperLimit, ref socket2UseLowerLimit,
				ref socket2LowerLimit, ref socket2SoundBuzzer, ref socket2SoundAlarm);
			// Start of the 33-byte tail: seven Int32 limits, one flags byte and one Int32.
			COMax = r.ReadInt32();
			CO2Max = r.ReadInt32();
			O2Max = r.ReadInt32();
			O2Min = r.ReadInt32();
			H2OMax = r.ReadInt32();
			DewMax = r.ReadInt32();
			DewMin = r.ReadInt32();
			// A single raw byte that is passed through uninterpreted. Its bit meanings belong to
			// the caller.
			alarmOptionsFlags = r.ReadByte();
			underPressureSeconds = r.ReadInt32();
			return true;
		}

		/// <summary>
		/// Sends the whole configuration block; true when the unit acknowledges it.
		/// </summary>
		public bool WriteOnlineConfig(
			Int32 standard,
			bool piezoOnNOTOK,
			Int32 debounce,
			bool dewpointShowAtPressure,
			Int32 lcdTimeoutMins,
			Int32 externalConnectDelay,
			Int32 logReadingDelay,
			Int32 logReminderInterval,
			Int32 startTime,
			Int32 endTime,
			bool useWorkingHoursForExt,
			bool useWorkingHoursForReminder,
			bool oilAlarmOnError,
			bool alarmOnError,
			bool showH2ODewpoint,
			bool socket1Enabled,
			string socket1Name,
			string socket1Units,
			Int32 sensor1At20mA,
			Int32 sensor1At4mA,
			Int32 socket1DecimalPlaces,
			bool socket1UseUpperLimit,
			Int32 socket1UpperLimit,
			bool socket1UseLowerLimit,
			Int32 socket1LowerLimit,
			bool socket1SoundBuzzer,
			bool socket1SoundAlarm,
			bool socket2Enabled,
			string socket2Name,
			string socket2Units,
			Int32 sensor2At20mA,
			Int32 sensor2At4mA,
			Int32 socket2DecimalPlaces,
			bool socket2UseUpperLimit,
			Int32 socket2UpperLimit,
			bool socket2UseLowerLimit,
			Int32 socket2LowerLimit,
			bool socket2SoundBuzzer,
			bool socket2SoundAlarm,
			Int32 COMax,
			Int32 CO2Max,
			Int32 O2Max,
			Int32 O2Min,
			Int32 H2OMax,
			Int32 DewMax,
			Int32 DewMin,
			byte alarmOptionsFlags,
			Int32 underPressureSeconds)
		{
			// The command byte and the block are built into one buffer, so all 153 bytes go out in
			// a single WriteBytes call.
			MemoryStream block = new MemoryStream();
			BinaryWriter w = new BinaryWriter(block);
			// CMD_WRITE_CONFIG is a byte constant, so this picks the Write(byte) overload and
			// emits exactly one byte.
			w.Write(CMD_WRITE_CONFIG);
			w.Write(standard);
			w.Write(piezoOnNOTOK);
			w.Write(debounce);
			w.Write(dewpointShowAtPressure);
			w.Write(lcdTimeoutMins);
			w.Write(externalConnectDelay);
			w.Write(logReadingDelay);
			w.Write(logReminderInterval);
			w.Write(startTime);
			w.Write(endTime);
			w.Write(useWorkingHoursForExt);
			w.Write(useWorkingHoursForReminder);
			w.Write(oilAlarmOnError);
			w.Write(alarmOnError);
			w.Write(showH2ODewpoint);
			// Each socket adds 40 bytes. Together with the 39 general bytes above and the 33
			// written after, that makes CONFIG_SIZE.
			WriteSocket(w, socket1Enabled, socket1Name, socket1Units, sensor1At20mA, sensor1At4mA, socket1DecimalPlaces,
				socket1UseUpperLimit, socket1UpperLimit, socket1UseLowerLimit, socket1LowerLimit, socket1SoundBuzzer, socket1SoundAlarm);
			WriteSocket(w, socket2Enabled, socket2Name, socket2Units, sensor2At20mA, sensor2At4mA, socket2DecimalPlaces,
				socket2UseUpperLimit, socket2UpperLimit, socket2UseLowerLimit, socket2LowerLimit, socket2SoundBuzzer, socket2SoundAlarm);
			w.Write(COMax);
			w.Write(CO2Max);
			w.Write(O2Max);
			w.Write(O2Min);
			w.Write(H2OMax);
			w.Write(DewMax);
			w.Write(DewMin);
			w.Write(alarmOptionsFlags);
			w.Write(underPressureSeconds);

			// A one-byte reply; timeouts and non-ACK bytes both give false.
			byte[] answer = Request(block.ToArray(), 1);
			return answer != null && answer[0] == ACK;
		}

		/// <summary>
		/// Must mirror ReadSocket field for field. One added or reordered field would shift every
		/// later value on the read side.
		/// </summary>
		static void WriteSocket(BinaryWriter w, bool enabled, string name, string units, Int32 at20mA, Int32 at4mA,
			Int32 decimalPlaces, bool useUpperLimit, Int32 upperLimit, bool useLowerLimit, Int32 lowerLimit,
			bool soundBuzzer, bool soundAlarm)
		{
			w.Write(enabled);
			WriteText(w, name, NAME_SIZE);
			WriteText(w, units, UNITS_SIZE);
			w.Write(at20mA);
			w.Write(at4mA);
			w.Write(decimalPlaces);
			w.Write(useUpperLimit);
			w.Write(upperLimit);
			w.Write(useLowerLimit);
			w.Write(lowerLimit);
			w.Write(soundBuzzer);
			w.Write(soundAlarm);
		}

		/// <summary>
		/// Reads back exactly the 40 bytes that WriteSocket lays down, in the same order.
		/// </summary>
		static void ReadSocket(BinaryReader r, ref bool enabled, ref string name, ref string units, ref Int32 at20mA,
			ref Int32 at4mA, ref Int32 decimalPlaces, ref bool useUpperLimit, ref Int32 upperLimit,
			ref bool useLowerLimit, ref Int32 lowerLimit, ref bool soundBuzzer, ref bool soundAlarm)
		{
			enabled = r.ReadBoolean();
			name = ReadText(r, NAME_SIZE);
			units = ReadText(r, UNITS_SIZE);
			at20mA = r.ReadInt32();
			at4mA = r.ReadInt32();
			decimalPlaces = r.ReadInt32();
			useUpperLimit = r.ReadBoolean();
			upperLimit = r.ReadInt32();
			useLowerLimit = r.ReadBoolean();
			lowerLimit = r.ReadInt32();
			soundBuzzer = r.ReadBoolean();
			soundAlarm = r.ReadBoolean();
		}

		/// <summary>
		/// Writes the text as a zero-padded ASCII field of the given size; longer text is cut.
		/// </summary>
		static void WriteText(BinaryWriter w, string text, int size)
		{
			// New arrays start zeroed, so unused bytes become the padding. For example, "Pressure"
			// in a 10-byte field gives 8 text bytes and 2 zeros.
			byte[] field = new byte[size];
			// Null is written as an empty string, which gives an all-zero field. Encoding.ASCII
			// turns characters outside ASCII into '?'.
			byte[] ascii = Encoding.ASCII.GetBytes(text ?? "");
			// Copies at most size bytes. For example, "l/min" fills the 5-byte units field
			// exactly, with no trailing zero.
			Array.Copy(ascii, field, Math.Min(ascii.Length, size));
			w.Write(field);
		}

		static string ReadText(BinaryReader r, int size)
		{
			// Removes only the trailing zero padding. A field filled completely, like "l/min",
			// comes back whole.
			return Encoding.ASCII.GetString(r.ReadBytes(size)).TrimEnd('\0');
		}

		int RequestInt32(byte command)
		{
			// Decodes the 4 reply bytes as an Int32. A null answer becomes 0.
			byte[] answer = Request(new byte[] { command }, 4);
			return answer == null ? 0 : BitConverter.ToInt32(answer, 0);
		}

		/// <summary>
		/// Sends one request and gathers an answer of the given size. Null when the request
		/// cannot be sent or the answer is not complete within the timeout.
		/// </summary>
		byte[] Request(byte[] request, int answerSize)
		{
			// If the send fails, this returns at once without waiting out the timeout.
			if (!ftdi.WriteBytes(request))
				return null;

			byte[] answer = new byte[answerSize];
			int received = 0;
			DateTime deadline = DateTime.Now.AddMilliseconds(TIMEOUT_MS);
			while (received < answerSize)
			{
				// The chunk is sized to the bytes still missing, so a read never takes more than
				// this answer needs.
				byte[] chunk = new byte[answerSize - received];
				UInt32 count = ftdi.ReadBytes(ref chunk);
				// Places the bytes just received after the ones already gathered. For a 153-byte
				// answer arriving as 100 then 53 bytes, the second chunk lands at offset 100.
				Array.Copy(chunk, 0, answer, received, count);
				received += (int)count;
				// The deadline is checked only after an empty read. A unit that keeps sending a
				// few bytes at a time can stretch the wait past TIMEOUT_MS.
				if (count == 0)
				{
					if (DateTime.Now > deadline)
						return null;
					// Pauses briefly between empty reads so the loop does not spin.
					Thread.Sleep(10);
				}
			}
			return answer;
		}
	}
}
