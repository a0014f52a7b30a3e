/*
 * Reads the online configuration of a USB-attached F6100 into the form's controls and writes
 * edited values back. Read_Click and Write_Click each open the device and query its firmware
 * version. Each then moves the settings through a single Driver.ReadOnlineConfig or
 * Driver.WriteOnlineConfig call, converting between the device's integer encodings (minutes,
 * seconds, tenths, power-of-ten socket scaling) and the decimals and list selections shown on
 * screen. The opened field is shared state: OpenDevice sets it, CloseDevice clears it, and both
 * click handlers end with CloseDevice once they get past their checks. The remaining handlers keep
 * control enablement and numeric ranges consistent with the chosen standard, the H2O display mode
 * and the socket settings. Several of them fire as a side effect of Read_Click assigning control
 * values, so the order of those assignments matters.
 */
using System;
using System.Windows.Forms;
using Seldevio.Calbevio.F5E;



namespace Calbevio.F5E
{
	public partial class MainForm : Form
	{

		const int NAK = 0x15;
		/// <summary>
		/// Single driver instance, created once in the constructor and reused for every open and
		/// close cycle.
		/// </summary>
		Driver driver;
		/// <summary>
		/// True only between a successful Driver.Open in OpenDevice and the next CloseDevice.
		/// CloseDevice checks it, so calling it when nothing is open does nothing.
		/// </summary>
		bool opened;
		/// <summary>
		/// Holds the code returned by Driver.GetH2OCode when firmware is above 1.03, otherwise
		/// zero. It is refreshed on every read and write.
		/// </summary>
		byte H2OCode;

