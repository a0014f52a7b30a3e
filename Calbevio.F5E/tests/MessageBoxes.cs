using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

namespace Calbevio.F5E.Tests
{
	/// <summary>
	/// Answers the program's modal message boxes. Under Mono an open box is in
	/// Application.OpenForms; a timer on the test's thread records its text and closes it with
	/// the next scripted answer, then OK.
	/// </summary>
	class MessageBoxes : IDisposable
	{
		public readonly List<string> Shown = new List<string>();
		readonly Queue<DialogResult> answers;
		readonly Timer timer = new Timer();

		public MessageBoxes(params DialogResult[] answers)
		{
			this.answers = new Queue<DialogResult>(answers);
			timer.Interval = 50;
			timer.Tick += Answer;
			timer.Start();
		}

		void Answer(object sender, EventArgs e)
		{
			foreach (Form box in Application.OpenForms.Cast<Form>().ToList())
			{
				FieldInfo text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
				if (text == null || box.DialogResult != DialogResult.None)
					continue;
				Shown.Add((string)text.GetValue(box));
				box.DialogResult = answers.Count > 0 ? answers.Dequeue() : DialogResult.OK;
			}
		}

		public void Dispose()
		{
			timer.Dispose();
		}
	}
}
