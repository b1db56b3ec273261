/*
 * Drives whole user flows through the Client harness: searching in three modes, paging with More,
 * fetching a song text and finding it cached after a restart, browsing and deleting cached artists
 * and songs, exporting a song to a file, saving settings, and a refused registration. Each Client
 * rewrites the settings and cache files, except the restart step, which passes nulls to keep them.
 * Request counts and contents are checked through the server's Requests list, and message boxes
 * through Messages.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace LyricsFinder
{
	public class JobTests
	{
		[Fact]
		public void SearchListsResultsByTitleArtistAndText()
		{
			// The one cached song makes the later artist search return one cached match and one
			// uncached match.
			using (Client client = new Client(cache: Client.CachedSong("Glass Harbor", "Salt and Static", "glass-harbor/salt-and-static", "Salt")))
			{
				ListView results = client.Get<ListView>("searchResultsLv");
				client.Search("RAIN", "Title");
				Assert.Equal("Stand-in lyrics server", client.Get<Label>("searchAdsTitleLbl").Text);
				Assert.True(client.Get<Panel>("searchResultsPanel").Visible);
				Assert.Equal("Found 1 matches. Texts in the cache are marked green.", client.Get<Label>("searchResultsDescLbl").Text);
				Assert.Equal("Copper Rain", results.Items[0].SubItems[2].Text);

				// Searching "glass" by artist gives two rows. The second is the cached song,
				// marked ForestGreen, and the first is not.
				client.Search("glass", "Artist");
				Assert.Equal(2, results.Items.Count);
				Assert.Equal(Color.ForestGreen, results.Items[1].BackColor);
				Assert.NotEqual(Color.ForestGreen, results.Items[0].BackColor);

				client.Search("gears", "Text");
				Assert.Equal("Don't Stop the Clockwork", results.Items[0].SubItems[2].Text);

				// An empty query and an unmatched query each raise one message box, and the
				// harness records them in that order.
				client.Search("", "Title");
				client.Search("nothing like this", "Title");
				Assert.Equal(new[] { "Search: Enter a query.", "Search: Nothing was found." }, client.Messages);
			}
		}
	
		[Fact]
		public void MoreAddsTheNextPageUntilTheLast()
		{
			using (Client client = new Client())
			{
				// With five results per request, the text search for "the" first shows five rows
				// and keeps More enabled.
				client.Search("the", "Text");
				ListView results = client.Get<ListView>("searchResultsLv");
				Assert.Equal(5, results.Items.Count);
				Assert.True(client.Get<Button>("searchResultsMoreBtn").Enabled);

				// More fetches the next page. The third request carries offset 5 and step 5, a
				// sixth row numbered 6 is added, and More then turns off because the last page is
				// reached.
				client.Click("searchResultsMoreBtn");
				client.WaitFor(() => results.Items.Count == 6);
				Assert.Equal("6", results.Items[5].Text);
				Assert.Contains("&offset=5&step=5&", client.Server.Requests[2]);
				Assert.False(client.Get<Button>("searchResultsMoreBtn").Enabled);
			}
		}

		[Fact]
		public void TextIsFetchedThenCachedAcrossARestart()
		{
			using (Client client = new Client())
			{
				client.Search("copper", "Title");
				// Fetching a text turns its search row green and raises the cache count to 1.
				ListView results = client.Pick("searchResultsLv", 0);
				client.Click("searchResultsGetTextBtn");
				client.WaitFor(() => client.Get<Panel>("songPanel").Visible);

				Assert.Equal("Copper rain is falling on the town\r\nEvery roof is singing, coming down", client.Get<TextBox>("songTextTb").Text);
				Assert.Equal("Velvet Engine", client.Get<Label>("songArtistLbl").Text);
				Assert.Equal(Color.ForestGreen, results.Items[0].BackColor);
				Assert.Equal("Texts in cache: 1", client.Get<Label>("homeCachedTextsCountLbl").Text);
			}
			// The second Client keeps both files, so a count of 1 shows that the fetched text was
			// written to disk.
			using (Client client = new Client(null, null))
			{
				Assert.Equal("Texts in cache: 1", client.Get<Label>("homeCachedTextsCountLbl").Text);
				client.Search("copper", "Title");
				client.Pick("searchResultsLv", 0);
				client.Click("searchResultsGetTextBtn");
				// The song panel shows at once without WaitFor, and the server saw only the
				// search's two requests, so the text came from the cache.
				Assert.True(client.Get<Panel>("songPanel").Visible);
				Assert.Equal(2, client.Server.Requests.Count);
				Assert.Equal("Texts in cache: 1", client.Get<Label>("homeCachedTextsCountLbl").Text);
			}
		}

		[Fact]
		public void CacheListsArtistsAndSongsAndDeletesThemAfterAsking()
		{
			// Three songs by two artists. Glass Harbor has two, so its row reads [2].
			string cache = Client.CachedSong("Glass Harbor", "Salt and Static", "glass-harbor/salt-and-static", "Salt text")
				+ Client.CachedSong("Glass Harbor", "Paper Lanterns", "glass-harbor/paper-lanterns", "Lantern text")
				+ Client.CachedSong("Marlow Finch", "Quiet Orchard", "marlow-finch/quiet-orchard", "Orchard text");
			using (Client client = new Client(cache: cache))
			{
				client.Click("homeCacheBtn");
				ListView artists = client.Get<ListView>("cacheArtistsLv");
				Assert.Equal(new[] { "Glass Harbor [2]", "Marlow Finch [1]" }, new[] { artists.Items[0].Text, artists.Items[1].Text });
				Assert.Equal("You have 3 songs by 2 artists. They can be read without the internet.", client.Get<Label>("cacheArtistsDescLbl").Text);

				client.Pick("cacheArtistsLv", 0);
				client.Click("cacheArtistsSongsBtn");
				ListView songs = client.Get<ListView>("cacheSongsLv");
				// Paper Lanterns is listed first, ahead of the song cached before it.
				Assert.Equal(new[] { "Paper Lanterns", "Salt and Static" }, new[] { songs.Items[0].Text, songs.Items[1].Text });

				// Index 1 picks Salt and Static, and its text opens on the song screen.
				client.Pick("cacheSongsLv", 1);
				client.Click("cacheSongsGetTextBtn");
				Assert.Equal("Salt text", client.Get<TextBox>("songTextTb").Text);
				client.Click("songBackBtn");

				// Answering No keeps both songs. Answering Yes then deletes the still-selected
				// Salt and Static.
				client.Answer = DialogResult.No;
				client.Click("cacheSongsDeleteBtn");
				Assert.Equal(2, songs.Items.Count);
				client.Answer = DialogResult.Yes;
				client.Click("cacheSongsDeleteBtn");
				Assert.Equal("Paper Lanterns", songs.Items[0].Text);
				Assert.Equal(1, songs.Items.Count);

				client.Click("cacheSongsBackBtn");
				// Deleting the Glass Harbor artist removes its last song. The three messages are
				// the two song prompts and this artist prompt, and one cached text is left.
				client.Pick("cacheArtistsLv", 0);
				client.Click("cacheArtistsDeleteBtn");
				Assert.Equal("Marlow Finch [1]", artists.Items[0].Text);
				Assert.Equal(1, artists.Items.Count);
				Assert.Equal(3, client.Messages.Count);
				Assert.Equal("Texts in cache: 1", client.Get<Label>("homeCachedTextsCountLbl").Text);
			}
		}

		[Fact]
		public void ExportSavesTheSongUnderItsHeader()
		{
			// A random name under the temp folder, which the harness types into the save dialog.
			string file = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() + ".txt");
			using (Client client = new Client(cache: Client.CachedSong("Marlow Finch", "Quiet Orchard", "marlow-finch/quiet-orchard", "Orchard text")))
			{
				client.Click("homeCacheBtn");
				client.Pick("cacheArtistsLv", 0);
				client.Click("cacheArtistsSongsBtn");
				client.Pick("cacheSongsLv", 0);
				client.Click("cacheSongsGetTextBtn");
				// SaveAs is set before the click because the dialog blocks until the timer fills
				// it in.
				client.SaveAs = file;
				client.Click("songExportBtn");
			}
			// The file is read after the Client is disposed. It holds the header line, a dashed
			// rule and the text, joined with \n.
			Assert.Equal("Marlow Finch - Quiet Orchard\n---------------------\nOrchard text", File.ReadAllText(file));
		}

		[Fact]
		public void SettingsAreSavedAndAppliedAtOnce()
		{
			using (Client client = new Client())
			{
				client.Menu("menuSettings");
				// Index 1 selects Russian, which is saved as language=ru.
				client.Get<ComboBox>("settingsLangDl").SelectedIndex = 1;
				client.Get<NumericUpDown>("settingsResultPerRequestUd").Value = 10;
				client.Click("settingsSaveBtn");

				// Saving writes the file with \n line ends and relabels the screens in Russian at
				// once.
				Assert.Equal("language=ru\nresultsPerRequest=10\nregistered=0\n", File.ReadAllText(Path.Combine(Client.Folder, "settings.dat")));
				Assert.Equal("Поиск", client.Get<Button>("homeNewSearchBtn").Text);
				Assert.Equal("Настройки", client.Get<Label>("settingsH1Lbl").Text);
				// With ten results per request, the same search now returns all six matches in one
				// page.
				client.Search("the", "Text");
				Assert.Equal(6, client.Get<ListView>("searchResultsLv").Items.Count);
			}
		}

		[Fact]
		public void RegistrationIsRefusedAndTheProgramStaysDemo()
		{
			using (Client client = new Client())
			{
				client.Menu("menuAbout");
				client.Get<TextBox>("aboutRegistrationCodeTb").Text = "1234-5678";
				client.Click("aboutRegistrationBtn");
				// The button becoming enabled again is waited on as the sign that the refusal came
				// back.
				client.WaitFor(() => client.Get<Button>("aboutRegistrationBtn").Enabled);

				Assert.Contains("&code=1234-5678", client.Server.Requests[0]);
				Assert.Equal(new[] { "Registration: The registration code is wrong." }, client.Messages);
				Assert.True(client.Get<Label>("aboutDemoVersionLbl").Visible);
				// The refusal leaves the demo label showing and registered=0 in the file.
				Assert.Contains("registered=0", File.ReadAllText(Path.Combine(Client.Folder, "settings.dat")));
			}
		}
	}
}