		public MainForm()
		{
			H2OCode = 0;
			opened = false;
			InitializeComponent();
			// Runs after InitializeComponent so the limit boxes already exist. It applies
			// enablement and preset values for whatever standard the combo box starts with.
			SetInternalDefaults();
			driver = new Driver();
			// Appends the assembly product version to the designer title, giving e.g. "F6100
			// Online Config - Ver (x.y.z.w)".
			Text = Text + " - Ver (" + Application.ProductVersion + ")";
		}

		
		/// <summary>
		/// Every local starts at a default because each is passed by ref to ReadOnlineConfig, which
		/// fills them in.
		/// </summary>
		void Read_Click(object sender, EventArgs e)
		{

			bool ok = false;
			int v, v1, v2;
			bool configured = false;
			Int32 standard = 0;
			bool piezoOnNOTOK = false;
			Int32 debounce = 0;
			bool dewpointShowAtPressure = false;
			Int32 externalConnectDelay = 0, lcdTimeoutMins = 0, logReadingDelay = 0, logReminderInterval = 0;
			Int32 startTime = 0, endTime = 0;
			bool useWorkingHoursForExt = false, useWorkingHoursForReminder = false;
			bool oilAlarmOnError = false, alarmOnError = false;
			bool showH2ODewpoint = false;
			bool socket1Enabled = false;
			string socket1Name = null, socket1Units = null;
			Int32 socket1DecimalPlaces = 0, socket1UpperLimit = 0, socket1LowerLimit = 0, sensor1At4mA = 0, sensor1At20mA = 0;
			bool socket1UseUpperLimit = false, socket1UseLowerLimit = false;
			bool socket1SoundBuzzer = false, socket1SoundAlarm = false;
			bool socket2Enabled = false;
			string socket2Name = null, socket2Units = null;
			Int32 socket2DecimalPlaces = 0, socket2UpperLimit = 0, socket2LowerLimit = 0, sensor2At4mA = 0, sensor2At20mA = 0;
			bool socket2UseUpperLimit = false, socket2UseLowerLimit = false;
			bool socket2SoundBuzzer = false, socket2SoundAlarm = false;
			Int32 COMax = 0, CO2Max = 0, O2Max = 0, O2Min = 0, H2OMax = 0, DewMax = 0, DewMin = 0;
			byte alarmOptionsFlags = 0;
			Int32 underPressureSeconds = 0;
			int fwVer;

			float ffwVer;

			// Cancelling skips all device access but still reaches CloseDevice, which does nothing
			// when no session is open.
			if (MessageBox.Show("Ensure your F6100 is connected via USB and is turned ON", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) == DialogResult.OK)
			{

				if (OpenDevice())
				{
					// Lets the form repaint after the message box closes, before the blocking
					// driver calls.
					Application.DoEvents();

					// Display Firmware version
					fwVer = driver.ReadFWVersion();
					// Firmware reports its version in hundredths, so 118 gives ffwVer 1.18. The
					// label is built from integer parts with v2 padded to two digits, so 105 shows
					// as 1.05 rather than 1.5.
					ffwVer = fwVer;
					ffwVer = ffwVer / 100;
					v1 = fwVer / 100;
					v2 = fwVer % 100;
					lblFWVer.Text = v1.ToString() + "." +  v2.ToString("00");


					// Display Hardware version
					v = driver.ReadHWVersion();
					v1 = v / 100;
					v2 = v % 100;
					lblHWVer.Text = v1.ToString() + "." + v2.ToString("00");
					
					// Display Device Serial Number
					v = driver.GetSerial();
					// Serial number is zero-padded to five digits: 42 shows as 00042.
					lblSerial.Text = v.ToString("00000");
					
					// Firmware above 1.03 (e.g. 104, i.e. 1.04) has its H2O code read from the
					// device. Version 1.03 and older store zero.
					if (ffwVer > 1.03f)
					{
						if (ffwVer < 1.18f && driver.GetIsPointTester() == false)
						{
							H2OCode = driver.GetH2OCode(); 
						}
						else {
							H2OCode = driver.GetH2OCode(); 
						}
							
					}
					else
					{
						H2OCode = 0;
					}

					// Re-applies the current standard's enablement and presets before reading. The
					// limit values are overwritten further down once the configuration arrives.
					SetInternalDefaults();


					// A false result is reported as a timeout. A true result with configured false
					// means the device answered but holds no configuration.
					ok = driver.ReadOnlineConfig(
						ref configured,
						ref standard,
						ref debounce,
						ref dewpointShowAtPressure,
						ref piezoOnNOTOK,
						ref lcdTimeoutMins,
						ref externalConnectDelay,
						ref logReadingDelay,
						ref logReminderInterval,
						ref startTime,
						ref endTime,
						ref useWorkingHoursForExt,
						ref useWorkingHoursForReminder,
						ref oilAlarmOnError,
						ref alarmOnError,
						ref showH2ODewpoint,
						ref socket1Enabled,
						ref socket1Name,
						ref socket1Units,
						ref sensor1At20mA,
						ref sensor1At4mA,
						ref socket1DecimalPlaces,
						ref socket1UseUpperLimit,
						ref socket1UpperLimit,
						ref socket1UseLowerLimit,
						ref socket1LowerLimit,
						ref socket1SoundBuzzer,
						ref socket1SoundAlarm,
						ref socket2Enabled,
						ref socket2Name,
						ref socket2Units,
						ref sensor2At20mA,
						ref sensor2At4mA,
						ref socket2DecimalPlaces,
						ref socket2UseUpperLimit,
						ref socket2UpperLimit,
						ref socket2UseLowerLimit,
						ref socket2LowerLimit,
						ref socket2SoundBuzzer,
						ref socket2SoundAlarm,
						ref COMax, 
						ref CO2Max, 
						ref O2Max, 
						ref O2Min, 
						ref H2OMax, 
						ref DewMax, 
						ref DewMin, 
						ref alarmOptionsFlags, 
						ref underPressureSeconds);

					if (ok)
					{
						if (configured == false)
						{
							// No controls change in this case, so the form keeps whatever it
							// showed before.
							MessageBox.Show("This F6100 has not yet been configured");
						}
						else
						{
							// Assigning SelectedIndex raises SelectedIndexChanged, which runs
							// SetInternalDefaults and loads that standard's preset limits. The
							// device's own limits assigned further down then overwrite them, so
							// this line must stay before those assignments.
							cbStandardLimits.SelectedIndex = standard;
							cbSoundBuzzerIfMainsFails.Checked = piezoOnNOTOK;
							nudAlarmHoldoff.Value = debounce;
							chkDewpointShowAtPressure.Checked = dewpointShowAtPressure;
							// Zero means dimming is off, and the spin box is reset to 1 because
							// its Minimum is 1. Otherwise the device holds the minute count times
							// 60 (see Write_Click), so 300 shows as 5 minutes.
							if (lcdTimeoutMins == 0) {
								cbDimBacklight.Checked = false;
								nudDimTimeout.Value = 1;
							}
							else {
								cbDimBacklight.Checked = true;
								nudDimTimeout.Value = lcdTimeoutMins / 60;
							}
							// Uses the same times-60 encoding as the dim timeout. Integer division
							// drops any remainder, so 90 shows as 1.
							nudCommissionDelay.Value = externalConnectDelay / 60;
							// The device value is in minutes and must equal one of the five list
							// entries. Any other value leaves the current selection unchanged.
							switch (logReadingDelay)
							{
								case 60:
									cbMinutesPerReading.SelectedIndex = 0;
									break;
								case 30:
									cbMinutesPerReading.SelectedIndex = 1;
									break;
								case 15:
									cbMinutesPerReading.SelectedIndex = 2;
									break;
								case 5:
									cbMinutesPerReading.SelectedIndex = 3;
									break;
								case 2:
									cbMinutesPerReading.SelectedIndex = 4;
									break;
							}
							// Reminder interval in minutes: 129600 = 90 days, 43200 = 30 days,
							// 10080 = 7 days, 1440 = 1 day and 60 = 1 hour. Unlisted values leave
							// the selection as it was.
							switch (logReminderInterval)
							{
								case 0:
									cbMinsPerReminder.SelectedIndex = 0;
									break;
								case 129600:
									cbMinsPerReminder.SelectedIndex = 1;
									break;
								case 43200:
									cbMinsPerReminder.SelectedIndex = 2;
									break;
								case 10080:
									cbMinsPerReminder.SelectedIndex = 3;
									break;
								case 1440:
									cbMinsPerReminder.SelectedIndex = 4;
									break;
								case 60:
									cbMinsPerReminder.SelectedIndex = 5;
									break;
							}
							// Times travel as minutes after midnight: 540 gives 09:00 and 1050
							// gives 17:30. Only the time of day matters, because Write_Click reads
							// back just Hour and Minute.
							dtpStartTime.Value = new DateTime(2000, 1, 1, startTime / 60, startTime % 60, 0);
							dtpEndTime.Value = new DateTime(2000, 1, 1, endTime / 60, endTime % 60, 0);

							// A true flag selects index 0 and false selects index 1. Write_Click
							// maps the indices back the same way, so both places must change
							// together.
							if (useWorkingHoursForExt)
							{
								cbWhenToAlarm.SelectedIndex = 0;
							}
							else
							{
								cbWhenToAlarm.SelectedIndex = 1;
							}
							
							// Same index mapping as the alarm setting above, mirrored in
							// Write_Click.
							if (useWorkingHoursForReminder)
							{
								cbWhenToRemind.SelectedIndex = 0;
							}
							else
							{
								cbWhenToRemind.SelectedIndex = 1;
							}
							
							cbBeepOnError.Checked = oilAlarmOnError;
							cbAlarmOnError.Checked = alarmOnError;
				
							// When the checked radio changes, rbShowH2OAsMGPERM3_CheckedChanged
							// fires, updating the at-pressure checkbox and the limit box
							// enablement.
							if (showH2ODewpoint)
							{
								rbShowH2OAsDewpoint.Checked = true;	// Hygrometer is displayed as Dewpoint - datasheet
							}
							else
							{
								rbShowH2OAsMGPERM3.Checked = true;	// Hygrometer is displayed as Water content - (DPM / PPM)
							}
							
							// When the checked state changes, CheckedChanged runs
							// UpdateAlarmLimitBoxes, which enables or disables this socket's
							// fields.
							cbSkt1Enabled.Checked = socket1Enabled;
							tbSkt1Name.Text = socket1Name;
							tbSkt1Units.Text = socket1Units;
							// Must be set before the readings below. Its ValueChanged handler
							// applies DecimalPlaces and the matching range to the four value
							// boxes, and assigning a value outside the current range would throw.
							nudSkt1NumDecimals.Value = socket1DecimalPlaces;
							cbSkt1UseUpperLimit.Checked = socket1UseUpperLimit;
							cbSkt1UseLowerLimit.Checked = socket1UseLowerLimit;
							
							// Socket values are stored as integers scaled by ten to the number of
							// decimals. With 2 decimals a stored 1234 shows as 12.34.
							if (socket1DecimalPlaces == 0)
							{
								nudReading1At20mA.Value = sensor1At20mA;
								nudReading1At4mA.Value = sensor1At4mA;
								nudSkt1UpperLimit.Value = socket1UpperLimit;
								nudSkt1LowerLimit.Value = socket1LowerLimit;
							}
							else
							{
								// The spin box assignment above would already have thrown for a
								// count outside 0–3, so only 1, 2 or 3 reach this switch.
								decimal scale = 0.0m;
								switch (socket1DecimalPlaces)
								{
										case 0:
											scale = 0.0m;
											break;
										case 1:
											scale = 10.0m;
											break;
										case 2:
											scale = 100.0m;
											break;
										case 3:
											scale = 1000.0m;
											break;
								}
								// Decimal division is exact: with 1 decimal, a stored -505 shows
								// as -50.5.
								nudReading1At20mA.Value = sensor1At20mA / scale;
								nudReading1At4mA.Value = sensor1At4mA / scale;
								nudSkt1UpperLimit.Value = socket1UpperLimit / scale;
								nudSkt1LowerLimit.Value = socket1LowerLimit / scale;
							}
							
							cbSkt1SoundBuzzer.Checked = socket1SoundBuzzer;
							cbSkt1SoundAlarm.Checked = socket1SoundAlarm;

							// Socket 2 repeats the socket 1 steps in the same order and for the
							// same reasons, including setting decimals before values.
							cbSkt2Enabled.Checked = socket2Enabled;
							tbSkt2Name.Text = socket2Name;
							tbSkt2Units.Text = socket2Units;
							nudSkt2NumDecimals.Value = socket2DecimalPlaces;
							cbSkt2UseUpperLimit.Checked = socket2UseUpperLimit;
							cbSkt2UseLowerLimit.Checked = socket2UseLowerLimit;
							if (socket2DecimalPlaces == 0)
							{
								nudReading2At20mA.Value = sensor2At20mA;
								nudReading2At4mA.Value = sensor2At4mA;
								nudSkt2UpperLimit.Value = socket2UpperLimit;
								nudSkt2LowerLimit.Value = socket2LowerLimit;
							}
							else
							{
								decimal scale = 0.0m;
								switch (socket2DecimalPlaces)
								{
										case 0:
											scale = 0.0m;
											break;
										case 1:
											scale = 10.0m;
											break;
										case 2:
											scale = 100.0m;
											break;
										case 3:
											scale = 1000.0m;
											break;
								}
								nudReading2At20mA.Value = sensor2At20mA / scale;
								nudReading2At4mA.Value = sensor2At4mA / scale;
								nudSkt2UpperLimit.Value = socket2UpperLimit / scale;
								nudSkt2LowerLimit.Value = socket2LowerLimit / scale;
							}
							cbSkt2SoundBuzzer.Checked = socket2SoundBuzzer;
							cbSkt2SoundAlarm.Checked = socket2SoundAlarm;

							// Internal limits are stored in tenths, except CO2 which is whole ppm.
							// A stored 50 shows as 5.0 ppm CO, and -100 shows as -10.0 °C
							// dewpoint.
							nudCOMax.Value = ((decimal)COMax / 10);
							nudCO2Max.Value = CO2Max;
							nudO2Max.Value = ((decimal)O2Max / 10);
							nudO2Min.Value = ((decimal)O2Min / 10);
							nudH2OMax.Value = ((decimal)H2OMax / 10);
							nudDewMax.Value = ((decimal)DewMax / 10);
							nudDewMin.Value = ((decimal)DewMin / 10);

							// Invert Ext alarms and invert Gas alarms are stored one bit per setting	
							if ((alarmOptionsFlags & 1) > 0)
								cbInvertExtAlarm.Checked = true;
							else
								cbInvertExtAlarm.Checked = false;

							// Bit 0 (value 1) is the external alarm inversion and bit 1 (value 2)
							// is the gas alarm inversion. A flags byte of 3 checks both boxes.
							if ((alarmOptionsFlags & 2) > 0)
								cbInvertGasAlarm.Checked = true;
							else
								cbInvertGasAlarm.Checked = false;
							
							// Alarm requires this pressure value to persist for the given number of seconds
							nudUnderPressureSeconds.Value = underPressureSeconds;
							
							MessageBox.Show("F6100 Online Configuration read successfully");

						}
					}

					else
					{
						MessageBox.Show("Timed out waiting for response from F6100");
					}
				}

			}

			// Reached on every path: cancel, failed open, timeout, unconfigured device and
			// success.
			CloseDevice();

		}

