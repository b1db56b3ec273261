/*
 * Wraps a shown main form in a test harness. It writes the settings and cache files the form reads
 * when it is built, starts a local server and sends every web request to it through the default
 * proxy, and runs a 50 ms timer that answers message boxes and the save dialog. Tests reach the
 * form's private fields by reflection, drive it with button and menu clicks, then pump events
 * until a condition holds. Parallel runs are turned off because the harness changes state shared
 * by the whole process: the files in the base folder and the default proxy.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace LyricsFinder
{
	// The mobile client's screen as its user meets it: shown, with the stand-in server behind the
	// proxy, its message boxes read and answered, and its private controls reached by name.
	public class Client : IDisposable
	{
		public static readonly string Folder = AppDomain.CurrentDomain.BaseDirectory;
		public readonly mainForm Form;
		public readonly LyricsServer.Server Server;
		public readonly List<string> Messages = new List<string>();
		public DialogResult Answer = DialogResult.Yes;
		public string SaveAs;
		private readonly System.Windows.Forms.Timer watcher = new System.Windows.Forms.Timer();

		/// <summary>
		/// The defaults give English, five results per request, an unregistered client and an empty
		/// cache. The cache text is wrapped in the songs element, so callers pass only entries
		/// built by CachedSong.
		/// </summary>
		public Client(string settings = "language=en\r\nresultsPerRequest=5\r\nregistered=0\r\n", string cache = "")
		{
			// Null keeps the file as the last run left it, as a restart does.
			if (settings != null) File.WriteAllText(Path.Combine(Folder, "settings.dat"), settings);
			if (cache != null) File.WriteAllText(Path.Combine(Folder, "cache.dat"), "<?xml version=\"1.0\" encoding=\"UTF-8\"?>\r\n<songs>\r\n\r\n" + cache + "</songs>\r\n");
			Server = new LyricsServer.Server(Path.Combine(Folder, "songs.txt"));
			Server.Start(0);
			// The proxy address is built from Server.Port after Start, so every WebClient download
			// goes to this local server whatever host its address names.
			WebRequest.DefaultWebProxy = new WebProxy("http://127.0.0.1:" + Server.Port);
			// This is a WinForms timer on the UI thread, so it ticks only while DoEvents pumps
			// messages or a modal dialog runs its own loop. That is how a blocking message box
			// gets answered.
			watcher.Interval = 50;
			watcher.Tick += AnswerDialogs;
			watcher.Start();
			Form = new mainForm();
			Form.Show();
			// Lets the messages queued by Show be handled before a test reads the form.
			Application.DoEvents();
		}

		public static string CachedSong(string artist, string title, string url, string text)
		{
			// Values are joined as they are, with no XML escaping, so the strings passed must hold
			// no markup characters.
			return "\t<song>\r\n\t\t<artist>" + artist + "</artist>\r\n\t\t<title>" + title + "</title>\r\n\t\t<url>" + url + "</url>\r\n\t\t<text>" + text + "</text>\r\n\t</song>\r\n";
		}

		/// <summary>
		/// Handles at most one message box per tick. It records the box's caption and text in
		/// Messages, answers a Yes/No box with Answer and any other box with OK, then returns. A
		/// pending SaveAs is typed into the open save dialog and confirmed once, then cleared.
		/// </summary>
		private void AnswerDialogs(object sender, EventArgs e)
		{
			SaveFileDialog dialog = Get<SaveFileDialog>("songSaveFileDialog");
			Form dialogForm = (Form)Private(dialog, "form");
			// The file name is typed only while the dialog's inner form exists and is visible.
			if (SaveAs != null && dialogForm != null && dialogForm.Visible)
			{
				((ComboBox)Private(dialog, "fileNameComboBox")).Text = SaveAs;
				((Button)Private(dialog, "openSaveButton")).PerformClick();
				SaveAs = null;
			}
			foreach (Form open in Application.OpenForms)
			{
				// A DialogResult of None marks a box not yet answered, so a box set on an earlier
				// tick is not recorded twice.
				if (open.GetType().Name == "MessageBoxForm" && open.DialogResult == DialogResult.None)
				{
					FieldInfo text = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
					FieldInfo buttons = open.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic | BindingFlags.Instance);
					Messages.Add(open.Text + ": " + text.GetValue(open));
					// For example, Answer set to No on a Yes/No delete prompt keeps the item.
					open.DialogResult = buttons.GetValue(open).ToString() == "YesNo" ? Answer : DialogResult.OK;
					return;
				}
			}
		}

		private static object Private(object owner, string name)
		{
			// The field is looked up on the owner's base type, not on its own type.
			return owner.GetType().BaseType.GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);
		}

		public T Get<T>(string name)
		{
			// A wrong name makes GetField return null, so the call throws instead of returning a
			// default.
			return (T)typeof(mainForm).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(Form);
		}

		// Selects a list's item as a tap on it does.
		public ListView Pick(string list, int index)
		{
			ListView view = Get<ListView>(list);
			view.Items[index].Selected = true;
			view.Items[index].Focused = true;
			return view;
		}

		public void Click(string button)
		{
			// Pumps events once, so work done on the UI thread is finished before the caller
			// asserts. Results from background requests still need WaitFor.
			Get<Button>(button).PerformClick();
			Application.DoEvents();
		}

		public void Menu(string item)
		{
			Get<MenuItem>(item).PerformClick();
			Application.DoEvents();
		}

		public void WaitFor(Func<bool> done)
		{
			// Polls every 10 ms while pumping events and fails the test after ten seconds.
			DateTime end = DateTime.Now.AddSeconds(10);
			while (!done())
			{
				Assert.True(DateTime.Now < end, "the screen did not change in time");
				Application.DoEvents();
				Thread.Sleep(10);
			}
		}

		// Sends a search from the search screen and waits until the client has its answer.
		public void Search(string query, string mode)
		{
			Menu("menuSearchNew");
			Get<TextBox>("searchQueryTb").Text = query;
			Get<RadioButton>("searchMode" + mode + "Rb").Checked = true;
			Click("searchStartBtn");
			// Waits until the form's loaderTimer is off, taken here as the sign that the answer
			// was handled.
			WaitFor(() => !Get<System.Windows.Forms.Timer>("loaderTimer").Enabled);
		}

		public void Dispose()
		{
			// Stops the answering timer before the form closes, and stops the server last.
			watcher.Stop();
			Form.Close();
			Form.Dispose();
			Server.Stop();
		}
	}
}
