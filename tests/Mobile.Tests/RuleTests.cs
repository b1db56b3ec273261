/*
 * Checks the form's rules by calling its public methods directly instead of clicking. It covers
 * how request callbacks treat failures and special answers, whether the cache survives a save and
 * reload, deletion by url or by artist, and whether the settings file sets language, page size and
 * labels at startup. The shared Cached text holds three songs, two of them by one artist, and one
 * has a CRLF inside its text.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace LyricsFinder
{
	public class RuleTests
	{
		private static readonly string Cached = Client.CachedSong("Glass Harbor", "Salt and Static", "glass-harbor/salt-and-static", "Salt\r\nStatic")
			+ Client.CachedSong("Glass Harbor", "Paper Lanterns", "glass-harbor/paper-lanterns", "Lanterns")
			+ Client.CachedSong("Marlow Finch", "Quiet Orchard", "marlow-finch/quiet-orchard", "Orchard");

		[Fact]
		public void CallbacksHandleErrorDeniedDemoAndEmptyAnswers()
		{
			using (Client client = new Client())
			{
				// Stopping the server makes the download fail, which WebRequestThread reports as
				// "error". The search screen stays as it was, with its button enabled and no
				// message raised.
				client.Server.Stop();
				client.Search("copper", "Title");
				Assert.False(client.Get<Panel>("searchResultsPanel").Visible);
				Assert.True(client.Get<Button>("searchStartBtn").Enabled);
				Assert.Empty(client.Messages);

				// Here the callbacks run on the test thread. "denied" puts the program back to
				// demo with a message, "demo" reports the limit, an empty text answer gets its own
				// message, and "error" adds none.
				client.Form.searchRequestCallback("denied");
				client.Form.searchRequestCallback("demo");
				client.Form.songTextRequestCallback("");
				client.Form.songTextRequestCallback("error");
				Assert.Equal(new[] { "Search: Access denied. The program is a demo version again.", "Search: The demo version's limit is reached.",
					"Lyrics Finder: Oops! We've got an empty answer, try again ;)" }, client.Messages);
				Assert.Contains("registered=0", File.ReadAllText(Path.Combine(Client.Folder, "settings.dat")));
				Assert.Equal("Demo version", client.Get<Label>("homeVersionTypeLbl").Text);
			}
		}

		[Fact]
		public void CacheKeepsEverySongThroughSaveAndLoad()
		{
			using (Client client = new Client(cache: Cached))
			{
				// Saving and then reloading must keep all three songs and the CRLF inside a text.
				client.Form.saveSongsToCache();
				client.Form.loadSongsFromCache();
				Assert.Equal("Texts in cache: 3", client.Get<Label>("homeCachedTextsCountLbl").Text);
				Assert.Equal("Salt\r\nStatic", client.Form.getSongTextFromCache("glass-harbor/salt-and-static"));
			}
		}

		[Fact]
		public void DeleteSongsByUrlOrByArtist()
		{
			using (Client client = new Client(cache: Cached))
			{
				// Deleting by url removes one song. Deleting by artist removes the rest of that
				// artist's songs and rewrites cache.dat without them, while other artists stay.
				client.Form.deleteSongs("glass-harbor/salt-and-static", "url");
				Assert.Equal(1, client.Form.getArtistSongsCount("Glass Harbor"));
				Assert.Equal(1, client.Form.getArtistSongsCount("Marlow Finch"));

				client.Form.deleteSongs("Glass Harbor", "artist");
				Assert.Equal(0, client.Form.getArtistSongsCount("Glass Harbor"));
				Assert.Equal("Orchard", client.Form.getSongTextFromCache("marlow-finch/quiet-orchard"));
				Assert.DoesNotContain("Lanterns", File.ReadAllText(Path.Combine(Client.Folder, "cache.dat")));
			}
		}

		[Fact]
		public void SettingsAndLanguageAreLoadedFromTheirFiles()
		{
			// Russian with 15 results per request. The combo box index, the counter and the
			// Russian labels show the file was applied at startup.
			using (Client client = new Client("language=ru\r\nresultsPerRequest=15\r\nregistered=0\r\n"))
			{
				Assert.Equal(1, client.Get<ComboBox>("settingsLangDl").SelectedIndex);
				Assert.Equal(15, client.Get<NumericUpDown>("settingsResultPerRequestUd").Value);
				Assert.Equal("Демо версия", client.Get<Label>("homeVersionTypeLbl").Text);
				Assert.Equal("Меню", client.Get<MenuItem>("menuMenu").Text);
				Assert.Equal("Текстов в кеше: 0", client.Get<Label>("homeCachedTextsCountLbl").Text);
				client.Menu("menuAbout");
				Assert.True(client.Get<Label>("aboutDemoVersionLbl").Visible);
				Assert.False(client.Get<Label>("aboutFullVersionLbl").Visible);
			}
		}
	}
}