		/// <summary>
		/// Gathers every setting from the controls, converts each to the device encoding that
		/// Read_Click decodes, and sends them all in one WriteOnlineConfig call.
		/// </summary>
		void Write_Click(object sender, EventArgs e)
		{

			int standard;
			bool piezoOnNOTOK;
			Int32 debounce;
			bool dewpointShowAtPressure;
			Int32 externalConnectDelay, lcdTimeoutMins, logReadingDelay, logReminderInterval;
			Int32 startTime, endTime;
			bool useWorkingHoursForExt, useWorkingHoursForReminder;
			bool oilAlarmOnError, alarmOnError;
			bool showH2ODewpoint;
			bool socket1Enabled;
			string socket1Name, socket1Units;
			Int32 socket1DecimalPlaces, socket1UpperLimit, socket1LowerLimit, sensor1At4mA, sensor1At20mA;
			bool socket1UseUpperLimit, socket1UseLowerLimit;
			bool socket1SoundBuzzer, socket1SoundAlarm;
			bool socket2Enabled;
			string socket2Name, socket2Units;
			Int32 socket2DecimalPlaces, socket2UpperLimit, socket2LowerLimit, sensor2At4mA, sensor2At20mA;
			bool socket2UseUpperLimit, socket2UseLowerLimit;
			bool socket2SoundBuzzer, socket2SoundAlarm;
			Int32 COMax, CO2Max, O2Max, O2Min, H2OMax, DewMax, DewMin;
			byte alarmOptionsFlags;
			Int32 underPressureSeconds;
			int fwVer;

			float ffwVer;

			// F6100 firmware older than 1.20 does not support alarmOptionsFlags 
			alarmOptionsFlags = 0;

			// Invert Ext alarms and invert Gas alarms are stored one bit per setting		
			if (cbInvertExtAlarm.Checked == true)
				alarmOptionsFlags++;
			// Both boxes checked gives 1 + 2 = 3, matching the bits Read_Click tests.
			if (cbInvertGasAlarm.Checked == true)
				alarmOptionsFlags += 2;

			underPressureSeconds = (int)nudUnderPressureSeconds.Value;

			// This check runs before the USB prompt, so a failure returns without touching the
			// device. Equal values are rejected as well.
			if (nudO2Min.Value >= nudO2Max.Value)
			{
				MessageBox.Show("O2 Minimum limit must be lower than O2 Maximum limit", "Warning", MessageBoxButtons.OK, MessageBoxIcon.Error);
				return;
			}
			


			if (MessageBox.Show("Ensure your F6100 is connected via USB and is turned ON", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) == DialogResult.OK)
			{

				// The return value is ignored; the opened field it sets carries the same answer.
				OpenDevice();
				if (opened)
				{
					// Process events so it looks like something is happening!
					Application.DoEvents();

					// Read the Firmware version
					fwVer = driver.ReadFWVersion();
					ffwVer = fwVer;
					ffwVer = ffwVer / 100;
					// Same firmware rule as Read_Click: above 1.03 the H2O code is read, otherwise
					// it is zero. The version labels are not updated here.
					if (ffwVer > 1.03f)
					{
						if (ffwVer < 1.18f && driver.GetIsPointTester() == false)
						{
							H2OCode = driver.GetH2OCode(); 
						}
						else {
							H2OCode = driver.GetH2OCode(); 
						}
							
					}
					else
					{
						H2OCode = 0;
					}

					// Send the data
					standard = cbStandardLimits.SelectedIndex;
				
					piezoOnNOTOK = cbSoundBuzzerIfMainsFails.Checked;
					
					debounce = (Int32)nudAlarmHoldoff.Value;

					// Minutes are converted to device units, so 5 becomes 300. Unchecked sends 0,
					// which Read_Click shows as dimming off.
					if (cbDimBacklight.Checked)
						lcdTimeoutMins = (Int32)nudDimTimeout.Value * 60;
					else
						lcdTimeoutMins = 0;
					externalConnectDelay = (Int32)nudCommissionDelay.Value * 60;
					// Parses the combo box text, not its index, so a typed number outside the list
					// is sent as entered. Non-numeric text makes int.Parse throw.
					logReadingDelay = int.Parse(cbMinutesPerReading.Text);
					// Inverse of the reminder table in Read_Click. No selection (index -1) falls
					// to default and sends 0, the same as Never Remind.
					switch (cbMinsPerReminder.SelectedIndex)
					{
						case 0:
							logReminderInterval = 0;
							break;
						case 1:
							logReminderInterval = 129600;
							break;
						case 2:
							logReminderInterval = 43200;
							break;
						case 3:
							logReminderInterval = 10080;
							break;
						case 4:
							logReminderInterval = 1440;
							break;
						case 5:
							logReminderInterval = 60;
							break;
						default:
							logReminderInterval = 0;
							break;
					}
					
					// 17:30 becomes 17 * 60 + 30 = 1050 minutes after midnight.
					startTime = dtpStartTime.Value.Hour * 60 + dtpStartTime.Value.Minute;
					endTime = dtpEndTime.Value.Hour * 60 + dtpEndTime.Value.Minute;
					
					// Index 0 sends true, mirroring the mapping Read_Click uses when loading.
					useWorkingHoursForExt = (cbWhenToAlarm.SelectedIndex == 0) ? true : false;
					useWorkingHoursForReminder = (cbWhenToRemind.SelectedIndex == 0) ? true : false;

					oilAlarmOnError = cbBeepOnError.Checked;
					alarmOnError = cbAlarmOnError.Checked;
				
					showH2ODewpoint = rbShowH2OAsDewpoint.Checked;	//Hygrometer is displayed as Dewpoint - datasheet

					// The at-pressure flag is sent only in dewpoint mode. When mg/m³ is chosen it
					// is forced false, whatever the checkbox shows.
					if (showH2ODewpoint)
						dewpointShowAtPressure = chkDewpointShowAtPressure.Checked;
					else
						dewpointShowAtPressure = false;

					socket1Enabled = cbSkt1Enabled.Checked;
					socket1Name = tbSkt1Name.Text;
					socket1Units = tbSkt1Units.Text;
					socket1DecimalPlaces = (Int32)nudSkt1NumDecimals.Value;
					socket1UseUpperLimit = cbSkt1UseUpperLimit.Checked;
					socket1UseLowerLimit = cbSkt1UseLowerLimit.Checked;
					// Inverse of Read_Click's scaling: with 2 decimals, 12.34 becomes 1234. The
					// Int32 cast truncates toward zero.
					if ((Int32)nudSkt1NumDecimals.Value == 0)
					{
						sensor1At20mA = (Int32)nudReading1At20mA.Value;
						sensor1At4mA = (Int32)nudReading1At4mA.Value;
						socket1UpperLimit = (Int32)nudSkt1UpperLimit.Value;
						socket1LowerLimit = (Int32)nudSkt1LowerLimit.Value;
					}
					else
					{
						Int32 scale = 0;
						switch ((Int32)nudSkt1NumDecimals.Value)
						{
												case 0:
													scale = 0;
													break;
												case 1:
													scale = 10;
													break;
												case 2:
													scale = 100;
													break;
												case 3:
													scale = 1000;
													break;
						}
						sensor1At20mA = (Int32)(nudReading1At20mA.Value * scale);
						sensor1At4mA = (Int32)(nudReading1At4mA.Value * scale);
						socket1UpperLimit = (Int32)(nudSkt1UpperLimit.Value * scale);
						socket1LowerLimit = (Int32)(nudSkt1LowerLimit.Value * scale);
					}
					socket1SoundBuzzer = cbSkt1SoundBuzzer.Checked;
					socket1SoundAlarm = cbSkt1SoundAlarm.Checked;
					
					// Socket 2 repeats the socket 1 conversion unchanged.
					socket2Enabled = cbSkt2Enabled.Checked;
					socket2Name = tbSkt2Name.Text;
					socket2Units = tbSkt2Units.Text;
					socket2DecimalPlaces = (Int32)nudSkt2NumDecimals.Value;
					socket2UseUpperLimit = cbSkt2UseUpperLimit.Checked;
					socket2UseLowerLimit = cbSkt2UseLowerLimit.Checked;
					if ((Int32)nudSkt2NumDecimals.Value == 0)
					{
						sensor2At20mA = (Int32)nudReading2At20mA.Value;
						sensor2At4mA = (Int32)nudReading2At4mA.Value;
						socket2UpperLimit = (Int32)nudSkt2UpperLimit.Value;
						socket2LowerLimit = (Int32)nudSkt2LowerLimit.Value;
					}
					else
					{
						Int32 scale = 0;
						switch ((Int32)nudSkt2NumDecimals.Value)
						{
												case 0:
													scale = 0;
													break;
												case 1:
													scale = 10;
													break;
												case 2:
													scale = 100;
													break;
												case 3:
													scale = 1000;
													break;
						}
						sensor2At20mA = (Int32)(nudReading2At20mA.Value * scale);
						sensor2At4mA = (Int32)(nudReading2At4mA.Value * scale);
						socket2UpperLimit = (Int32)(nudSkt2UpperLimit.Value * scale);
						socket2LowerLimit = (Int32)(nudSkt2LowerLimit.Value * scale);
					}
					socket2SoundBuzzer = cbSkt2SoundBuzzer.Checked;
					socket2SoundAlarm = cbSkt2SoundAlarm.Checked;
					
					// Tenths again: 5.0 ppm CO becomes 50 and -10.0 °C dewpoint becomes -100. CO2
					// is sent as a whole number.
					COMax = (Int32)(nudCOMax.Value * 10);
					CO2Max = (Int32)nudCO2Max.Value;
					O2Max = (Int32)(nudO2Max.Value * 10);
					O2Min = (Int32)(nudO2Min.Value * 10);
					H2OMax = (Int32)(nudH2OMax.Value * 10);
					DewMax = (Int32)(nudDewMax.Value * 10);
					DewMin = (Int32)(nudDewMin.Value * 10);
					
					// The boolean result is the only success signal; no readback follows the
					// write.
					if (driver.WriteOnlineConfig(
						standard,
						piezoOnNOTOK,
						debounce,
						dewpointShowAtPressure,
						lcdTimeoutMins,
						externalConnectDelay,
						logReadingDelay,
						logReminderInterval,
						startTime,
						endTime,
						useWorkingHoursForExt,
						useWorkingHoursForReminder,
						oilAlarmOnError,
						alarmOnError,
						showH2ODewpoint,
						socket1Enabled,
						socket1Name, 
						socket1Units, 
						sensor1At20mA, 	//20ma = upper limit
						sensor1At4mA, 	//4ma = lower limit
						socket1DecimalPlaces,
						socket1UseUpperLimit,
						socket1UpperLimit,
						socket1UseLowerLimit,
						socket1LowerLimit,
						socket1SoundBuzzer,
						socket1SoundAlarm,
						socket2Enabled,
						socket2Name, 
						socket2Units, 
						sensor2At20mA, 	//20ma = upper limit
						sensor2At4mA, 	//4ma = lower limit
						socket2DecimalPlaces,
						socket2UseUpperLimit,
						socket2UpperLimit,
						socket2UseLowerLimit,
						socket2LowerLimit,
						socket2SoundBuzzer,
						socket2SoundAlarm,
						COMax, 
						CO2Max, 
						O2Max, 
						O2Min, 
						H2OMax, 
						DewMax, 
						DewMin, 
						alarmOptionsFlags, 
						underPressureSeconds))
						{
						MessageBox.Show("F6100 Online Configuration written successfully");
					}
					else
					{
						MessageBox.Show("A problem was encountered during F6100 Configuration - please try again");
					}
				}
			}

			CloseDevice();

		}

