/*
 * Drives MainForm through its buttons and checks both the message-box texts it shows and the state
 * of its controls. Each test builds forms with NewForm and clicks through Click, which answers
 * every message box with scripted results and returns their texts. Controls are inspected with
 * Find, Fields and Enabled. Device behaviour is steered only through the FTD2XX_MEMORY,
 * FTD2XX_DEVICES and FTD2XX_SILENT environment variables, which are set per test and cleared in
 * Dispose.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Calbevio.F5E.Tests
{
	/// <summary>
	/// MainForm as Program creates it, on the real Driver and the FTD2XX stand-in. Each test gets
	/// fresh, unconfigured units.
	/// </summary>
	public class MainFormTests : IDisposable
	{
		/// <summary>
		/// Every device read or write in these tests shows this text first. Answering it with
		/// Cancel stops there.
		/// </summary>
		const string PROMPT = "Ensure your F6100 is connected via USB and is turned ON";
		/// <summary>
		/// xUnit builds a new instance for each test, so each test gets its own randomly named
		/// directory.
		/// </summary>
		readonly string memory = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
		readonly List<Form> forms = new List<Form>();

		public MainFormTests()
		{
			Directory.CreateDirectory(memory);
			// Set before any form exists, so every form the test creates sees this directory.
			Environment.SetEnvironmentVariable("FTD2XX_MEMORY", memory);
		}

		public void Dispose()
		{
			// Forms are disposed before the directory is deleted.
			forms.ForEach(form => form.Dispose());
			Environment.SetEnvironmentVariable("FTD2XX_MEMORY", null);
			// Clears the variables that single tests set, so a Theory row cannot carry into the
			// next test.
			Environment.SetEnvironmentVariable("FTD2XX_DEVICES", null);
			Environment.SetEnvironmentVariable("FTD2XX_SILENT", null);
			Directory.Delete(memory, true);
		}

		MainForm NewForm()
		{
			MainForm form = new MainForm();
			form.Show();
			// Recorded so that Dispose closes the form even when an assertion fails midway.
			forms.Add(form);
			return form;
		}

		static T Find<T>(Form form, string name) where T : Control
		{
			// Searches nested controls such as tab pages. An unknown name throws on the [0] index,
			// so a renamed control fails at the lookup.
			return (T)form.Controls.Find(name, true)[0];
		}

		/// <summary>
		/// Clicks the button and answers each message box it shows; returns their texts.
		/// </summary>
		static List<string> Click(Form form, string button, params DialogResult[] answers)
		{
			// The answering timer starts before the click. PerformClick runs the handler
			// synchronously, and each modal box pumps messages, so the timer ticks on this thread
			// while the box is open. Boxes beyond the given answers get OK.
			using (MessageBoxes boxes = new MessageBoxes(answers))
			{
				Find<Button>(form, button).PerformClick();
				// Read before Dispose stops the timer, and it already holds every box the click
				// showed.
				return boxes.Shown;
			}
		}

		/// <summary>
		/// The value of every field on the form, by control name.
		/// </summary>
		static Dictionary<string, string> Fields(Form form)
		{
			// The walk order does not matter because results go into a dictionary keyed by name.
			// Check boxes and radio buttons give "True" or "False", and combo boxes give their
			// index rather than their text.
			Dictionary<string, string> fields = new Dictionary<string, string>();
			Stack<Control> controls = new Stack<Control>(new Control[] { form });
			while (controls.Count > 0)
			{
				Control control = controls.Pop();
				foreach (Control child in control.Controls)
					controls.Push(child);
				if (control is CheckBox)
					fields[control.Name] = ((CheckBox)control).Checked.ToString();
				else if (control is RadioButton)
					fields[control.Name] = ((RadioButton)control).Checked.ToString();
				else if (control is NumericUpDown)
					fields[control.Name] = ((NumericUpDown)control).Value.ToString();
				else if (control is ComboBox)
					fields[control.Name] = ((ComboBox)control).SelectedIndex.ToString();
				else if (control is DateTimePicker)
					fields[control.Name] = ((DateTimePicker)control).Value.TimeOfDay.ToString();
				else if (control is TextBox)
					fields[control.Name] = control.Text;
			}
			return fields;
		}

		/// <summary>
		/// Order matches the expected values asserted in StandardsLoadAndLockTheLimits.
		/// </summary>
		static readonly string[] LimitBoxes = { "nudCOMax", "nudCO2Max", "nudO2Max", "nudO2Min", "nudH2OMax", "nudDewMax", "nudDewMin" };

		static bool[] Enabled(Form form, params string[] names)
		{
			// Results come back in the order of the names given.
			return names.Select(name => Find<Control>(form, name).Enabled).ToArray();
		}

		[Fact]
		public void StartsWithCustomStandardAndEditableLimits()
		{
			MainForm form = NewForm();

			Assert.StartsWith("F6100 Online Config - Ver (", form.Text);
			Assert.Equal(new[] { "General", "Internal Sensors", "Ext Socket 1", "Ext Socket 2" },
				Find<TabControl>(form, "tabControl1").TabPages.Cast<TabPage>().Select(page => page.Text));
			// Index 0 is the starting choice of standard, and with it every limit box is editable.
			Assert.Equal(0, Find<ComboBox>(form, "cbStandardLimits").SelectedIndex);
			Assert.All(Enabled(form, LimitBoxes), Assert.True);
		}

		[Fact]
		public void WriteThenReadGivesBackEveryField()
		{
			MainForm written = NewForm();
			// Every field below is set away from its default. Reading into a fresh form can then
			// match only through what the unit stored in the shared FTD2XX_MEMORY directory.
			Find<ComboBox>(written, "cbStandardLimits").SelectedIndex = 3;
			Find<CheckBox>(written, "cbSoundBuzzerIfMainsFails").Checked = true;
			Find<NumericUpDown>(written, "nudAlarmHoldoff").Value = 9;
			Find<CheckBox>(written, "chkDewpointShowAtPressure").Checked = true;
			Find<CheckBox>(written, "cbDimBacklight").Checked = true;
			Find<NumericUpDown>(written, "nudDimTimeout").Value = 7;
			Find<NumericUpDown>(written, "nudCommissionDelay").Value = 12;
			Find<ComboBox>(written, "cbMinutesPerReading").SelectedIndex = 3;
			Find<ComboBox>(written, "cbMinsPerReminder").SelectedIndex = 3;
			Find<DateTimePicker>(written, "dtpStartTime").Value = new DateTime(2000, 1, 1, 7, 15, 0);
			Find<DateTimePicker>(written, "dtpEndTime").Value = new DateTime(2000, 1, 1, 18, 45, 0);
			Find<ComboBox>(written, "cbWhenToAlarm").SelectedIndex = 0;
			Find<ComboBox>(written, "cbWhenToRemind").SelectedIndex = 0;
			Find<CheckBox>(written, "cbBeepOnError").Checked = true;
			Find<CheckBox>(written, "cbAlarmOnError").Checked = true;
			Find<CheckBox>(written, "cbInvertExtAlarm").Checked = true;
			Find<CheckBox>(written, "cbInvertGasAlarm").Checked = true;
			Find<NumericUpDown>(written, "nudUnderPressureSeconds").Value = 45;
			Find<CheckBox>(written, "cbSkt1Enabled").Checked = true;
			Find<TextBox>(written, "tbSkt1Name").Text = "Pressure";
			// The name uses 8 of its 10 bytes, while "l/min" below fills all 5 units bytes.
			// Negative and fractional values check that signs and decimals survive the round trip.
			Find<TextBox>(written, "tbSkt1Units").Text = "bar";
			Find<NumericUpDown>(written, "nudSkt1NumDecimals").Value = 2;
			Find<NumericUpDown>(written, "nudReading1At20mA").Value = 12.34m;
			Find<NumericUpDown>(written, "nudReading1At4mA").Value = -1.5m;
			Find<CheckBox>(written, "cbSkt1UseUpperLimit").Checked = true;
			Find<NumericUpDown>(written, "nudSkt1UpperLimit").Value = 10.5m;
			Find<CheckBox>(written, "cbSkt1UseLowerLimit").Checked = true;
			Find<NumericUpDown>(written, "nudSkt1LowerLimit").Value = -0.25m;
			Find<CheckBox>(written, "cbSkt1SoundBuzzer").Checked = true;
			Find<CheckBox>(written, "cbSkt2Enabled").Checked = true;
			Find<TextBox>(written, "tbSkt2Name").Text = "Flow";
			Find<TextBox>(written, "tbSkt2Units").Text = "l/min";
			Find<NumericUpDown>(written, "nudReading2At20mA").Value = 15000;
			Find<NumericUpDown>(written, "nudReading2At4mA").Value = -300;
			Find<NumericUpDown>(written, "nudSkt2UpperLimit").Value = 1200;
			Find<CheckBox>(written, "cbSkt2UseLowerLimit").Checked = true;
			Find<NumericUpDown>(written, "nudSkt2LowerLimit").Value = -20;
			Find<CheckBox>(written, "cbSkt2SoundAlarm").Checked = true;

			// No answers are scripted, so both the prompt and the result box are answered with OK.
			Assert.Equal(new List<string> { PROMPT, "F6100 Online Configuration written successfully" }, Click(written, "button1"));

			MainForm read = NewForm();
			Assert.Equal(new List<string> { PROMPT, "F6100 Online Configuration read successfully" }, Click(read, "btnFindF5E"));
			// Compares the whole form at once, so any field that drops out of the round trip fails
			// here.
			Assert.Equal(Fields(written), Fields(read));
			// The version and serial labels show what the unit reports after a successful read.
			Assert.Equal(new[] { "1.20", "1.00", "10001" },
				new[] { "lblFWVer", "lblHWVer", "lblSerial" }.Select(name => Find<Label>(read, name).Text));
		}

		[Fact]
		public void ReadOfUnconfiguredUnitLeavesFieldsUntouched()
		{
			// A fresh directory means the unit holds no configuration yet.
			MainForm form = NewForm();
			Dictionary<string, string> before = Fields(form);

			Assert.Equal(new List<string> { PROMPT, "This F6100 has not yet been configured" }, Click(form, "btnFindF5E"));
			// The read reports an unconfigured unit and must not reset any control. This agrees
			// with ReadOnlineConfig leaving its arguments untouched in that case.
			Assert.Equal(before, Fields(form));
		}

		[Fact]
		public void CancelAtThePromptLeavesTheUnitAlone()
		{
			MainForm form = NewForm();

			// Only the prompt appears, so no device exchange follows the Cancel.
			Assert.Equal(new List<string> { PROMPT }, Click(form, "btnFindF5E", DialogResult.Cancel));
			// The firmware label keeps the text it shows before any read.
			Assert.Equal("??", Find<Label>(form, "lblFWVer").Text);
		}

		[Theory]
		[InlineData("FTD2XX_DEVICES", "0", "No F6100 device attached")]
		[InlineData("FTD2XX_DEVICES", "2", "More than one F6100 attached - can only communicate with one at a time!")]
		[InlineData("FTD2XX_SILENT", "1", "Timed out waiting for response from F6100")]
		public void ReadReportsWhatStandsInTheWay(string setting, string value, string message)
		{
			MainForm form = NewForm();
			// Set after the form is created, so only the click sees it. Dispose clears it
			// afterwards.
			Environment.SetEnvironmentVariable(setting, value);

			Assert.Equal(new List<string> { PROMPT, message }, Click(form, "btnFindF5E"));
		}

		[Fact]
		public void WriteRefusesAnO2MinimumNotBelowTheMaximum()
		{
			MainForm form = NewForm();
			// Setting the minimum equal to the maximum counts as not below it.
			Find<NumericUpDown>(form, "nudO2Min").Value = Find<NumericUpDown>(form, "nudO2Max").Value;

			// The refusal comes without the prompt, so validation happens before the device is
			// contacted.
			Assert.Equal(new List<string> { "O2 Minimum limit must be lower than O2 Maximum limit" }, Click(form, "button1"));
			// The unit still reports no configuration, showing that the refused write stored
			// nothing.
			Assert.Equal(new List<string> { PROMPT, "This F6100 has not yet been configured" }, Click(form, "btnFindF5E"));
		}

		[Fact]
		public void WriteToAUnitThatDoesNotAnswerFails()
		{
			MainForm form = NewForm();
			Find<NumericUpDown>(form, "nudO2Max").Value = 22;
			// Silences the unit only after the form's fields are set.
			Environment.SetEnvironmentVariable("FTD2XX_SILENT", "1");

			Assert.Equal(new List<string> { PROMPT, "A problem was encountered during F6100 Configuration - please try again" },
				Click(form, "button1"));
		}

		[Fact]
		public void StandardsLoadAndLockTheLimits()
		{
			MainForm form = NewForm();
			ComboBox standard = Find<ComboBox>(form, "cbStandardLimits");

			// Index 3 loads its values into the seven limit boxes and locks them.
			standard.SelectedIndex = 3;
			Assert.Equal(new[] { 10.0m, 1000.0m, 23.5m, 19.5m, 100.0m, -10.0m, 5.6m },
				LimitBoxes.Select(name => Find<NumericUpDown>(form, name).Value));
			Assert.All(Enabled(form, LimitBoxes), Assert.False);

			// Index 7 forces the mg/m3 display and locks out the dewpoint choice.
			standard.SelectedIndex = 7;
			Assert.True(Find<RadioButton>(form, "rbShowH2OAsMGPERM3").Checked);
			Assert.False(Find<RadioButton>(form, "rbShowH2OAsDewpoint").Enabled);

			// Returning to index 0 unlocks both the limits and the dewpoint choice.
			standard.SelectedIndex = 0;
			Assert.All(Enabled(form, LimitBoxes), Assert.True);
			Assert.True(Find<RadioButton>(form, "rbShowH2OAsDewpoint").Enabled);
		}

		[Fact]
		public void H2ODisplayPicksTheEditableLimit()
		{
			MainForm form = NewForm();
			string[] boxes = { "nudH2OMax", "nudDewMax", "nudDewMin", "chkDewpointShowAtPressure" };

			Find<RadioButton>(form, "rbShowH2OAsMGPERM3").Checked = true;
			// With mg/m3 shown, only the H2O maximum is editable.
			Assert.Equal(new[] { true, false, false, false }, Enabled(form, boxes));

			Find<RadioButton>(form, "rbShowH2OAsDewpoint").Checked = true;
			Assert.Equal(new[] { false, true, false, true }, Enabled(form, boxes));

			Find<CheckBox>(form, "chkDewpointShowAtPressure").Checked = true;
			// Showing dewpoint at pressure moves the editable limit from DewMax to DewMin.
			Assert.Equal(new[] { false, false, true, true }, Enabled(form, boxes));
		}

		[Fact]
		public void DimBacklightEnablesItsTimeout()
		{
			MainForm form = NewForm();
			CheckBox dim = Find<CheckBox>(form, "cbDimBacklight");

			dim.Checked = true;
			Assert.True(Find<NumericUpDown>(form, "nudDimTimeout").Enabled);
			dim.Checked = false;
			Assert.False(Find<NumericUpDown>(form, "nudDimTimeout").Enabled);
		}

		[Theory]
		[InlineData(1)]
		[InlineData(2)]
		public void SocketBoxesEnableTheirFields(int socket)
		{
			MainForm form = NewForm();
			string s = "Skt" + socket;
			string[] fields = { "tb" + s + "Name", "tb" + s + "Units", "nud" + s + "NumDecimals", "nudReading" + socket + "At20mA",
				"nudReading" + socket + "At4mA", "cb" + s + "UseUpperLimit", "cb" + s + "UseLowerLimit", "cb" + s + "SoundAlarm", "cb" + s + "SoundBuzzer" };
			string[] limits = { "nud" + s + "UpperLimit", "nud" + s + "LowerLimit" };

			// Ticking a limit box while the socket is disabled still leaves every field locked.
			Find<CheckBox>(form, "cb" + s + "UseUpperLimit").Checked = true;
			Assert.All(Enabled(form, fields.Concat(limits).ToArray()), Assert.False);

			Find<CheckBox>(form, "cb" + s + "Enabled").Checked = true;
			Assert.All(Enabled(form, fields), Assert.True);
			// Once the socket is enabled, the upper limit that was ticked earlier becomes
			// editable. The lower limit stays locked until its own box is ticked.
			Assert.Equal(new[] { true, false }, Enabled(form, limits));

			Find<CheckBox>(form, "cb" + s + "UseLowerLimit").Checked = true;
			Assert.Equal(new[] { true, true }, Enabled(form, limits));
		}

		[Theory]
		[InlineData(1)]
		[InlineData(2)]
		public void SocketDecimalsSetPlacesAndRange(int socket)
		{
			MainForm form = NewForm();
			NumericUpDown decimals = Find<NumericUpDown>(form, "nudSkt" + socket + "NumDecimals");
			NumericUpDown[] boxes = new[] { "nudReading" + socket + "At20mA", "nudReading" + socket + "At4mA",
				"nudSkt" + socket + "UpperLimit", "nudSkt" + socket + "LowerLimit" }.Select(name => Find<NumericUpDown>(form, name)).ToArray();

			// Both cases fit a range of 20000 divided by 10 to the number of places: 3 places give
			// ±20 and 0 places give ±20000.
			decimals.Value = 3;
			Assert.All(boxes, box => Assert.Equal(new object[] { 3, 20m, -20m }, new object[] { box.DecimalPlaces, box.Maximum, box.Minimum }));
			decimals.Value = 0;
			Assert.All(boxes, box => Assert.Equal(new object[] { 0, 20000m, -20000m }, new object[] { box.DecimalPlaces, box.Maximum, box.Minimum }));
		}
	}
}