		/// <summary>
		/// Keeps the timeout box editable only while dimming is enabled. Read_Click also triggers
		/// this when it sets the checkbox.
		/// </summary>
		void cbDimBacklight_CheckedChanged(object sender, EventArgs e) {
			if (cbDimBacklight.Checked == true) {
				nudDimTimeout.Enabled = true;
			}
			else {
				nudDimTimeout.Enabled = false;
			}
		}
		
		/// <summary>
		/// Wired only to the mg/m³ radio, but the two radios share a group, so this fires whenever
		/// either becomes checked. It therefore tests the dewpoint radio directly.
		/// </summary>
		void rbShowH2OAsMGPERM3_CheckedChanged(object sender, EventArgs e) {
			if (rbShowH2OAsDewpoint.Checked == true)
			{
				chkDewpointShowAtPressure.Enabled = true;
			}
			else
			{
				chkDewpointShowAtPressure.Enabled = false;
			}
			UpdateValidLimits();
		}
		
		void chkDewpointShowAtPressure_CheckedChanged(object sender, EventArgs e) {
			UpdateValidLimits();
		}
		
		/// <summary>
		/// Picking a preset standard loads its limits and locks the boxes. Picking Custom unlocks
		/// them but keeps the values last shown.
		/// </summary>
		void cbStandardLimits_SelectedIndexChanged(object sender, EventArgs e)
		{
			SetInternalDefaults();
		}
		
		/// <summary>
		/// Which limit box is editable follows the display mode. mg/m³ unlocks H2OMax, dewpoint at
		/// pressure unlocks DewMin, and atmospheric dewpoint unlocks DewMax. Under a preset
		/// standard every limit box stays locked.
		/// </summary>
		void UpdateValidLimits()
		{
			// Index 0 is Custom. Under any preset this returns early, leaving the locked state
			// SetInternalDefaults applied.
			if (cbStandardLimits.SelectedIndex != 0) return;
			if (rbShowH2OAsMGPERM3.Checked == true)
			{
				nudH2OMax.Enabled = true;
				nudDewMax.Enabled = false;
				nudDewMin.Enabled = false;
			}
			else
			{
				nudH2OMax.Enabled = false;
				if (chkDewpointShowAtPressure.Checked == true)
				{
					nudDewMax.Enabled = false;
					nudDewMin.Enabled = true;
				}
				else
				{
					nudDewMax.Enabled = true;
					nudDewMin.Enabled = false;
				}
			}
		}
		
		/// <summary>
		/// Sets the enabled state of the seven internal limit boxes from the selected standard,
		/// then loads that standard's preset values. Custom (index 0) leaves the values alone, and
		/// with no selection (-1) the boxes are locked and no preset matches.
		/// </summary>
		void SetInternalDefaults()
		{
			if (cbStandardLimits.SelectedIndex == 0) {
				// Custom - fields editable
				nudCOMax.Enabled = true;
				nudCO2Max.Enabled = true;
				nudO2Max.Enabled = true;
				nudO2Min.Enabled = true;
				nudH2OMax.Enabled = true;
				nudDewMax.Enabled = true;
				nudDewMin.Enabled = true;
			}
			else {
				// Standard - fields disabled
				nudCOMax.Enabled = false;
				nudCO2Max.Enabled = false;
				nudO2Max.Enabled = false;
				nudO2Min.Enabled = false;
				nudH2OMax.Enabled = false;
				nudDewMax.Enabled = false;
				nudDewMin.Enabled = false;
			}
			// Re-enabled on every call, so only the HTM case below can leave the dewpoint option
			// disabled.
			rbShowH2OAsDewpoint.Enabled = true;

			switch (cbStandardLimits.SelectedIndex)
			{
				case 0:
					break;
				case 1:
					// Standard "BS EN12021"
					nudO2Max.Value = 22.0m;
					nudO2Min.Value = 20.0m;
					nudCOMax.Value = 5.0m;
					nudCO2Max.Value = 500.0m;
					nudH2OMax.Value = 100m;
					nudDewMax.Value = -10.0m;
					nudDewMin.Value = 5.0m;
					break;
				case 2:
					// Standard "EN12021"
					nudO2Max.Value = 22.0m;
					nudO2Min.Value = 20.0m;
					nudCOMax.Value = 5.0m;
					nudCO2Max.Value = 500.0m;
					nudH2OMax.Value = 100.0m;
					nudDewMax.Value = -10.0m;
					nudDewMin.Value = 5.0m;
					break;
				case 3:
					// Standard "CGA G7.1"
					nudO2Max.Value = 23.5m;
					nudO2Min.Value = 19.5m;
					nudCOMax.Value = 10.0m;
					nudCO2Max.Value = 1000.0m;
					nudH2OMax.Value = 100.0m;
					nudDewMax.Value = -10.0m;
					nudDewMin.Value = 5.6m;
					break;
				case 4:
					// Standard "CSA Z180.1"
					nudO2Max.Value = 22.5m;
					nudO2Min.Value = 19.5m;
					nudCOMax.Value = 5.0m;
					nudCO2Max.Value = 500.0m;
					nudH2OMax.Value = 100.0m;
					nudDewMax.Value = -10.0m;
					nudDewMin.Value = 5.0m;
					break;
				case 5:
					// Standard "AS/NZS 1715"
					nudO2Max.Value = 22.0m;
					nudO2Min.Value = 19.5m;
					nudCOMax.Value = 10.0m;
					nudCO2Max.Value = 800.0m;
					nudH2OMax.Value = 100.0m;
					nudDewMax.Value = -10.0m;
					nudDewMin.Value = 5.0m;
					break;
				case 6:
					// Standard "AS/NZS 2299.1"
					nudO2Max.Value = 22.0m;
					nudO2Min.Value = 20.0m;
					nudCOMax.Value = 10.0m;
					nudCO2Max.Value = 480.0m;
					nudH2OMax.Value = 100.0m;
					nudDewMax.Value = -10.0m;
					nudDewMin.Value = 5.0m;
					break;
				case 7:  
				// Standard "HTM 02-01 med & Surg Air"
					nudO2Max.Value = 30.0m;
					nudO2Min.Value = 10.0m;
					nudCOMax.Value = 5.0m;
					nudCO2Max.Value = 500.0m;
					nudH2OMax.Value = 50.0m;
					nudDewMax.Value = -46.0m;
					nudDewMin.Value = 5.0m;
					// Forcing mg/m³ fires the radio handler, which disables the at-pressure
					// checkbox; UpdateValidLimits then returns early because a preset is selected.
					rbShowH2OAsMGPERM3.Checked = true;		//Display H20 as water content (PPM / mg/m3) not as Dewpoint 
					rbShowH2OAsDewpoint.Enabled = false;	//Cannot display H20 as Dewpoint at this level
					break;
			}
			
		}

		/// <summary>
		/// Succeeds only when exactly one device is attached, opening index 0 at 115200 baud. Any
		/// earlier session is closed first, so the driver is never opened twice.
		/// </summary>
		bool OpenDevice()
		{
			if (opened == true) CloseDevice( );
				
			// NumDevices is unsigned, so zero devices falls through to the final else branch.
			UInt32 devices = driver.NumDevices;
			opened = false;
			
			if (devices == 1) {
				opened = driver.Open(0, Driver.BAUD_RATE.BR_115200);
			}
			else if (devices > 1) {
				MessageBox.Show("More than one F6100 attached - can only communicate "
				                + "with one at a time!");
			}
			else {
				MessageBox.Show("No F6100 device attached");
			}
			
			return opened;
		}
		
		void CloseDevice()
		{
			
			// Clears the flag before calling Close, so the session counts as closed even if Close
			// does not return normally.
			if (opened) {
				opened = false;
				driver.Close();
			}
		}

		/// <summary>
		/// Shared CheckedChanged handler for the enable and use-limit checkboxes of both sockets.
		/// It recomputes every control from the current checks, so the order events arrive in does
		/// not matter. A limit box is editable only when its socket is enabled and its use-limit
		/// box is checked.
		/// </summary>
		void UpdateAlarmLimitBoxes(object sender, EventArgs e)
		{
			// Enable or Disable the alarm limit boxes depending on if the socket is enabled or disabled
			if (cbSkt1Enabled.Checked == true)
			{
				tbSkt1Name.Enabled = true;
				tbSkt1Units.Enabled = true;
				nudSkt1NumDecimals.Enabled = true;
				nudReading1At20mA.Enabled = true;
				nudReading1At4mA.Enabled = true;
				cbSkt1UseUpperLimit.Enabled = true;
				if (cbSkt1UseUpperLimit.Checked == true)
					nudSkt1UpperLimit.Enabled = true;
				else
					nudSkt1UpperLimit.Enabled = false;
				cbSkt1UseLowerLimit.Enabled = true;
				if (cbSkt1UseLowerLimit.Checked == true)
					nudSkt1LowerLimit.Enabled = true;
				else
					nudSkt1LowerLimit.Enabled = false;
				cbSkt1SoundAlarm.Enabled = true;
				cbSkt1SoundBuzzer.Enabled = true;
			}
			else
			{
				tbSkt1Name.Enabled = false;
				tbSkt1Units.Enabled = false;
				nudSkt1NumDecimals.Enabled = false;
				nudReading1At20mA.Enabled = false;
				nudReading1At4mA.Enabled = false;
				cbSkt1UseUpperLimit.Enabled = false;
				nudSkt1UpperLimit.Enabled = false;
				cbSkt1UseLowerLimit.Enabled = false;
				nudSkt1LowerLimit.Enabled = false;
				cbSkt1SoundAlarm.Enabled = false;
				cbSkt1SoundBuzzer.Enabled = false;
			}

			if (cbSkt2Enabled.Checked == true)
			{
				tbSkt2Name.Enabled = true;
				tbSkt2Units.Enabled = true;
				nudSkt2NumDecimals.Enabled = true;
				nudReading2At20mA.Enabled = true;
				nudReading2At4mA.Enabled = true;
				cbSkt2UseUpperLimit.Enabled = true;
				if (cbSkt2UseUpperLimit.Checked == true)
					nudSkt2UpperLimit.Enabled = true;
				else
					nudSkt2UpperLimit.Enabled = false;
				cbSkt2UseLowerLimit.Enabled = true;
				if (cbSkt2UseLowerLimit.Checked == true)
					nudSkt2LowerLimit.Enabled = true;
				else
					nudSkt2LowerLimit.Enabled = false;
				cbSkt2SoundAlarm.Enabled = true;
				cbSkt2SoundBuzzer.Enabled = true;
			}
			else
			{
				tbSkt2Name.Enabled = false;
				tbSkt2Units.Enabled = false;
				nudSkt2NumDecimals.Enabled = false;
				nudReading2At20mA.Enabled = false;
				nudReading2At4mA.Enabled = false;
				cbSkt2UseUpperLimit.Enabled = false;
				nudSkt2UpperLimit.Enabled = false;
				cbSkt2UseLowerLimit.Enabled = false;
				nudSkt2LowerLimit.Enabled = false;
				cbSkt2SoundAlarm.Enabled = false;
				cbSkt2SoundBuzzer.Enabled = false;
			}
		}

		/// <summary>
		/// Each extra decimal place shrinks the range tenfold: 0 gives ±20000, 1 gives ±2000.0, 2
		/// gives ±200.00 and 3 gives ±20.000. Scaled to device units, every case comes to ±20000
		/// (e.g. 20.000 × 1000). Read_Click relies on this running before it assigns the readings.
		/// </summary>
		void nudSkt1NumDecimals_ValueChanged(object sender, EventArgs e)
		{
			// The number of decimal places has been changed - update the Max and Min numeric boxes
			nudReading1At20mA.DecimalPlaces = (Int32)nudSkt1NumDecimals.Value;
			nudReading1At4mA.DecimalPlaces = (Int32)nudSkt1NumDecimals.Value;
			nudSkt1UpperLimit.DecimalPlaces = (Int32)nudSkt1NumDecimals.Value;
			nudSkt1LowerLimit.DecimalPlaces = (Int32)nudSkt1NumDecimals.Value;
			decimal limit = 0m;
			switch ((Int32)nudSkt1NumDecimals.Value)
			{
					case 0:
						limit = 20000.0m;
						break;
					case 1:
						limit = 2000.0m;
						break;
					case 2:
						limit = 200.0m;
						break;
					case 3:
						limit = 20.0m;
						break;
			}
			nudReading1At20mA.Maximum = limit;
			nudReading1At4mA.Maximum = limit;
			nudSkt1UpperLimit.Maximum = limit;
			nudSkt1LowerLimit.Maximum = limit;
			nudReading1At20mA.Minimum = -limit;
			nudReading1At4mA.Minimum = -limit;
			nudSkt1UpperLimit.Minimum = -limit;
			nudSkt1LowerLimit.Minimum = -limit;
		}
		
		/// <summary>
		/// Mirror of the socket 1 handler, with the same ±20000 ceiling in device units.
		/// </summary>
		void nudSkt2NumDecimals_ValueChanged(object sender, EventArgs e)
		{
			// The number of decimal places has been changed - update the Max and Min numeric boxes
			nudReading2At20mA.DecimalPlaces = (Int32)nudSkt2NumDecimals.Value;
			nudReading2At4mA.DecimalPlaces = (Int32)nudSkt2NumDecimals.Value;
			nudSkt2UpperLimit.DecimalPlaces = (Int32)nudSkt2NumDecimals.Value;
			nudSkt2LowerLimit.DecimalPlaces = (Int32)nudSkt2NumDecimals.Value;
            decimal limit = 0m;
            switch ((Int32)nudSkt2NumDecimals.Value)
			{
					case 0:
						limit = 20000.0m;
						break;
					case 1:
						limit = 2000.0m;
						break;
					case 2:
						limit = 200.0m;
						break;
					case 3:
						limit = 20.0m;
						break;
			}
			nudReading2At20mA.Maximum = limit;
			nudReading2At4mA.Maximum = limit;
			nudSkt2UpperLimit.Maximum = limit;
			nudSkt2LowerLimit.Maximum = limit;
			nudReading2At20mA.Minimum = -limit;
			nudReading2At4mA.Minimum = -limit;
			nudSkt2UpperLimit.Minimum = -limit;
			nudSkt2LowerLimit.Minimum = -limit;
		}
		
	}
}
