/*
 * Runs a lyrics client in one form that switches between eight full-screen panels by hiding all of
 * them and showing one. Searches, text lookups and registration build query URLs on SERVER and
 * pass them to WebRequestThread. Replies come back in callbacks that move onto the UI thread with
 * Invoke and then parse the text with regular expressions. Fetched texts are kept in cacheSongs
 * and written to a hand-built XML file, which is reread after each change so the list stays sorted
 * by title. Settings and language strings come from key=value files, and mainForm_Load must load
 * them before any handler reads settings or lang.
 */
using System;
using System.Drawing;
using System.Collections;
using System.Windows.Forms;
using System.Text;
using System.Data;
using System.Text.RegularExpressions;
using System.Diagnostics;
using System.Collections.Generic;
using System.Runtime.InteropServices;

using System.IO;

namespace LyricsFinder
{
	/// <summary>
	/// All handlers share the form's state fields: search mode and offset, the back direction, the
	/// cache list, settings and lang. InitializeComponent places the panels at scattered positions,
	/// and mainForm_Load docks them to fill the client area.
	/// </summary>
	public class mainForm : System.Windows.Forms.Form
	{
		private System.Windows.Forms.MainMenu mainMenu;
		private System.Windows.Forms.ListView searchResultsLv;
		private System.Windows.Forms.ColumnHeader columnHeader1;
		private System.Windows.Forms.ColumnHeader columnHeader2;
		private System.Windows.Forms.ColumnHeader columnHeader3;
		private System.Windows.Forms.MenuItem menuMenu;
		private System.Windows.Forms.MenuItem menuSearch;
		private System.Windows.Forms.MenuItem menuSearchNew;
		private System.Windows.Forms.MenuItem menuCacheSongs;
		private System.Windows.Forms.Panel homePanel;
		private System.Windows.Forms.Label homeSloganLbl;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Panel searchPanel;
		private System.Windows.Forms.TextBox searchQueryTb;
		private System.Windows.Forms.Label searchH1Lbl;
		private System.Windows.Forms.Panel panel2;
		private System.Windows.Forms.RadioButton searchModeTextRb;
		private System.Windows.Forms.RadioButton searchModeArtistRb;
		private System.Windows.Forms.RadioButton searchModeTitleRb;
		private System.Windows.Forms.Button searchStartBtn;
		private System.Windows.Forms.Panel searchResultsPanel;
		private System.Windows.Forms.Label searchResultsDescLbl;
		private System.Windows.Forms.Button searchResultsBackBtn;
		private System.Windows.Forms.Label searchResultsH1Lbl;
		private System.Windows.Forms.Label homeCachedTextsCountLbl;
		private System.Windows.Forms.Button searchResultsGetTextBtn;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Panel songPanel;
		private System.Windows.Forms.Label songArtistLbl;
		private System.Windows.Forms.TextBox songTextTb;
		private System.Windows.Forms.Button songBackBtn;
		private System.Windows.Forms.Label songTitleLbl;
		private System.Windows.Forms.Button searchResultsMoreBtn;
		private System.Windows.Forms.Panel cacheSongsPanel;
		private System.Windows.Forms.Button cacheSongsGetTextBtn;
		private System.Windows.Forms.Label cacheSongsDescLbl;
		private System.Windows.Forms.Button cacheSongsBackBtn;
		private System.Windows.Forms.Label cacheSongsH1Lbl;
		private System.Windows.Forms.ListView cacheSongsLv;
		private System.Windows.Forms.ColumnHeader columnHeader4;
		private System.Windows.Forms.ColumnHeader columnHeader5;
		private System.Windows.Forms.ColumnHeader columnHeader6;
		private System.Windows.Forms.Panel aboutPanel;
		private System.Windows.Forms.Label aboutVersionLbl;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.Label aboutDescLbl;
		private System.Windows.Forms.Label aboutAuthorLbl;
		private System.Windows.Forms.MenuItem menuHome;
		private System.Windows.Forms.MenuItem menuAbout;
		private System.Windows.Forms.MenuItem menuExit;
		private System.Windows.Forms.Button homeCacheBtn;
		private System.Windows.Forms.Button homeNewSearchBtn;
		private System.Windows.Forms.Label searchAdsTextLbl;
		private System.Windows.Forms.Label searchAdsTitleLbl;
		private System.Windows.Forms.ImageList loader24ImgList;
		private System.Windows.Forms.Timer loaderTimer;
		private System.Windows.Forms.PictureBox searchLoaderPb;
		private System.Windows.Forms.ImageList loader48ImgList;
		private System.Windows.Forms.Label searchQueryLbl;
		private System.Windows.Forms.Panel settingsPanel;
		private System.Windows.Forms.ComboBox settingsLangDl;
		private System.Windows.Forms.Button settingsSaveBtn;
		private System.Windows.Forms.Label settingsLanguageLbl;
		private System.Windows.Forms.Label settingsH1Lbl;
		private System.Windows.Forms.MenuItem menuSettings;
		private System.Windows.Forms.NumericUpDown settingsResultPerRequestUd;
		private System.Windows.Forms.Label settingsResultsCountLbl;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.ImageList icons56ImgList;
		private System.Windows.Forms.Panel cacheArtistsPanel;
		private System.Windows.Forms.Button cacheArtistsSongsBtn;
		private System.Windows.Forms.Button cacheArtistsBackBtn;
		private System.Windows.Forms.Label cacheArtistsH1Lbl;
		private System.Windows.Forms.ListView cacheArtistsLv;
		private System.Windows.Forms.ColumnHeader columnHeader7;
		private System.Windows.Forms.ColumnHeader columnHeader8;
		private System.Windows.Forms.Label cacheArtistsDescLbl;
		private System.Windows.Forms.ImageList icons28ImgList;
		private System.Windows.Forms.Button cacheArtistsDeleteBtn;
		private System.Windows.Forms.Button cacheSongsDeleteBtn;
		private System.Windows.Forms.Button songExportBtn;
		private System.Windows.Forms.SaveFileDialog songSaveFileDialog;
		private System.Windows.Forms.Panel searchResultsBtnsPanel;
		private System.Windows.Forms.Panel songBtnsPanel;
		private System.Windows.Forms.Panel cacheArtistsBtnsPanel;
		private System.Windows.Forms.Panel cacheSongsBtnsPanel;
		private System.Windows.Forms.Panel settingsBtnsPanel;
		private System.Windows.Forms.Panel homeBtnsPanel;
		private System.Windows.Forms.Label aboutEnterCodeLbl;
		private System.Windows.Forms.Button aboutRegistrationBtn;
		private System.Windows.Forms.TextBox aboutRegistrationCodeTb;
		private System.Windows.Forms.Label aboutDemoVersionLbl;
		private System.Windows.Forms.Label aboutFullVersionLbl;
		private System.Windows.Forms.Label homeVersionTypeLbl;
		private System.Windows.Forms.Button searchBackBtn;
		private TransparentPictureBox tPb;

		//=========================================
		private System.ComponentModel.IContainer components = null;
		/// <summary>
		/// Base of every request URL; each caller appends a query string that starts with '?'.
		/// </summary>
		private string SERVER = "http://www.lyricsserver.example/remote/lyrics-finder/";

		/// <summary>
		/// In-memory copy of cache.dat. Each loadSongsFromCache replaces it and sorts it by title,
		/// and lookups scan it by url.
		/// </summary>
		private List<Song> cacheSongs = new List<Song>();

		/// <summary>
		/// Holds title, artist or text, set from the radio buttons in searchStartBtn_Click and sent
		/// as the mode parameter.
		/// </summary>
		private string searchMode = "title";
		/// <summary>
		/// Index of the first requested result. 0 marks a fresh search that clears the list, and
		/// each More click adds resultsPerRequest.
		/// </summary>
		private int searchOffset = 0;

		/// <summary>
		/// Holds search or cache. It decides which list songTextRequestCallback reads the focused
		/// item from and which panel songBackBtn returns to.
		/// </summary>
		private string songBackBtnDirection = "search";

		/// <summary>
		/// The data files sit beside the executing assembly, so saving needs write access to that
		/// folder.
		/// </summary>
		private string CACHE_SONGS_FILE = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + @"\cache.dat";
		private string SETTINGS_FILE = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + @"\settings.dat";
		/// <summary>
		/// A language file is named from settings["language"] plus .dat, so ru maps to
		/// languages\ru.dat.
		/// </summary>
		private string LANGUAGES_FOLDER = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location) + @"\languages\";

		/// <summary>
		/// Orders Song values by title with String.Compare; loadSongsFromCache uses it to sort
		/// cacheSongs after every load.
		/// </summary>
		public class SongComparerByTitle : IComparer<Song>
		{
			public int Compare(Song s1, Song s2)
			{
				return String.Compare(s1.title, s2.title);
			}
		}

		//===================================
		// Таймер лоадера
		private int loaderIndex = 0;

		//====================================

		// Структура для хранения песен
		public struct Song
		{
			public string artist;
			public string title;
			public string url;
			public string text;
		}

		// Настройки
		private Dictionary<string, string> settings = new Dictionary<string, string>();

		// Язык
		private Dictionary<string, string> lang = new Dictionary<string, string>();

		// deviceUniqueID
		private string deviceUniqueID = "";

		/// <summary>
		/// Builds the controls only; settings, language, cache and the text overlay are set up
		/// later in mainForm_Load.
		/// </summary>
		public mainForm()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// BitBlt, GetDC and ReleaseDC are native imports from coredll.dll that
		/// TransparentPictureBox uses to copy screen pixels onto its own paint surface.
		/// </summary>
		[DllImport("coredll.dll")]
		private static extern bool BitBlt(IntPtr hdcDest, int nXDest, int nYDest, int nWidth,
			int nHeight, IntPtr hdcSrc, int nXSrc, int nYSrc, int dwRop);
		[DllImport("coredll.dll")]
		public static extern IntPtr GetDC(IntPtr hWnd);
		[DllImport("coredll.dll")]
		public static extern int ReleaseDC(IntPtr hWnd, IntPtr hDC);

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            System.Windows.Forms.ListViewItem listViewItem1 = new System.Windows.Forms.ListViewItem();
            System.Windows.Forms.ListViewItem listViewItem2 = new System.Windows.Forms.ListViewItem();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(
                typeof(mainForm));
            System.Windows.Forms.ListViewItem listViewItem3 = new System.Windows.Forms.ListViewItem();
            System.Windows.Forms.ListViewItem listViewItem4 = new System.Windows.Forms.ListViewItem();
            System.Windows.Forms.ListViewItem listViewItem5 = new System.Windows.Forms.ListViewItem();
            System.Windows.Forms.ListViewItem listViewItem6 = new System.Windows.Forms.ListViewItem();
            this.mainMenu = new System.Windows.Forms.MainMenu();
            this.menuMenu = new System.Windows.Forms.MenuItem();
            this.menuHome = new System.Windows.Forms.MenuItem();
            this.menuSettings = new System.Windows.Forms.MenuItem();
            this.menuAbout = new System.Windows.Forms.MenuItem();
            this.menuExit = new System.Windows.Forms.MenuItem();
            this.menuSearch = new System.Windows.Forms.MenuItem();
            this.menuSearchNew = new System.Windows.Forms.MenuItem();
            this.menuCacheSongs = new System.Windows.Forms.MenuItem();
            this.searchResultsLv = new System.Windows.Forms.ListView();
            this.columnHeader1 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader2 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader3 = new System.Windows.Forms.ColumnHeader();
            this.homePanel = new System.Windows.Forms.Panel();
            this.homeVersionTypeLbl = new System.Windows.Forms.Label();
            this.homeBtnsPanel = new System.Windows.Forms.Panel();
            this.homeCacheBtn = new System.Windows.Forms.Button();
            this.homeCachedTextsCountLbl = new System.Windows.Forms.Label();
            this.homeNewSearchBtn = new System.Windows.Forms.Button();
            this.label2 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.homeSloganLbl = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.searchPanel = new System.Windows.Forms.Panel();
            this.searchBackBtn = new System.Windows.Forms.Button();
            this.searchLoaderPb = new System.Windows.Forms.PictureBox();
            this.searchAdsTextLbl = new System.Windows.Forms.Label();
            this.searchAdsTitleLbl = new System.Windows.Forms.Label();
            this.searchStartBtn = new System.Windows.Forms.Button();
            this.panel2 = new System.Windows.Forms.Panel();
            this.searchModeTextRb = new System.Windows.Forms.RadioButton();
            this.searchModeArtistRb = new System.Windows.Forms.RadioButton();
            this.searchModeTitleRb = new System.Windows.Forms.RadioButton();
            this.searchQueryLbl = new System.Windows.Forms.Label();
            this.searchQueryTb = new System.Windows.Forms.TextBox();
            this.searchH1Lbl = new System.Windows.Forms.Label();
            this.searchResultsPanel = new System.Windows.Forms.Panel();
            this.searchResultsBtnsPanel = new System.Windows.Forms.Panel();
            this.searchResultsBackBtn = new System.Windows.Forms.Button();
            this.searchResultsGetTextBtn = new System.Windows.Forms.Button();
            this.searchResultsMoreBtn = new System.Windows.Forms.Button();
            this.searchResultsDescLbl = new System.Windows.Forms.Label();
            this.searchResultsH1Lbl = new System.Windows.Forms.Label();
            this.songPanel = new System.Windows.Forms.Panel();
            this.songBtnsPanel = new System.Windows.Forms.Panel();
            this.songBackBtn = new System.Windows.Forms.Button();
            this.songExportBtn = new System.Windows.Forms.Button();
            this.songTitleLbl = new System.Windows.Forms.Label();
            this.songArtistLbl = new System.Windows.Forms.Label();
            this.songTextTb = new System.Windows.Forms.TextBox();
            this.cacheSongsPanel = new System.Windows.Forms.Panel();
            this.cacheSongsBtnsPanel = new System.Windows.Forms.Panel();
            this.cacheSongsBackBtn = new System.Windows.Forms.Button();
            this.cacheSongsDeleteBtn = new System.Windows.Forms.Button();
            this.cacheSongsGetTextBtn = new System.Windows.Forms.Button();
            this.cacheSongsDescLbl = new System.Windows.Forms.Label();
            this.cacheSongsH1Lbl = new System.Windows.Forms.Label();
            this.cacheSongsLv = new System.Windows.Forms.ListView();
            this.columnHeader4 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader5 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader6 = new System.Windows.Forms.ColumnHeader();
            this.icons28ImgList = new System.Windows.Forms.ImageList();
            this.aboutPanel = new System.Windows.Forms.Panel();
            this.aboutFullVersionLbl = new System.Windows.Forms.Label();
            this.aboutDemoVersionLbl = new System.Windows.Forms.Label();
            this.aboutEnterCodeLbl = new System.Windows.Forms.Label();
            this.aboutRegistrationBtn = new System.Windows.Forms.Button();
            this.aboutRegistrationCodeTb = new System.Windows.Forms.TextBox();
            this.aboutDescLbl = new System.Windows.Forms.Label();
            this.aboutAuthorLbl = new System.Windows.Forms.Label();
            this.aboutVersionLbl = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.loader24ImgList = new System.Windows.Forms.ImageList();
            this.loaderTimer = new System.Windows.Forms.Timer();
            this.loader48ImgList = new System.Windows.Forms.ImageList();
            this.settingsPanel = new System.Windows.Forms.Panel();
            this.settingsBtnsPanel = new System.Windows.Forms.Panel();
            this.settingsSaveBtn = new System.Windows.Forms.Button();
            this.settingsResultPerRequestUd = new System.Windows.Forms.NumericUpDown();
            this.settingsResultsCountLbl = new System.Windows.Forms.Label();
            this.settingsLangDl = new System.Windows.Forms.ComboBox();
            this.settingsLanguageLbl = new System.Windows.Forms.Label();
            this.settingsH1Lbl = new System.Windows.Forms.Label();
            this.icons56ImgList = new System.Windows.Forms.ImageList();
            this.cacheArtistsPanel = new System.Windows.Forms.Panel();
            this.cacheArtistsBtnsPanel = new System.Windows.Forms.Panel();
            this.cacheArtistsSongsBtn = new System.Windows.Forms.Button();
            this.cacheArtistsDeleteBtn = new System.Windows.Forms.Button();
            this.cacheArtistsBackBtn = new System.Windows.Forms.Button();
            this.cacheArtistsDescLbl = new System.Windows.Forms.Label();
            this.cacheArtistsH1Lbl = new System.Windows.Forms.Label();
            this.cacheArtistsLv = new System.Windows.Forms.ListView();
            this.columnHeader7 = new System.Windows.Forms.ColumnHeader();
            this.columnHeader8 = new System.Windows.Forms.ColumnHeader();
            this.songSaveFileDialog = new System.Windows.Forms.SaveFileDialog();
            this.homePanel.SuspendLayout();
            this.homeBtnsPanel.SuspendLayout();
            this.searchPanel.SuspendLayout();
            this.panel2.SuspendLayout();
            this.searchResultsPanel.SuspendLayout();
            this.searchResultsBtnsPanel.SuspendLayout();
            this.songPanel.SuspendLayout();
            this.songBtnsPanel.SuspendLayout();
            this.cacheSongsPanel.SuspendLayout();
            this.cacheSongsBtnsPanel.SuspendLayout();
            this.aboutPanel.SuspendLayout();
            this.settingsPanel.SuspendLayout();
            this.settingsBtnsPanel.SuspendLayout();
            this.cacheArtistsPanel.SuspendLayout();
            this.cacheArtistsBtnsPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // mainMenu
            // 
            this.mainMenu.MenuItems.Add(this.menuMenu);
            this.mainMenu.MenuItems.Add(this.menuSearch);
            // 
            // menuMenu
            // 
            this.menuMenu.MenuItems.Add(this.menuHome);
            this.menuMenu.MenuItems.Add(this.menuSettings);
            this.menuMenu.MenuItems.Add(this.menuAbout);
            this.menuMenu.MenuItems.Add(this.menuExit);
            this.menuMenu.Text = "Меню";
            // 
            // menuHome
            // 
            this.menuHome.Text = "Главное меню";
            this.menuHome.Click += new System.EventHandler(this.menuHome_Click);
            // 
            // menuSettings
            // 
            this.menuSettings.Text = "Опции";
            this.menuSettings.Click += new System.EventHandler(this.menuSettings_Click);
            // 
            // menuAbout
            // 
            this.menuAbout.Text = "О программе";
            this.menuAbout.Click += new System.EventHandler(this.menuAbout_Click);
            // 
            // menuExit
            // 
            this.menuExit.Text = "Выход";
            this.menuExit.Click += new System.EventHandler(this.menuExit_Click);
            // 
            // menuSearch
            // 
            this.menuSearch.MenuItems.Add(this.menuSearchNew);
            this.menuSearch.MenuItems.Add(this.menuCacheSongs);
            this.menuSearch.Text = "Поиск";
            // 
            // menuSearchNew
            // 
            this.menuSearchNew.Text = "Новый";
            this.menuSearchNew.Click += new System.EventHandler(this.menuSearchNew_Click);
            // 
            // menuCacheSongs
            // 
            this.menuCacheSongs.Text = "Кэш";
            this.menuCacheSongs.Click += new System.EventHandler(this.menuCacheSongs_Click);
            // 
            // searchResultsLv
            // 
            this.searchResultsLv.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(9)))), ((int)(((byte)(66)))), ((int)(((byte)(108)))));
            this.searchResultsLv.Columns.Add(this.columnHeader1);
            this.searchResultsLv.Columns.Add(this.columnHeader2);
            this.searchResultsLv.Columns.Add(this.columnHeader3);
            this.searchResultsLv.ForeColor = System.Drawing.Color.Gainsboro;
            this.searchResultsLv.FullRowSelect = true;
            this.searchResultsLv.Location = new System.Drawing.Point(5, 69);
            this.searchResultsLv.Name = "searchResultsLv";
            this.searchResultsLv.Size = new System.Drawing.Size(230, 158);
            this.searchResultsLv.TabIndex = 0;
            this.searchResultsLv.View = System.Windows.Forms.View.Details;
            // 
            // columnHeader1
            // 
            this.columnHeader1.Text = "#";
            this.columnHeader1.Width = 30;
            // 
            // columnHeader2
            // 
            this.columnHeader2.Text = "Исполнитель";
            this.columnHeader2.Width = 86;
            // 
            // columnHeader3
            // 
            this.columnHeader3.Text = "Композиция";
            this.columnHeader3.Width = 98;
            // 
            // homePanel
            // 
            this.homePanel.AutoScroll = true;
            this.homePanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.homePanel.Controls.Add(this.homeVersionTypeLbl);
            this.homePanel.Controls.Add(this.homeBtnsPanel);
            this.homePanel.Controls.Add(this.label2);
            this.homePanel.Controls.Add(this.label5);
            this.homePanel.Controls.Add(this.homeSloganLbl);
            this.homePanel.Controls.Add(this.label1);
            this.homePanel.Location = new System.Drawing.Point(21, 21);
            this.homePanel.Name = "homePanel";
            this.homePanel.Size = new System.Drawing.Size(240, 270);
            // 
            // homeVersionTypeLbl
            // 
            this.homeVersionTypeLbl.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.homeVersionTypeLbl.ForeColor = System.Drawing.Color.LightGray;
            this.homeVersionTypeLbl.Location = new System.Drawing.Point(3, 5);
            this.homeVersionTypeLbl.Name = "homeVersionTypeLbl";
            this.homeVersionTypeLbl.Size = new System.Drawing.Size(132, 20);
            this.homeVersionTypeLbl.Text = "Демо версия";
            // 
            // homeBtnsPanel
            // 
            this.homeBtnsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.homeBtnsPanel.Controls.Add(this.homeCacheBtn);
            this.homeBtnsPanel.Controls.Add(this.homeCachedTextsCountLbl);
            this.homeBtnsPanel.Controls.Add(this.homeNewSearchBtn);
            this.homeBtnsPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.homeBtnsPanel.Location = new System.Drawing.Point(0, 151);
            this.homeBtnsPanel.Name = "homeBtnsPanel";
            this.homeBtnsPanel.Size = new System.Drawing.Size(240, 119);
            // 
            // homeCacheBtn
            // 
            this.homeCacheBtn.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
            this.homeCacheBtn.Location = new System.Drawing.Point(128, 23);
            this.homeCacheBtn.Name = "homeCacheBtn";
            this.homeCacheBtn.Size = new System.Drawing.Size(70, 29);
            this.homeCacheBtn.TabIndex = 7;
            this.homeCacheBtn.Text = "Кэш";
            this.homeCacheBtn.Click += new System.EventHandler(this.homeCacheBtn_Click);
            // 
            // homeCachedTextsCountLbl
            // 
            this.homeCachedTextsCountLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.homeCachedTextsCountLbl.Location = new System.Drawing.Point(6, 96);
            this.homeCachedTextsCountLbl.Name = "homeCachedTextsCountLbl";
            this.homeCachedTextsCountLbl.Size = new System.Drawing.Size(226, 20);
            this.homeCachedTextsCountLbl.Text = "Текстов в кеше: 3";
            // 
            // homeNewSearchBtn
            // 
            this.homeNewSearchBtn.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
            this.homeNewSearchBtn.Location = new System.Drawing.Point(41, 23);
            this.homeNewSearchBtn.Name = "homeNewSearchBtn";
            this.homeNewSearchBtn.Size = new System.Drawing.Size(66, 29);
            this.homeNewSearchBtn.TabIndex = 6;
            this.homeNewSearchBtn.Text = "Поиск";
            this.homeNewSearchBtn.Click += new System.EventHandler(this.homeNewSearchBtn_Click);
            // 
            // label2
            // 
            this.label2.Font = new System.Drawing.Font("Tahoma", 10F, System.Drawing.FontStyle.Bold);
            this.label2.ForeColor = System.Drawing.Color.GhostWhite;
            this.label2.Location = new System.Drawing.Point(191, 67);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(37, 13);
            this.label2.Text = "PRO";
            this.label2.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            // 
            // label5
            // 
            this.label5.Font = new System.Drawing.Font("Tahoma", 7F, System.Drawing.FontStyle.Regular);
            this.label5.ForeColor = System.Drawing.Color.LightGray;
            this.label5.Location = new System.Drawing.Point(205, 5);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(30, 12);
            this.label5.Text = "v2.0";
            this.label5.TextAlign = System.Drawing.ContentAlignment.TopRight;
            // 
            // homeSloganLbl
            // 
            this.homeSloganLbl.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.homeSloganLbl.ForeColor = System.Drawing.Color.Silver;
            this.homeSloganLbl.Location = new System.Drawing.Point(6, 126);
            this.homeSloganLbl.Name = "homeSloganLbl";
            this.homeSloganLbl.Size = new System.Drawing.Size(229, 20);
            this.homeSloganLbl.Text = "пой правильно :)";
            this.homeSloganLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            // 
            // label1
            // 
            this.label1.Font = new System.Drawing.Font("Tahoma", 28F, System.Drawing.FontStyle.Regular);
            this.label1.ForeColor = System.Drawing.Color.GhostWhite;
            this.label1.Location = new System.Drawing.Point(6, 69);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(229, 50);
            this.label1.Text = "Lyrics Finder";
            this.label1.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            // 
            // searchPanel
            // 
            this.searchPanel.AutoScroll = true;
            this.searchPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.searchPanel.Controls.Add(this.searchBackBtn);
            this.searchPanel.Controls.Add(this.searchLoaderPb);
            this.searchPanel.Controls.Add(this.searchAdsTextLbl);
            this.searchPanel.Controls.Add(this.searchAdsTitleLbl);
            this.searchPanel.Controls.Add(this.searchStartBtn);
            this.searchPanel.Controls.Add(this.panel2);
            this.searchPanel.Controls.Add(this.searchQueryLbl);
            this.searchPanel.Controls.Add(this.searchQueryTb);
            this.searchPanel.Controls.Add(this.searchH1Lbl);
            this.searchPanel.Location = new System.Drawing.Point(267, 21);
            this.searchPanel.Name = "searchPanel";
            this.searchPanel.Size = new System.Drawing.Size(240, 270);
            this.searchPanel.Visible = false;
            // 
            // searchBackBtn
            // 
            this.searchBackBtn.Location = new System.Drawing.Point(79, 145);
            this.searchBackBtn.Name = "searchBackBtn";
            this.searchBackBtn.Size = new System.Drawing.Size(80, 29);
            this.searchBackBtn.TabIndex = 10;
            this.searchBackBtn.Text = "Назад";
            this.searchBackBtn.Click += new System.EventHandler(this.searchBackBtn_Click);
            // 
            // searchLoaderPb
            // 
            this.searchLoaderPb.Location = new System.Drawing.Point(93, 94);
            this.searchLoaderPb.Name = "searchLoaderPb";
            this.searchLoaderPb.Size = new System.Drawing.Size(48, 48);
            this.searchLoaderPb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage;
            this.searchLoaderPb.Visible = false;
            // 
            // searchAdsTextLbl
            // 
            this.searchAdsTextLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.searchAdsTextLbl.Location = new System.Drawing.Point(3, 199);
            this.searchAdsTextLbl.Name = "searchAdsTextLbl";
            this.searchAdsTextLbl.Size = new System.Drawing.Size(232, 57);
            this.searchAdsTextLbl.Text = "Огромный выбор музыкальных файлов. Скачака без регисстрации и на большой скоррос" +
                "ти. Возможность докачки";
            this.searchAdsTextLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.searchAdsTextLbl.Visible = false;
            // 
            // searchAdsTitleLbl
            // 
            this.searchAdsTitleLbl.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold);
            this.searchAdsTitleLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.searchAdsTitleLbl.Location = new System.Drawing.Point(3, 164);
            this.searchAdsTitleLbl.Name = "searchAdsTitleLbl";
            this.searchAdsTitleLbl.Size = new System.Drawing.Size(232, 35);
            this.searchAdsTitleLbl.Text = "ПОСЕТИТЕ ЗАЙЦЕВ.НЕТ! - ЭТО САМЫЙ ЛУЧШИЙ ПОРТАЛ!!!";
            this.searchAdsTitleLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.searchAdsTitleLbl.Visible = false;
            // 
            // searchStartBtn
            // 
            this.searchStartBtn.Location = new System.Drawing.Point(79, 103);
            this.searchStartBtn.Name = "searchStartBtn";
            this.searchStartBtn.Size = new System.Drawing.Size(80, 29);
            this.searchStartBtn.TabIndex = 6;
            this.searchStartBtn.Text = "Искать";
            this.searchStartBtn.Click += new System.EventHandler(this.searchStartBtn_Click);
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.Color.SteelBlue;
            this.panel2.Controls.Add(this.searchModeTextRb);
            this.panel2.Controls.Add(this.searchModeArtistRb);
            this.panel2.Controls.Add(this.searchModeTitleRb);
            this.panel2.Location = new System.Drawing.Point(5, 63);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(230, 27);
            // 
            // searchModeTextRb
            // 
            this.searchModeTextRb.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.searchModeTextRb.ForeColor = System.Drawing.Color.White;
            this.searchModeTextRb.Location = new System.Drawing.Point(171, 3);
            this.searchModeTextRb.Name = "searchModeTextRb";
            this.searchModeTextRb.Size = new System.Drawing.Size(56, 20);
            this.searchModeTextRb.TabIndex = 2;
            this.searchModeTextRb.TabStop = false;
            this.searchModeTextRb.Text = "Текст";
            // 
            // searchModeArtistRb
            // 
            this.searchModeArtistRb.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.searchModeArtistRb.ForeColor = System.Drawing.Color.White;
            this.searchModeArtistRb.Location = new System.Drawing.Point(76, 3);
            this.searchModeArtistRb.Name = "searchModeArtistRb";
            this.searchModeArtistRb.Size = new System.Drawing.Size(94, 20);
            this.searchModeArtistRb.TabIndex = 1;
            this.searchModeArtistRb.TabStop = false;
            this.searchModeArtistRb.Text = "Исполнитель";
            // 
            // searchModeTitleRb
            // 
            this.searchModeTitleRb.Checked = true;
            this.searchModeTitleRb.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.searchModeTitleRb.ForeColor = System.Drawing.Color.White;
            this.searchModeTitleRb.Location = new System.Drawing.Point(3, 3);
            this.searchModeTitleRb.Name = "searchModeTitleRb";
            this.searchModeTitleRb.Size = new System.Drawing.Size(75, 20);
            this.searchModeTitleRb.TabIndex = 0;
            this.searchModeTitleRb.Text = "Название";
            // 
            // searchQueryLbl
            // 
            this.searchQueryLbl.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.searchQueryLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.searchQueryLbl.Location = new System.Drawing.Point(5, 39);
            this.searchQueryLbl.Name = "searchQueryLbl";
            this.searchQueryLbl.Size = new System.Drawing.Size(46, 20);
            this.searchQueryLbl.Text = "Запрос:";
            // 
            // searchQueryTb
            // 
            this.searchQueryTb.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.searchQueryTb.Location = new System.Drawing.Point(51, 36);
            this.searchQueryTb.Name = "searchQueryTb";
            this.searchQueryTb.Size = new System.Drawing.Size(184, 19);
            this.searchQueryTb.TabIndex = 1;
            // 
            // searchH1Lbl
            // 
            this.searchH1Lbl.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold);
            this.searchH1Lbl.ForeColor = System.Drawing.Color.GhostWhite;
            this.searchH1Lbl.Location = new System.Drawing.Point(5, 7);
            this.searchH1Lbl.Name = "searchH1Lbl";
            this.searchH1Lbl.Size = new System.Drawing.Size(230, 20);
            this.searchH1Lbl.Text = "Поиск";
            // 
            // searchResultsPanel
            // 
            this.searchResultsPanel.AutoScroll = true;
            this.searchResultsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.searchResultsPanel.Controls.Add(this.searchResultsBtnsPanel);
            this.searchResultsPanel.Controls.Add(this.searchResultsDescLbl);
            this.searchResultsPanel.Controls.Add(this.searchResultsH1Lbl);
            this.searchResultsPanel.Controls.Add(this.searchResultsLv);
            this.searchResultsPanel.Location = new System.Drawing.Point(513, 21);
            this.searchResultsPanel.Name = "searchResultsPanel";
            this.searchResultsPanel.Size = new System.Drawing.Size(240, 270);
            this.searchResultsPanel.Visible = false;
            // 
            // searchResultsBtnsPanel
            // 
            this.searchResultsBtnsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.searchResultsBtnsPanel.Controls.Add(this.searchResultsBackBtn);
            this.searchResultsBtnsPanel.Controls.Add(this.searchResultsGetTextBtn);
            this.searchResultsBtnsPanel.Controls.Add(this.searchResultsMoreBtn);
            this.searchResultsBtnsPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.searchResultsBtnsPanel.Location = new System.Drawing.Point(0, 237);
            this.searchResultsBtnsPanel.Name = "searchResultsBtnsPanel";
            this.searchResultsBtnsPanel.Size = new System.Drawing.Size(240, 33);
            // 
            // searchResultsBackBtn
            // 
            this.searchResultsBackBtn.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
            this.searchResultsBackBtn.Location = new System.Drawing.Point(5, 0);
            this.searchResultsBackBtn.Name = "searchResultsBackBtn";
            this.searchResultsBackBtn.Size = new System.Drawing.Size(65, 29);
            this.searchResultsBackBtn.TabIndex = 6;
            this.searchResultsBackBtn.Text = "Назад";
            this.searchResultsBackBtn.Click += new System.EventHandler(this.searchResultsBackBtn_Click);
            // 
            // searchResultsGetTextBtn
            // 
            this.searchResultsGetTextBtn.Location = new System.Drawing.Point(170, 0);
            this.searchResultsGetTextBtn.Name = "searchResultsGetTextBtn";
            this.searchResultsGetTextBtn.Size = new System.Drawing.Size(65, 29);
            this.searchResultsGetTextBtn.TabIndex = 8;
            this.searchResultsGetTextBtn.Text = "Текст";
            this.searchResultsGetTextBtn.Click += new System.EventHandler(this.searchResultsGetTextBtn_Click);
            // 
            // searchResultsMoreBtn
            // 
            this.searchResultsMoreBtn.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.searchResultsMoreBtn.Location = new System.Drawing.Point(87, 0);
            this.searchResultsMoreBtn.Name = "searchResultsMoreBtn";
            this.searchResultsMoreBtn.Size = new System.Drawing.Size(65, 29);
            this.searchResultsMoreBtn.TabIndex = 11;
            this.searchResultsMoreBtn.Text = "Еще";
            this.searchResultsMoreBtn.Click += new System.EventHandler(this.searchResultsMoreBtn_Click);
            // 
            // searchResultsDescLbl
            // 
            this.searchResultsDescLbl.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.searchResultsDescLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.searchResultsDescLbl.Location = new System.Drawing.Point(5, 36);
            this.searchResultsDescLbl.Name = "searchResultsDescLbl";
            this.searchResultsDescLbl.Size = new System.Drawing.Size(230, 30);
            this.searchResultsDescLbl.Text = "Найдено 45 совпадений. Тексты в кэше помеченны зеленым.";
            // 
            // searchResultsH1Lbl
            // 
            this.searchResultsH1Lbl.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold);
            this.searchResultsH1Lbl.ForeColor = System.Drawing.Color.GhostWhite;
            this.searchResultsH1Lbl.Location = new System.Drawing.Point(5, 7);
            this.searchResultsH1Lbl.Name = "searchResultsH1Lbl";
            this.searchResultsH1Lbl.Size = new System.Drawing.Size(230, 20);
            this.searchResultsH1Lbl.Text = "Результаты поиска";
            // 
            // songPanel
            // 
            this.songPanel.AutoScroll = true;
            this.songPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.songPanel.Controls.Add(this.songBtnsPanel);
            this.songPanel.Controls.Add(this.songTitleLbl);
            this.songPanel.Controls.Add(this.songArtistLbl);
            this.songPanel.Controls.Add(this.songTextTb);
            this.songPanel.Location = new System.Drawing.Point(21, 297);
            this.songPanel.Name = "songPanel";
            this.songPanel.Size = new System.Drawing.Size(240, 270);
            this.songPanel.Visible = false;
            // 
            // songBtnsPanel
            // 
            this.songBtnsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.songBtnsPanel.Controls.Add(this.songBackBtn);
            this.songBtnsPanel.Controls.Add(this.songExportBtn);
            this.songBtnsPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.songBtnsPanel.Location = new System.Drawing.Point(0, 237);
            this.songBtnsPanel.Name = "songBtnsPanel";
            this.songBtnsPanel.Size = new System.Drawing.Size(240, 33);
            // 
            // songBackBtn
            // 
            this.songBackBtn.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
            this.songBackBtn.Location = new System.Drawing.Point(5, 0);
            this.songBackBtn.Name = "songBackBtn";
            this.songBackBtn.Size = new System.Drawing.Size(65, 29);
            this.songBackBtn.TabIndex = 11;
            this.songBackBtn.Text = "Назад";
            this.songBackBtn.Click += new System.EventHandler(this.songBackBtn_Click);
            // 
            // songExportBtn
            // 
            this.songExportBtn.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
            this.songExportBtn.Location = new System.Drawing.Point(170, 0);
            this.songExportBtn.Name = "songExportBtn";
            this.songExportBtn.Size = new System.Drawing.Size(65, 29);
            this.songExportBtn.TabIndex = 19;
            this.songExportBtn.Text = "Экспорт";
            this.songExportBtn.Click += new System.EventHandler(this.songExportBtn_Click);
            // 
            // songTitleLbl
            // 
            this.songTitleLbl.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold);
            this.songTitleLbl.ForeColor = System.Drawing.Color.GhostWhite;
            this.songTitleLbl.Location = new System.Drawing.Point(5, 7);
            this.songTitleLbl.Name = "songTitleLbl";
            this.songTitleLbl.Size = new System.Drawing.Size(230, 20);
            this.songTitleLbl.Text = "Текст песни";
            // 
            // songArtistLbl
            // 
            this.songArtistLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.songArtistLbl.Location = new System.Drawing.Point(5, 28);
            this.songArtistLbl.Name = "songArtistLbl";
            this.songArtistLbl.Size = new System.Drawing.Size(230, 20);
            this.songArtistLbl.Text = "Исполнитель";
            // 
            // songTextTb
            // 
            this.songTextTb.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(9)))), ((int)(((byte)(66)))), ((int)(((byte)(108)))));
            this.songTextTb.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Regular);
            this.songTextTb.ForeColor = System.Drawing.Color.Gainsboro;
            this.songTextTb.Location = new System.Drawing.Point(5, 51);
            this.songTextTb.Multiline = true;
            this.songTextTb.Name = "songTextTb";
            this.songTextTb.Size = new System.Drawing.Size(230, 176);
            this.songTextTb.TabIndex = 13;
            // 
            // cacheSongsPanel
            // 
            this.cacheSongsPanel.AutoScroll = true;
            this.cacheSongsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.cacheSongsPanel.Controls.Add(this.cacheSongsBtnsPanel);
            this.cacheSongsPanel.Controls.Add(this.cacheSongsDescLbl);
            this.cacheSongsPanel.Controls.Add(this.cacheSongsH1Lbl);
            this.cacheSongsPanel.Controls.Add(this.cacheSongsLv);
            this.cacheSongsPanel.Location = new System.Drawing.Point(513, 297);
            this.cacheSongsPanel.Name = "cacheSongsPanel";
            this.cacheSongsPanel.Size = new System.Drawing.Size(240, 270);
            this.cacheSongsPanel.Visible = false;
            // 
            // cacheSongsBtnsPanel
            // 
            this.cacheSongsBtnsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.cacheSongsBtnsPanel.Controls.Add(this.cacheSongsBackBtn);
            this.cacheSongsBtnsPanel.Controls.Add(this.cacheSongsDeleteBtn);
            this.cacheSongsBtnsPanel.Controls.Add(this.cacheSongsGetTextBtn);
            this.cacheSongsBtnsPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.cacheSongsBtnsPanel.Location = new System.Drawing.Point(0, 237);
            this.cacheSongsBtnsPanel.Name = "cacheSongsBtnsPanel";
            this.cacheSongsBtnsPanel.Size = new System.Drawing.Size(240, 33);
            // 
            // cacheSongsBackBtn
            // 
            this.cacheSongsBackBtn.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
            this.cacheSongsBackBtn.Location = new System.Drawing.Point(5, 0);
            this.cacheSongsBackBtn.Name = "cacheSongsBackBtn";
            this.cacheSongsBackBtn.Size = new System.Drawing.Size(65, 29);
            this.cacheSongsBackBtn.TabIndex = 6;
            this.cacheSongsBackBtn.Text = "Назад";
            this.cacheSongsBackBtn.Click += new System.EventHandler(this.cacheSongsBackBtn_Click);
            // 
            // cacheSongsDeleteBtn
            // 
            this.cacheSongsDeleteBtn.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.cacheSongsDeleteBtn.Location = new System.Drawing.Point(87, 0);
            this.cacheSongsDeleteBtn.Name = "cacheSongsDeleteBtn";
            this.cacheSongsDeleteBtn.Size = new System.Drawing.Size(65, 29);
            this.cacheSongsDeleteBtn.TabIndex = 11;
            this.cacheSongsDeleteBtn.Text = "Удалить";
            this.cacheSongsDeleteBtn.Click += new System.EventHandler(this.cacheSongsDeleteBtn_Click);
            // 
            // cacheSongsGetTextBtn
            // 
            this.cacheSongsGetTextBtn.Location = new System.Drawing.Point(170, 0);
            this.cacheSongsGetTextBtn.Name = "cacheSongsGetTextBtn";
            this.cacheSongsGetTextBtn.Size = new System.Drawing.Size(65, 29);
            this.cacheSongsGetTextBtn.TabIndex = 8;
            this.cacheSongsGetTextBtn.Text = "Текст";
            this.cacheSongsGetTextBtn.Click += new System.EventHandler(this.cacheSongsGetTextBtn_Click);
            // 
            // cacheSongsDescLbl
            // 
            this.cacheSongsDescLbl.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.cacheSongsDescLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.cacheSongsDescLbl.Location = new System.Drawing.Point(5, 36);
            this.cacheSongsDescLbl.Name = "cacheSongsDescLbl";
            this.cacheSongsDescLbl.Size = new System.Drawing.Size(230, 30);
            this.cacheSongsDescLbl.Text = "У вас 45 песен этого исполнителя. Их можно просматривать без интернета.";
            // 
            // cacheSongsH1Lbl
            // 
            this.cacheSongsH1Lbl.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold);
            this.cacheSongsH1Lbl.ForeColor = System.Drawing.Color.GhostWhite;
            this.cacheSongsH1Lbl.Location = new System.Drawing.Point(5, 7);
            this.cacheSongsH1Lbl.Name = "cacheSongsH1Lbl";
            this.cacheSongsH1Lbl.Size = new System.Drawing.Size(230, 20);
            this.cacheSongsH1Lbl.Text = "Michael Jackson";
            // 
            // cacheSongsLv
            // 
            this.cacheSongsLv.Activation = System.Windows.Forms.ItemActivation.TwoClick;
            this.cacheSongsLv.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(9)))), ((int)(((byte)(66)))), ((int)(((byte)(108)))));
            this.cacheSongsLv.Columns.Add(this.columnHeader4);
            this.cacheSongsLv.Columns.Add(this.columnHeader5);
            this.cacheSongsLv.Columns.Add(this.columnHeader6);
            this.cacheSongsLv.ForeColor = System.Drawing.Color.Silver;
            this.cacheSongsLv.FullRowSelect = true;
            listViewItem1.ImageIndex = 1;
            listViewItem1.Text = "sadsadsad";
            listViewItem2.ImageIndex = 1;
            listViewItem2.Text = "sadasdasdsad";
            this.cacheSongsLv.Items.Add(listViewItem1);
            this.cacheSongsLv.Items.Add(listViewItem2);
            this.cacheSongsLv.LargeImageList = this.icons28ImgList;
            this.cacheSongsLv.Location = new System.Drawing.Point(5, 69);
            this.cacheSongsLv.Name = "cacheSongsLv";
            this.cacheSongsLv.Size = new System.Drawing.Size(230, 158);
            this.cacheSongsLv.TabIndex = 0;
            this.cacheSongsLv.ItemActivate += new System.EventHandler(this.cacheSongsLv_ItemActivate);
            // 
            // columnHeader4
            // 
            this.columnHeader4.Text = "#";
            this.columnHeader4.Width = 30;
            // 
            // columnHeader5
            // 
            this.columnHeader5.Text = "Исполнитель";
            this.columnHeader5.Width = 86;
            // 
            // columnHeader6
            // 
            this.columnHeader6.Text = "Композиция";
            this.columnHeader6.Width = 98;
            // 
            // icons28ImgList
            // 
            this.icons28ImgList.ImageSize = new System.Drawing.Size(28, 33);
            this.icons28ImgList.Images.Clear();
            this.icons28ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource"))));
            this.icons28ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource1"))));
            // 
            // aboutPanel
            // 
            this.aboutPanel.AutoScroll = true;
            this.aboutPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.aboutPanel.Controls.Add(this.aboutFullVersionLbl);
            this.aboutPanel.Controls.Add(this.aboutDemoVersionLbl);
            this.aboutPanel.Controls.Add(this.aboutEnterCodeLbl);
            this.aboutPanel.Controls.Add(this.aboutRegistrationBtn);
            this.aboutPanel.Controls.Add(this.aboutRegistrationCodeTb);
            this.aboutPanel.Controls.Add(this.aboutDescLbl);
            this.aboutPanel.Controls.Add(this.aboutAuthorLbl);
            this.aboutPanel.Controls.Add(this.aboutVersionLbl);
            this.aboutPanel.Controls.Add(this.label6);
            this.aboutPanel.Location = new System.Drawing.Point(267, 573);
            this.aboutPanel.Name = "aboutPanel";
            this.aboutPanel.Size = new System.Drawing.Size(240, 270);
            this.aboutPanel.Visible = false;
            // 
            // aboutFullVersionLbl
            // 
            this.aboutFullVersionLbl.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold);
            this.aboutFullVersionLbl.ForeColor = System.Drawing.Color.Chartreuse;
            this.aboutFullVersionLbl.Location = new System.Drawing.Point(5, 88);
            this.aboutFullVersionLbl.Name = "aboutFullVersionLbl";
            this.aboutFullVersionLbl.Size = new System.Drawing.Size(230, 20);
            this.aboutFullVersionLbl.Text = "ПОЛНАЯ ВЕРСИЯ";
            this.aboutFullVersionLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.aboutFullVersionLbl.Visible = false;
            // 
            // aboutDemoVersionLbl
            // 
            this.aboutDemoVersionLbl.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold);
            this.aboutDemoVersionLbl.ForeColor = System.Drawing.Color.OrangeRed;
            this.aboutDemoVersionLbl.Location = new System.Drawing.Point(5, 88);
            this.aboutDemoVersionLbl.Name = "aboutDemoVersionLbl";
            this.aboutDemoVersionLbl.Size = new System.Drawing.Size(230, 20);
            this.aboutDemoVersionLbl.Text = "ДЕМО-ВЕРСИЯ";
            this.aboutDemoVersionLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            this.aboutDemoVersionLbl.Visible = false;
            // 
            // aboutEnterCodeLbl
            // 
            this.aboutEnterCodeLbl.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.aboutEnterCodeLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.aboutEnterCodeLbl.Location = new System.Drawing.Point(5, 121);
            this.aboutEnterCodeLbl.Name = "aboutEnterCodeLbl";
            this.aboutEnterCodeLbl.Size = new System.Drawing.Size(227, 18);
            this.aboutEnterCodeLbl.Text = "Введите код регистрации:";
            // 
            // aboutRegistrationBtn
            // 
            this.aboutRegistrationBtn.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
            this.aboutRegistrationBtn.Location = new System.Drawing.Point(69, 169);
            this.aboutRegistrationBtn.Name = "aboutRegistrationBtn";
            this.aboutRegistrationBtn.Size = new System.Drawing.Size(101, 29);
            this.aboutRegistrationBtn.TabIndex = 11;
            this.aboutRegistrationBtn.Text = "Регистрация";
            this.aboutRegistrationBtn.Click += new System.EventHandler(this.aboutRegistrationBtn_Click);
            // 
            // aboutRegistrationCodeTb
            // 
            this.aboutRegistrationCodeTb.Location = new System.Drawing.Point(5, 142);
            this.aboutRegistrationCodeTb.Name = "aboutRegistrationCodeTb";
            this.aboutRegistrationCodeTb.Size = new System.Drawing.Size(230, 21);
            this.aboutRegistrationCodeTb.TabIndex = 4;
            // 
            // aboutDescLbl
            // 
            this.aboutDescLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.aboutDescLbl.Location = new System.Drawing.Point(5, 214);
            this.aboutDescLbl.Name = "aboutDescLbl";
            this.aboutDescLbl.Size = new System.Drawing.Size(230, 52);
            this.aboutDescLbl.Text = "Как получить код вы можете узнать на сайте www.lyricsserver.example";
            this.aboutDescLbl.TextAlign = System.Drawing.ContentAlignment.TopCenter;
            // 
            // aboutAuthorLbl
            // 
            this.aboutAuthorLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.aboutAuthorLbl.Location = new System.Drawing.Point(5, 56);
            this.aboutAuthorLbl.Name = "aboutAuthorLbl";
            this.aboutAuthorLbl.Size = new System.Drawing.Size(230, 20);
            this.aboutAuthorLbl.Text = "Автор: www.lyricsserver.example";
            // 
            // aboutVersionLbl
            // 
            this.aboutVersionLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.aboutVersionLbl.Location = new System.Drawing.Point(5, 36);
            this.aboutVersionLbl.Name = "aboutVersionLbl";
            this.aboutVersionLbl.Size = new System.Drawing.Size(230, 20);
            this.aboutVersionLbl.Text = "Версия: 2.0";
            // 
            // label6
            // 
            this.label6.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold);
            this.label6.ForeColor = System.Drawing.Color.GhostWhite;
            this.label6.Location = new System.Drawing.Point(5, 7);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(230, 20);
            this.label6.Text = "Lyrics Finder PRO";
            // 
            // loader24ImgList
            // 
            this.loader24ImgList.ImageSize = new System.Drawing.Size(24, 24);
            this.loader24ImgList.Images.Clear();
            this.loader24ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource2"))));
            this.loader24ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource3"))));
            this.loader24ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource4"))));
            this.loader24ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource5"))));
            this.loader24ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource6"))));
            this.loader24ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource7"))));
            this.loader24ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource8"))));
            this.loader24ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource9"))));
            // 
            // loaderTimer
            // 
            this.loaderTimer.Tick += new System.EventHandler(this.loaderTimer_Tick);
            // 
            // loader48ImgList
            // 
            this.loader48ImgList.ImageSize = new System.Drawing.Size(48, 48);
            this.loader48ImgList.Images.Clear();
            this.loader48ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource10"))));
            this.loader48ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource11"))));
            this.loader48ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource12"))));
            this.loader48ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource13"))));
            this.loader48ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource14"))));
            this.loader48ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource15"))));
            this.loader48ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource16"))));
            this.loader48ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource17"))));
            // 
            // settingsPanel
            // 
            this.settingsPanel.AutoScroll = true;
            this.settingsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.settingsPanel.Controls.Add(this.settingsBtnsPanel);
            this.settingsPanel.Controls.Add(this.settingsResultPerRequestUd);
            this.settingsPanel.Controls.Add(this.settingsResultsCountLbl);
            this.settingsPanel.Controls.Add(this.settingsLangDl);
            this.settingsPanel.Controls.Add(this.settingsLanguageLbl);
            this.settingsPanel.Controls.Add(this.settingsH1Lbl);
            this.settingsPanel.Location = new System.Drawing.Point(21, 573);
            this.settingsPanel.Name = "settingsPanel";
            this.settingsPanel.Size = new System.Drawing.Size(240, 270);
            this.settingsPanel.Visible = false;
            // 
            // settingsBtnsPanel
            // 
            this.settingsBtnsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.settingsBtnsPanel.Controls.Add(this.settingsSaveBtn);
            this.settingsBtnsPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.settingsBtnsPanel.Location = new System.Drawing.Point(0, 237);
            this.settingsBtnsPanel.Name = "settingsBtnsPanel";
            this.settingsBtnsPanel.Size = new System.Drawing.Size(240, 33);
            // 
            // settingsSaveBtn
            // 
            this.settingsSaveBtn.Location = new System.Drawing.Point(145, 0);
            this.settingsSaveBtn.Name = "settingsSaveBtn";
            this.settingsSaveBtn.Size = new System.Drawing.Size(90, 29);
            this.settingsSaveBtn.TabIndex = 8;
            this.settingsSaveBtn.Text = "Сохранить";
            this.settingsSaveBtn.Click += new System.EventHandler(this.settingsSaveBtn_Click);
            // 
            // settingsResultPerRequestUd
            // 
            this.settingsResultPerRequestUd.Increment = new decimal(new int[] {
            5,
            0,
            0,
            0});
            this.settingsResultPerRequestUd.Location = new System.Drawing.Point(5, 116);
            this.settingsResultPerRequestUd.Minimum = new decimal(new int[] {
            5,
            0,
            0,
            0});
            this.settingsResultPerRequestUd.Name = "settingsResultPerRequestUd";
            this.settingsResultPerRequestUd.Size = new System.Drawing.Size(65, 22);
            this.settingsResultPerRequestUd.TabIndex = 17;
            this.settingsResultPerRequestUd.Value = new decimal(new int[] {
            5,
            0,
            0,
            0});
            // 
            // settingsResultsCountLbl
            // 
            this.settingsResultsCountLbl.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.settingsResultsCountLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.settingsResultsCountLbl.Location = new System.Drawing.Point(5, 95);
            this.settingsResultsCountLbl.Name = "settingsResultsCountLbl";
            this.settingsResultsCountLbl.Size = new System.Drawing.Size(228, 18);
            this.settingsResultsCountLbl.Text = "Результатов за раз:";
            // 
            // settingsLangDl
            // 
            this.settingsLangDl.Items.Add("English");
            this.settingsLangDl.Items.Add("Русский");
            this.settingsLangDl.Location = new System.Drawing.Point(5, 61);
            this.settingsLangDl.Name = "settingsLangDl";
            this.settingsLangDl.Size = new System.Drawing.Size(228, 22);
            this.settingsLangDl.TabIndex = 14;
            // 
            // settingsLanguageLbl
            // 
            this.settingsLanguageLbl.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.settingsLanguageLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.settingsLanguageLbl.Location = new System.Drawing.Point(5, 40);
            this.settingsLanguageLbl.Name = "settingsLanguageLbl";
            this.settingsLanguageLbl.Size = new System.Drawing.Size(228, 18);
            this.settingsLanguageLbl.Text = "Язык:";
            // 
            // settingsH1Lbl
            // 
            this.settingsH1Lbl.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold);
            this.settingsH1Lbl.ForeColor = System.Drawing.Color.GhostWhite;
            this.settingsH1Lbl.Location = new System.Drawing.Point(5, 7);
            this.settingsH1Lbl.Name = "settingsH1Lbl";
            this.settingsH1Lbl.Size = new System.Drawing.Size(228, 20);
            this.settingsH1Lbl.Text = "Настройки";
            // 
            // icons56ImgList
            // 
            this.icons56ImgList.ImageSize = new System.Drawing.Size(56, 65);
            this.icons56ImgList.Images.Clear();
            this.icons56ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource18"))));
            this.icons56ImgList.Images.Add(((System.Drawing.Image)(resources.GetObject("resource19"))));
            // 
            // cacheArtistsPanel
            // 
            this.cacheArtistsPanel.AutoScroll = true;
            this.cacheArtistsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.cacheArtistsPanel.Controls.Add(this.cacheArtistsBtnsPanel);
            this.cacheArtistsPanel.Controls.Add(this.cacheArtistsDescLbl);
            this.cacheArtistsPanel.Controls.Add(this.cacheArtistsH1Lbl);
            this.cacheArtistsPanel.Controls.Add(this.cacheArtistsLv);
            this.cacheArtistsPanel.Location = new System.Drawing.Point(267, 297);
            this.cacheArtistsPanel.Name = "cacheArtistsPanel";
            this.cacheArtistsPanel.Size = new System.Drawing.Size(240, 270);
            this.cacheArtistsPanel.Visible = false;
            // 
            // cacheArtistsBtnsPanel
            // 
            this.cacheArtistsBtnsPanel.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(12)))), ((int)(((byte)(78)))), ((int)(((byte)(127)))));
            this.cacheArtistsBtnsPanel.Controls.Add(this.cacheArtistsSongsBtn);
            this.cacheArtistsBtnsPanel.Controls.Add(this.cacheArtistsDeleteBtn);
            this.cacheArtistsBtnsPanel.Controls.Add(this.cacheArtistsBackBtn);
            this.cacheArtistsBtnsPanel.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.cacheArtistsBtnsPanel.Location = new System.Drawing.Point(0, 237);
            this.cacheArtistsBtnsPanel.Name = "cacheArtistsBtnsPanel";
            this.cacheArtistsBtnsPanel.Size = new System.Drawing.Size(240, 33);
            // 
            // cacheArtistsSongsBtn
            // 
            this.cacheArtistsSongsBtn.Location = new System.Drawing.Point(170, 0);
            this.cacheArtistsSongsBtn.Name = "cacheArtistsSongsBtn";
            this.cacheArtistsSongsBtn.Size = new System.Drawing.Size(65, 29);
            this.cacheArtistsSongsBtn.TabIndex = 8;
            this.cacheArtistsSongsBtn.Text = "Песни";
            this.cacheArtistsSongsBtn.Click += new System.EventHandler(this.cacheArtistsSongsBtn_Click);
            // 
            // cacheArtistsDeleteBtn
            // 
            this.cacheArtistsDeleteBtn.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.cacheArtistsDeleteBtn.Location = new System.Drawing.Point(87, 0);
            this.cacheArtistsDeleteBtn.Name = "cacheArtistsDeleteBtn";
            this.cacheArtistsDeleteBtn.Size = new System.Drawing.Size(65, 29);
            this.cacheArtistsDeleteBtn.TabIndex = 10;
            this.cacheArtistsDeleteBtn.Text = "Удалить";
            this.cacheArtistsDeleteBtn.Click += new System.EventHandler(this.cacheArtistsDeleteBtn_Click);
            // 
            // cacheArtistsBackBtn
            // 
            this.cacheArtistsBackBtn.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Regular);
            this.cacheArtistsBackBtn.Location = new System.Drawing.Point(5, 0);
            this.cacheArtistsBackBtn.Name = "cacheArtistsBackBtn";
            this.cacheArtistsBackBtn.Size = new System.Drawing.Size(65, 29);
            this.cacheArtistsBackBtn.TabIndex = 6;
            this.cacheArtistsBackBtn.Text = "Назад";
            this.cacheArtistsBackBtn.Click += new System.EventHandler(this.cacheArtistsBackBtn_Click);
            // 
            // cacheArtistsDescLbl
            // 
            this.cacheArtistsDescLbl.Font = new System.Drawing.Font("Tahoma", 8F, System.Drawing.FontStyle.Regular);
            this.cacheArtistsDescLbl.ForeColor = System.Drawing.Color.Gainsboro;
            this.cacheArtistsDescLbl.Location = new System.Drawing.Point(5, 36);
            this.cacheArtistsDescLbl.Name = "cacheArtistsDescLbl";
            this.cacheArtistsDescLbl.Size = new System.Drawing.Size(230, 30);
            this.cacheArtistsDescLbl.Text = "У вас 45 песен от 5 исполнителей. Их можно просматривать без интернета.";
            // 
            // cacheArtistsH1Lbl
            // 
            this.cacheArtistsH1Lbl.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold);
            this.cacheArtistsH1Lbl.ForeColor = System.Drawing.Color.GhostWhite;
            this.cacheArtistsH1Lbl.Location = new System.Drawing.Point(5, 7);
            this.cacheArtistsH1Lbl.Name = "cacheArtistsH1Lbl";
            this.cacheArtistsH1Lbl.Size = new System.Drawing.Size(230, 20);
            this.cacheArtistsH1Lbl.Text = "Исполнители";
            // 
            // cacheArtistsLv
            // 
            this.cacheArtistsLv.Activation = System.Windows.Forms.ItemActivation.TwoClick;
            this.cacheArtistsLv.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(9)))), ((int)(((byte)(66)))), ((int)(((byte)(108)))));
            this.cacheArtistsLv.Columns.Add(this.columnHeader7);
            this.cacheArtistsLv.Columns.Add(this.columnHeader8);
            this.cacheArtistsLv.ForeColor = System.Drawing.Color.Silver;
            this.cacheArtistsLv.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None;
            listViewItem3.ImageIndex = 0;
            listViewItem3.Text = "U2 (5)";
            listViewItem4.ImageIndex = 0;
            listViewItem4.Text = "Michael Jackson (1)";
            listViewItem5.ImageIndex = 0;
            listViewItem5.Text = "Rob Zombie (2)";
            listViewItem6.ImageIndex = 0;
            listViewItem6.Text = "Madonna (7)";
            this.cacheArtistsLv.Items.Add(listViewItem3);
            this.cacheArtistsLv.Items.Add(listViewItem4);
            this.cacheArtistsLv.Items.Add(listViewItem5);
            this.cacheArtistsLv.Items.Add(listViewItem6);
            this.cacheArtistsLv.LargeImageList = this.icons28ImgList;
            this.cacheArtistsLv.Location = new System.Drawing.Point(5, 69);
            this.cacheArtistsLv.Name = "cacheArtistsLv";
            this.cacheArtistsLv.Size = new System.Drawing.Size(230, 160);
            this.cacheArtistsLv.TabIndex = 0;
            this.cacheArtistsLv.ItemActivate += new System.EventHandler(this.cacheArtistsLv_ItemActivate);
            // 
            // columnHeader7
            // 
            this.columnHeader7.Text = "Artist";
            this.columnHeader7.Width = 30;
            // 
            // columnHeader8
            // 
            this.columnHeader8.Text = "Songs count";
            this.columnHeader8.Width = 86;
            // 
            // songSaveFileDialog
            // 
            this.songSaveFileDialog.Filter = "Text files|*.txt";
            // 
            // mainForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.AutoScroll = true;
            this.ClientSize = new System.Drawing.Size(825, 473);
            this.Controls.Add(this.cacheArtistsPanel);
            this.Controls.Add(this.settingsPanel);
            this.Controls.Add(this.aboutPanel);
            this.Controls.Add(this.cacheSongsPanel);
            this.Controls.Add(this.songPanel);
            this.Controls.Add(this.searchResultsPanel);
            this.Controls.Add(this.searchPanel);
            this.Controls.Add(this.homePanel);
            this.Menu = this.mainMenu;
            this.Name = "mainForm";
            this.Text = "Lyrics Finder";
            this.Load += new System.EventHandler(this.mainForm_Load);
            this.homePanel.ResumeLayout(false);
            this.homeBtnsPanel.ResumeLayout(false);
            this.searchPanel.ResumeLayout(false);
            this.panel2.ResumeLayout(false);
            this.searchResultsPanel.ResumeLayout(false);
            this.searchResultsBtnsPanel.ResumeLayout(false);
            this.songPanel.ResumeLayout(false);
            this.songBtnsPanel.ResumeLayout(false);
            this.cacheSongsPanel.ResumeLayout(false);
            this.cacheSongsBtnsPanel.ResumeLayout(false);
            this.aboutPanel.ResumeLayout(false);
            this.settingsPanel.ResumeLayout(false);
            this.settingsBtnsPanel.ResumeLayout(false);
            this.cacheArtistsPanel.ResumeLayout(false);
            this.cacheArtistsBtnsPanel.ResumeLayout(false);
            this.ResumeLayout(false);

		}
		#endregion

		//=============================================================
		public string GetDeviceID(string AppString)
		{
			// App data as a byte array
			byte[] appData = Encoding.ASCII.GetBytes(AppString);
			// App data length is the number of bytes
			int appDataLength = appData.Length;

			// Device ID output buffer. The call requires that this
			// buffer be a minimum of 20 bytes.
			byte[] deviceIDOut = new byte[20];
			// Passed by out, so the native call may overwrite it, but the hex loop below ignores
			// it and encodes the whole 20-byte buffer.
			uint deviceIDOutLength = 20;

			// Requests device ID version 1, combined with the ASCII bytes of AppString; the return
			// value is discarded.
			GetDeviceUniqueID(appData, appDataLength,
				1, deviceIDOut, out deviceIDOutLength);


			StringBuilder sb = new StringBuilder();

			// Loop through the result appending a 2 char representation for each byte read
			for(int i=0; i<deviceIDOut.Length; i++)
			{
				// Each byte becomes two lowercase hex digits, e.g. 10 gives 0a, so the result is
				// 40 characters long.
				sb.Append(String.Format("{0:x2}", deviceIDOut[i]));
			}

			return sb.ToString();
		}

		// Скрыть все панели
		public void hideAllPanels()
		{
			// Every navigation calls this first and then shows one panel; a panel added to the
			// form must also be hidden here, or it stays visible under the next one.
			homePanel.Visible = false;
			searchPanel.Visible = false;
			searchResultsPanel.Visible = false;
			songPanel.Visible = false;
			cacheSongsPanel.Visible = false;
			cacheArtistsPanel.Visible = false;
			aboutPanel.Visible = false;
			settingsPanel.Visible = false;
		}

		public void searchHideShowControls(string act)
		{
			// Any value other than show disables. Callers pass hide while a request is pending, so
			// the result buttons and both menus cannot start another request.
			if (act == "show")
			{
				searchResultsGetTextBtn.Enabled = true;
				searchResultsMoreBtn.Enabled = true;
				searchResultsBackBtn.Enabled = true;
				menuMenu.Enabled = true;
				menuSearch.Enabled = true;
			}
			else
			{
				searchResultsGetTextBtn.Enabled = false;
				searchResultsMoreBtn.Enabled = false;
				searchResultsBackBtn.Enabled = false;
				menuMenu.Enabled = false;
				menuSearch.Enabled = false;
			}
		}

		// Коллбэк метода searchRequest()
		public void searchRequestCallback(string xml)
		{
			// WebRequestThread may call back from a worker thread. Invoke reruns this method on
			// the UI thread with the same reply and blocks the worker until it finishes.
			if (this.InvokeRequired)
			{
				callbackDelegate d = new callbackDelegate(searchRequestCallback);
				this.Invoke(d, new object[] { xml });
				return;
			}
			int i = 0;
			int res_count = 0;

			// Returns the search panel to its idle state before the reply is checked, so the
			// loader stops and the buttons come back on every outcome, including error.
			searchStartBtn.Visible = true;
			searchBackBtn.Visible = true;

			searchLoaderPb.Visible = false;
			loaderTimer.Enabled = false;
			searchAdsTextLbl.Visible = false;
			searchAdsTitleLbl.Visible = false;
			searchStartBtn.Enabled = true;

			searchHideShowControls("show");

			// An error reply only resets the controls; no message is shown.
			if (xml == "error")
			{
				return;
			}

			// Denied downgrades to unregistered: the flag is saved, then settings and language are
			// reloaded so the version labels switch to demo.
			if (xml == "denied")
			{
				MessageBox.Show(lang["accessDenied"], lang["search"]);
				settings["registered"] = "0";
				saveSettings();
				loadSettings();
				loadLanguage();
				return;
			}

			if (xml == "demo")
			{
				MessageBox.Show(lang["demoLimitExceeded"], lang["search"]);
				return;
			}

			// A fresh search clears the list and numbers rows from 1. A More request keeps the old
			// rows and continues from searchOffset, e.g. offset 10 makes the next row number 11.
			if (searchOffset == 0) searchResultsLv.Items.Clear(); else i = searchOffset;

			Regex rgx = new Regex(@"<count>([0-9]+)</count>", RegexOptions.Singleline);
			Match m = rgx.Match(xml);
			// Convert.ToInt16 caps the count at 32767. A missing count tag leaves res_count at 0
			// and ends with the no-results message.
			if (m.Success) res_count = Convert.ToInt16(m.Groups[1].Value);

			if (res_count == 0)
			{
				MessageBox.Show(lang["searchFailed"], lang["search"]);
				return;
			}

			// More stays enabled only while the total exceeds the rows this page reaches. With 45
			// results, offset 40 and 5 per request, 45 > 45 is false, so More is disabled.
			if (res_count > (searchOffset + Convert.ToInt16(settings["resultsPerRequest"]))) searchResultsMoreBtn.Enabled = true; else searchResultsMoreBtn.Enabled = false;


			Song it = new Song();
			// Without Singleline the dot does not match newlines, so the greedy groups rely on
			// each song element being on its own line.
			rgx = new Regex(@"<song artist=""(.+)"" title=""(.+)"" url=""(.+)"" />", RegexOptions.IgnoreCase);

			for (m = rgx.Match(xml); m.Success; m = m.NextMatch())
			{
				it.artist = m.Groups[1].Value;
				it.title = m.Groups[2].Value;
				it.url = m.Groups[3].Value;


				// A fourth sub-item beyond the three columns keeps the url, which the text request
				// reads back as SubItems[3].
				searchResultsLv.Items.Add(new ListViewItem(new string[] { Convert.ToString(i + 1), it.artist, it.title, it.url }));

				foreach (Song i_s in cacheSongs)
				{
					if (it.artist == i_s.artist && it.title == i_s.title && it.url == i_s.url)
					{
						// Relies on i equalling the index of the row just added; rows whose
						// artist, title and url all match a cached song turn green.
						searchResultsLv.Items[i].BackColor = Color.ForestGreen;
					}
				}
				i++;
			}

			//=================
			hideAllPanels();

			// {count} is replaced by the server's total, not by the number of rows shown.
			searchResultsDescLbl.Text = lang["searchResultsDesc"].Replace("{count}", res_count.ToString());

			searchResultsPanel.Visible = true;
		}


		// Метода поиска (делает запрос на сервер)
		public void searchRequest()
		{
			WebRequestThread r = new WebRequestThread();
			// The query text goes through safeURL, offset and step select the page, and the reply
			// arrives in searchRequestCallback.
			r.startRequest(SERVER + "?deviceID=" + deviceUniqueID + "&registered=" + settings["registered"] + "&q=" + safeURL(searchQueryTb.Text) + "&mode=" + searchMode + "&offset=" + searchOffset + "&step=" + settings["resultsPerRequest"] + "&lang=" + settings["language"], new WebRequestThread.delegateType(searchRequestCallback));
		}

		// Коллбэк метода songTextRequest()
		public void songTextRequestCallback(string xml)
		{
			// Also called directly with cached text from the UI thread, where InvokeRequired is
			// false and no marshalling happens.
			if (this.InvokeRequired)
			{
				callbackDelegate d = new callbackDelegate(songTextRequestCallback);
				this.Invoke(d, new object[] { xml });
				return;
			}

			Song sg = new Song();

			// Re-enables the result controls that searchResultsGetTextBtn_Click disabled, even
			// when the call came from the cache panel.
			searchHideShowControls("show");

			// Re-enables the button that the cache handlers disabled before calling here.
			cacheSongsGetTextBtn.Enabled = true;

			if (xml == "error") return;

			if (xml == "denied")
			{
				MessageBox.Show(lang["accessDenied"], lang["hey"]);
				settings["registered"] = "0";
				saveSettings();
				loadSettings();
				loadLanguage();
				return;
			}

			if (xml == "demo")
			{
				MessageBox.Show(lang["demoLimitExceeded"], lang["hey"]);
				return;
			}

			// An empty reply is refused before any list item is read.
			if (xml == "")
			{
				MessageBox.Show("Oops! We've got an empty answer, try again ;)", lang["hey"]);
				return;
			}


			// Cache list columns are title, artist, url, so the artist is SubItems[1] and the
			// title SubItems[0]. The url stays unset because the cache is not written on this
			// path.
			if (songBackBtnDirection == "cache")
			{
				sg.artist = cacheSongsLv.FocusedItem.SubItems[1].Text;
				sg.title = cacheSongsLv.FocusedItem.SubItems[0].Text;

				sg.text = xml;
			}

			// Result columns are number, artist, title, url.
			if (songBackBtnDirection == "search")
			{
				sg.artist = searchResultsLv.FocusedItem.SubItems[1].Text;
				sg.title = searchResultsLv.FocusedItem.SubItems[2].Text;
				sg.url = searchResultsLv.FocusedItem.SubItems[3].Text;
				sg.text = xml;

				// The song is added only when its url is not cached yet; writing and rereading
				// then resorts cacheSongs and updates the home count. Text that was served from
				// the cache reaches this check too and is skipped.
				if (getSongTextFromCache(sg.url) == "")
				{
					cacheSongs.Add(sg);
					saveSongsToCache();
					loadSongsFromCache();
				}

				// Marks the row green whether it was just fetched or already cached.
				searchResultsLv.FocusedItem.BackColor = Color.ForestGreen;
			}

			songArtistLbl.Text = sg.artist;
			songTitleLbl.Text = sg.title;
			songTextTb.Text = sg.text;

			hideAllPanels();
			songPanel.Visible = true;

			// The overlay repaints from the screen after the song panel is shown, so it copies the
			// new text.
			tPb.Refresh();
		}

		// Коллбэк регистрации
		public void registrationRequestCallback(string xml)
		{
			if (this.InvokeRequired)
			{
				callbackDelegate d = new callbackDelegate(registrationRequestCallback);
				this.Invoke(d, new object[] { xml });
				return;
			}

			aboutRegistrationBtn.Enabled = true;

			menuMenu.Enabled = true;
			menuSearch.Enabled = true;

			System.Diagnostics.Debug.WriteLine(xml);

			// Only the exact reply true registers; anything else, including error, shows the
			// wrong-code message.
			if (xml != "true")
			{
				MessageBox.Show(lang["wrongCode"], lang["registration"]);
			}
			else
			{
				// Saves the flag, then reloads settings and language so the about and home labels
				// switch to the full version.
				settings["registered"] = "1";
				saveSettings();
				loadSettings();
				loadLanguage();

				MessageBox.Show(lang["thanks"], lang["registration"]);
			}
		}

		// Загружаем песни из кэша
		public void loadSongsFromCache()
		{
			// Any read or parse exception, including a missing cache.dat, shows the message and
			// exits the application.
			try
			{
				// Загружаем кеш
				StreamReader CFile = new StreamReader(CACHE_SONGS_FILE);
				string text = CFile.ReadToEnd();
				CFile.Close();

				cacheSongs.Clear();

				Song it = new Song();
				// Matches the exact layout that saveSongsToCache writes, with CRLF and tabs. Lazy
				// groups plus Singleline let the text span lines and stop at the first closing
				// tag.
				Regex rgx = new Regex(@"\r\n\t<song>\r\n\t\t<artist>(.+?)</artist>\r\n\t\t<title>(.+?)</title>\r\n\t\t<url>(.+?)</url>\r\n\t\t<text>(.+?)</text>\r\n\t</song>", RegexOptions.IgnoreCase | RegexOptions.Singleline);
				for (Match m = rgx.Match(text); m.Success; m = m.NextMatch())
				{
					it.artist = m.Groups[1].Value;
					it.title = m.Groups[2].Value;
					it.url = m.Groups[3].Value;
					it.text = m.Groups[4].Value;


					// Song is a struct, so Add stores a copy and the reused local does not alias
					// earlier entries.
					cacheSongs.Add(it);
				}

				// Sorting here keeps cacheSongs ordered by title after every save, load or delete.
				cacheSongs.Sort(new SongComparerByTitle());

				// Обновляем число закешированных
				homeCachedTextsCountLbl.Text = lang["cachedTextsCount"] + " " + cacheSongs.Count.ToString();
			}
			catch (Exception e)
			{
				MessageBox.Show(e.Message, "Error");
				Application.Exit();
			}
		}

		// Сохраняем песни в кэш
		public void saveSongsToCache()
		{
			// Creating the writer truncates the file, so the whole list is rewritten on each save.
			StreamWriter CFile = new StreamWriter(CACHE_SONGS_FILE);
			// CRLF is required because the loader's pattern expects \r\n between tags.
			CFile.NewLine = "\r\n";
			CFile.Write("");

			CFile.WriteLine("<?xml version=\"1.0\" encoding=\"UTF-8\"?>");
			// After the header, each song is written starting with \t<song>, so together with the
			// preceding CRLF every entry begins with the \r\n\t<song> prefix the loader looks for.
			CFile.WriteLine("<songs>\r\n");

			foreach (Song i_song in cacheSongs)
			{
				// Values are written as they are and read back as they are by the loader.
				CFile.Write("\t<song>\r\n\t\t<artist>" + i_song.artist + "</artist>\r\n\t\t<title>" + i_song.title + "</title>\r\n\t\t<url>" + i_song.url + "</url>\r\n\t\t<text>" + i_song.text + "</text>\r\n\t</song>\r\n");
			}

			CFile.WriteLine("</songs>");

			CFile.Close();
		}

		// Возвращает текст песни из кэша (ищим по URL)
		public String getSongTextFromCache(string url)
		{
			// Linear scan by url, where the first match wins. An empty return means not cached, so
			// a cached song with empty text counts as uncached.
			foreach (Song i_song in cacheSongs)
			{
				if (i_song.url == url) return i_song.text;
			}

			return "";
		}

		// Удаляет песни
		public void deleteSongs(string q, string type)
		{
			// Builds a filtered copy. Type artist drops every song by that artist, type url drops
			// every song with that url, and any other type keeps all songs.
			List<Song> new_s = new List<Song>();
			foreach (Song i_song in cacheSongs)
			{
				if (type == "artist" && i_song.artist == q)
				{ }
				else
				{
					if (type == "url" && i_song.url == q) continue;
					new_s.Add(i_song);
				}
			}

			cacheSongs.Clear();
			cacheSongs = new_s;

			// Rewriting and rereading keeps the file, the sorted list and the home count in step.
			saveSongsToCache();
			loadSongsFromCache();
		}

		// Возвращает количество песен кешированных по исполнителю
		public int getArtistSongsCount(string artist)
		{
			int i = 0;
			foreach (Song i_song in cacheSongs)
			{
				// Exact, case-sensitive comparison.
				if (i_song.artist == artist) i++;
			}

			return i;
		}

		// Показывает панель с найденными исполнителями в кеше
		public void showCacheArtistsPanel()
		{
			hideAllPanels();

			cacheArtistsLv.Items.Clear();

			// Collects distinct artists and sorts them; each artist then triggers a full rescan
			// through getArtistSongsCount.
			List<string> artists = new List<string>();
			foreach (Song i_song in cacheSongs)
			{
				if (!artists.Contains(i_song.artist)) artists.Add(i_song.artist);
			}

			artists.Sort();

			foreach (string it in artists)
			{
				// The first sub-item is display text like Artist [5]; the second keeps the bare
				// name that the songs and delete handlers read as SubItems[1].
				ListViewItem i_lvi = new ListViewItem(new string[] { it + " [" + getArtistSongsCount(it) + "]", it });
				i_lvi.ImageIndex = 0;

				cacheArtistsLv.Items.Add(i_lvi);
			}

			// Fills {artistsCount} and {songsCount} in the language string.
			string str = lang["cacheArtistsDesc"].Replace("{artistsCount}", artists.Count.ToString());
			str = str.Replace("{songsCount}", cacheSongs.Count.ToString());
			cacheArtistsDescLbl.Text = str;

			cacheArtistsPanel.Visible = true;
		}

		// Показывает панель с песнями кешированноми по заданному исполнителю
		public void showCacheSongsPanel(string artist)
		{
			hideAllPanels();

			cacheSongsLv.Items.Clear();

			foreach (Song i_song in cacheSongs)
			{
				if (i_song.artist != artist) continue;
				// Columns here are title, artist, url, unlike the results list, so the cache
				// handlers read the url as SubItems[2].
				ListViewItem item = new ListViewItem(new string[] { i_song.title, i_song.artist, i_song.url });

				item.ImageIndex = 1;

				cacheSongsLv.Items.Add(item);
			}

			// The count is the number of rows just added for this artist.
			cacheSongsDescLbl.Text = lang["cacheSongDesc"].Replace("{count}", cacheSongsLv.Items.Count.ToString());
			cacheSongsH1Lbl.Text = artist;

			cacheSongsPanel.Visible = true;
		}

		// Загружает настройки
		public void loadSettings()
		{
			try
			{
				// A missing or unreadable settings.dat ends in the exit path below.
				StreamReader CFile = new StreamReader(SETTINGS_FILE);

				settings.Clear();

				string text;
				while ((text = CFile.ReadLine()) != null)
				{
					// Splits on every '=' and uses only the first two parts, so a value containing
					// '=' is cut. A line without '=' or a duplicate key throws and ends in the
					// exit path.
					string[] vars = text.Split(new char[] { '=' });
					settings.Add(vars[0], vars[1]);
				}

				CFile.Close();
			}
			catch (Exception e)
			{
				MessageBox.Show(e.Message, "Error");
				Application.Exit();
				// Returns so the control updates below never run on a failed load.
				return;
			}

			// Any language other than ru selects English.
			if (settings["language"] == "ru") settingsLangDl.SelectedIndex = 1; else settingsLangDl.SelectedIndex = 0;
			settingsResultPerRequestUd.Value = Convert.ToDecimal(settings["resultsPerRequest"]);


			// Shows exactly one of the two about labels according to the registered flag.
			if (settings["registered"] == "1")
			{
				aboutDemoVersionLbl.Visible = false;
				aboutFullVersionLbl.Visible = true;
			}
			else
			{
				aboutFullVersionLbl.Visible = false;
				aboutDemoVersionLbl.Visible = true;
			}
		}

		// Сохраняет настройки
		public void saveSettings()
		{
			// Rewrites the whole file in dictionary order, one key=value per line, matching what
			// loadSettings parses.
			StreamWriter CFile = new StreamWriter(SETTINGS_FILE);

			CFile.Write("");
			foreach (KeyValuePair<string, string> i_vars in settings)
			{
				CFile.WriteLine(i_vars.Key + "=" + i_vars.Value);
			}

			CFile.Close();
		}

		// Загружает язык
		public void loadLanguage()
		{
			try
			{
				// Settings must be loaded first. Every lang lookup below throws if its key is
				// missing and lands in the exit handler, so each language file needs every key
				// used here.
				StreamReader CFile = new StreamReader(LANGUAGES_FOLDER + settings["language"] + ".dat");

				lang.Clear();

				string text;
				while ((text = CFile.ReadLine()) != null)
				{
					string[] vars = text.Split(new char[] { '=' });
					lang.Add(vars[0], vars[1]);
				}

				CFile.Close();

				homeNewSearchBtn.Text = lang["search"];
				homeCacheBtn.Text = lang["cache"];

				homeSloganLbl.Text = lang["slogan"];
				// Uses the current cache count, so reloading the language keeps the home label
				// correct.
				homeCachedTextsCountLbl.Text = lang["cachedTextsCount"] + " " + cacheSongs.Count.ToString();

				if (settings["registered"] == "1") homeVersionTypeLbl.Text = lang["fullVersion"]; else homeVersionTypeLbl.Text = lang["demoVersion"];

				searchH1Lbl.Text = lang["search"];
				searchQueryLbl.Text = lang["searchQuery"];
				searchModeTitleRb.Text = lang["title"];
				searchModeArtistRb.Text = lang["artist"];
				searchModeTextRb.Text = lang["text"];
				searchStartBtn.Text = lang["startSearch"];
				searchBackBtn.Text = lang["back"];

				searchResultsH1Lbl.Text = lang["searchResults"];
				// Sets the raw template with {count} still in it; searchRequestCallback replaces
				// it when results arrive.
				searchResultsDescLbl.Text = lang["searchResultsDesc"];
				columnHeader2.Text = lang["artist"];
				columnHeader3.Text = lang["song"];
				searchResultsBackBtn.Text = lang["back"];
				searchResultsMoreBtn.Text = lang["more"];
				searchResultsGetTextBtn.Text = lang["text"];

				songBackBtn.Text = lang["back"];
				songExportBtn.Text = lang["export"];

				cacheArtistsH1Lbl.Text = lang["artists"];
				cacheArtistsDescLbl.Text = lang["cacheArtistsDesc"];
				cacheArtistsBackBtn.Text = lang["back"];
				cacheArtistsDeleteBtn.Text = lang["delete"];
				cacheArtistsSongsBtn.Text = lang["songs"];

				cacheSongsDescLbl.Text = lang["cacheSongDesc"];
				cacheSongsBackBtn.Text = lang["back"];
				cacheSongsDeleteBtn.Text = lang["delete"];
				cacheSongsGetTextBtn.Text = lang["text"];

				// The version number is fixed in code, and only the prefix comes from the language
				// file.
				aboutVersionLbl.Text = lang["version"] + " 2.0";
				aboutAuthorLbl.Text = lang["author"] + " www.lyricsserver.example";
				aboutDescLbl.Text = lang["aboutDesc"];
				aboutFullVersionLbl.Text = lang["fullVersion"];
				aboutDemoVersionLbl.Text = lang["demoVersion"];
				aboutEnterCodeLbl.Text = lang["enterRegCode"];
				aboutRegistrationBtn.Text = lang["registration"];

				settingsH1Lbl.Text = lang["settings"];
				settingsLanguageLbl.Text = lang["language"];
				settingsResultsCountLbl.Text = lang["resultsPerPage"];
				settingsSaveBtn.Text = lang["save"];

				menuMenu.Text = lang["menu"];
				menuExit.Text = lang["exit"];
				menuAbout.Text = lang["about"];
				menuSettings.Text = lang["settings"];
				menuHome.Text = lang["menuHome"];
				menuSearch.Text = lang["search"];
				menuSearchNew.Text = lang["new"];
				menuCacheSongs.Text = lang["cache"];
			}
			catch (Exception e)
			{
				MessageBox.Show(e.Message, "Error");
				Application.Exit();
			}
		}

		// Коллбэк запроса сообщения
		public void messageRequestCallback(string xml)
		{
			if (this.InvokeRequired)
			{
				callbackDelegate d = new callbackDelegate(messageRequestCallback);
				this.Invoke(d, new object[] { xml });
				return;
			}

			// Holds the title and text parts of the optional message.
			string[] t_arr = new string[2];
			try
			{
				// The greedy groups span lines and run from the first title tag to the last
				// closing text tag.
				Regex rgx = new Regex(@"<title>(.+)</title>.*<text>(.+)</text>", RegexOptions.Singleline);

				// Создание текущего совпадения
				Match m = rgx.Match(xml);

				t_arr[0] = m.Groups[1].Value;
				t_arr[1] = m.Groups[2].Value;

				// The message labels appear only when both parts are non-empty; a failed match
				// yields empty groups and leaves them hidden.
				if (t_arr[0] != "" && t_arr[1] != "")
				{
					searchAdsTitleLbl.Text = t_arr[0];
					searchAdsTitleLbl.Visible = true;

					searchAdsTextLbl.Text = t_arr[1];
					searchAdsTextLbl.Visible = true;
				}
			}
			catch { }

			// The search request is chained here and starts once the message reply arrives,
			// whatever it contains.
			searchRequest();
		}

		// =====================HELP=================

		// делает url "безопасным"
		public string safeURL(string str)
		{
			// Encodes only these five characters, e.g. a&b becomes a%26b; spaces and other text
			// pass through as they are. None of the replacements produces a character replaced
			// later.
			str = str.Replace("?", "%3F");
			str = str.Replace("&", "%26");
			str = str.Replace("=", "%3D");
			str = str.Replace("#", "%23");
			str = str.Replace("+", "%2B");

			return str;
		}

		// Делегат для коллбэков
		private delegate void callbackDelegate(string xml);

		/// <summary>
		/// A picture box laid over the song text box at the same size. It paints a copy of screen
		/// pixels taken at the text box's screen position, so the text shows through while the
		/// overlay receives taps.
		/// </summary>
		public class TransparentPictureBox : PictureBox
		{
			private TextBox tb;
			/// <summary>
			/// Screen position captured once in mainForm_Load; later captures keep using it.
			/// </summary>
			private Point tbScrCoord;

			public TransparentPictureBox(TextBox tb, Point tbScrCoord)
			{
				this.tbScrCoord = tbScrCoord;
				this.tb = tb;
				this.Location = tb.Location;
				this.Size = tb.Size;
			}

			private void CaptureScreen(Graphics g)
			{
				IntPtr hdcScreen = GetDC(IntPtr.Zero);
				IntPtr hdcBitmap = g.GetHdc();

				// Copies the screen from 0,0 into the overlay shifted by minus the stored
				// coordinates, so screen point tbScrCoord lands on the overlay's top-left corner.
				BitBlt(hdcBitmap, -tbScrCoord.X, -tbScrCoord.Y, Width, Height, hdcScreen, 0, 0, 0xCC0020);

				// The screen DC is released before the bitmap DC returns to Graphics.
				ReleaseDC(IntPtr.Zero, hdcScreen);

				g.ReleaseHdc(hdcBitmap);
			}

			/// <summary>
			/// Hides the overlay so the text box repaints its real content on screen, repaints the
			/// overlay from that screen, then shows it again.
			/// </summary>
			public override void Refresh()
			{
				// Исправляет глюк
				Visible = false;
				tb.Refresh();

				base.Refresh();

				Visible = true;
			}

			protected override void OnPaint(PaintEventArgs e)
			{
				CaptureScreen(e.Graphics);
			}

			/// <summary>
			/// Left empty so the background is not erased before OnPaint copies the screen.
			/// </summary>
			protected override void OnPaintBackground(PaintEventArgs e)
			{
			}
		}

		/// <summary>
		/// Native call that fills a device ID buffer; GetDeviceID is its only caller.
		/// </summary>
		[System.Runtime.InteropServices.DllImport("coredll.dll")]
		public static extern int GetDeviceUniqueID([In, Out] byte[] appdata, int cbApplictionData,
			int dwDeviceIDVersion, [In, Out] byte[] deviceIDOuput, out uint pcbDeviceIDOutput);

		/// <summary>
		/// Used to send message 0x115 to the song text box handle.
		/// </summary>
		[DllImport("coredll.dll")]
		private static extern int SendMessage(IntPtr hWnd, int msg, int wParam, int lParam);
		//=============================================================

		private void mainForm_Load(object sender, System.EventArgs e)
		{
			// Computed once and sent with search, text and registration requests.
			deviceUniqueID = GetDeviceID("myAppName");
			System.Diagnostics.Debug.WriteLine(deviceUniqueID);

			// The designer places the panels apart; docking them all to Fill stacks them, so
			// visibility alone decides which screen shows.
			homePanel.Dock = DockStyle.Fill;
			searchPanel.Dock = DockStyle.Fill;
			searchResultsPanel.Dock = DockStyle.Fill;
			songPanel.Dock = DockStyle.Fill;
			cacheSongsPanel.Dock = DockStyle.Fill;
			cacheArtistsPanel.Dock = DockStyle.Fill;
			aboutPanel.Dock = DockStyle.Fill;
			settingsPanel.Dock = DockStyle.Fill;

			// Order matters: settings come before the language because the file name comes from
			// settings, and the language comes before the cache because the count label uses lang.
			loadSettings();
			loadLanguage();

			loadSongsFromCache();

			// Разрешение
			if (Screen.PrimaryScreen.WorkingArea.Width > 240)
			{
				// Screens wider than 240 pixels get the 56-pixel icons; the rest get the 28-pixel
				// set.
				cacheArtistsLv.LargeImageList = icons56ImgList;
				cacheSongsLv.LargeImageList = icons56ImgList;
			}
			else
			{
				cacheArtistsLv.LargeImageList = icons28ImgList;
				cacheSongsLv.LargeImageList = icons28ImgList;
			}
			//---
			int active_height = this.ClientSize.Height;
			// Subtracts a margin from the client height based on the list's left offset: 2.8 times
			// it on screens taller than 640, once otherwise. With left 5 and height 473, the tall
			// case gives 473 - 14 = 459.
			if (Screen.PrimaryScreen.WorkingArea.Height > 640) active_height = (int)(active_height - cacheArtistsLv.Left * 2.8); else active_height -= (cacheArtistsLv.Left);

			// Each list and the text box stretch from their top down to just above their bottom
			// button bar.
			cacheArtistsLv.Height = active_height - cacheArtistsBtnsPanel.Height - cacheArtistsLv.Top;
			cacheSongsLv.Height = active_height - cacheSongsBtnsPanel.Height - cacheSongsLv.Top;
			songTextTb.Height = active_height - songBtnsPanel.Height - songTextTb.Top;
			searchResultsLv.Height = active_height - searchResultsBtnsPanel.Height - searchResultsLv.Top;
			//-----
			Point tbScrCoord = PointToScreen(songTextTb.Location);
			// The screen coordinates are taken now and stay fixed for the overlay's lifetime.
			tPb = new TransparentPictureBox(songTextTb, tbScrCoord);


			// Added last and brought to the front so it covers the text box and receives taps.
			songPanel.Controls.Add(tPb);
			tPb.BringToFront();

			tPb.MouseDown += new MouseEventHandler(tpb_MouseDown);
		}

		private void tpb_MouseDown(object sender, MouseEventArgs e)
		{
			// Line height estimate in pixels: 18, or 36 on screens wider than 240.
			int fontH = 18;
			if (Screen.PrimaryScreen.WorkingArea.Width > 240) fontH = 36;

			// Steps equal the box height over the line height, rounded up, e.g. 176 / 18 gives 10.
			int maxLines = (int)Math.Ceiling((double)songTextTb.Height / fontH);

			// A tap in the lower half sends wParam 1 and the upper half wParam 0, maxLines times
			// each.
			if (e.Y > songTextTb.Height / 2)
			{
				for (int i = 0; i < maxLines; i++) SendMessage(songTextTb.Handle, 0x115, 1, 0);
			}
			else
			{
				for (int i = 0; i < maxLines; i++) SendMessage(songTextTb.Handle, 0x115, 0, 0);
			}

			// Recaptures the screen so the overlay shows the text at its new position.
			tPb.Refresh();
		}

		private void menuSearchNew_Click(object sender, System.EventArgs e)
		{
			hideAllPanels();

			searchPanel.Visible = true;
		}

		private void searchStartBtn_Click(object sender, System.EventArgs e)
		{
			searchOffset = 0;

			// Radio buttons in panel2 are exclusive, so one of these assignments applies.
			if (searchModeTitleRb.Checked == true) searchMode = "title";
			if (searchModeArtistRb.Checked == true) searchMode = "artist";
			if (searchModeTextRb.Checked == true) searchMode = "text";


			// An empty query stops before any control is disabled.
			if (searchQueryTb.Text == "")
			{
				MessageBox.Show(lang["emptyQuery"], lang["search"]);
				return;
			}

			// Hidden until searchRequestCallback restores them.
			searchStartBtn.Visible = false;
			searchBackBtn.Visible = false;
			menuMenu.Enabled = false;
			menuSearch.Enabled = false;

			searchLoaderPb.Visible = true;
			loaderTimer.Enabled = true;

			WebRequestThread r = new WebRequestThread();
			// The message request goes first, and its callback then starts the actual search.
			r.startRequest(SERVER + "?message=1&lang=" + settings["language"], new WebRequestThread.delegateType(messageRequestCallback));
		}

		private void searchResultsBackBtn_Click(object sender, System.EventArgs e)
		{
			hideAllPanels();

			searchPanel.Visible = true;
		}

		private void searchResultsGetTextBtn_Click(object sender, System.EventArgs e)
		{
			// Nothing happens without a selection; the focused item is then used as the chosen
			// row.
			if (searchResultsLv.SelectedIndices.Count == 0) return;

			searchHideShowControls("hide");

			songBackBtnDirection = "search";

			// Cached text is shown without a request by calling the callback directly on the UI
			// thread.
			string text = getSongTextFromCache(searchResultsLv.FocusedItem.SubItems[3].Text);

			if (text != "")
			{
				songTextRequestCallback(text);
				return;
			}


			WebRequestThread r = new WebRequestThread();
			// Sends the row's url with the device ID and the registered flag; the reply goes to
			// songTextRequestCallback.
			r.startRequest(SERVER + "?deviceID=" + deviceUniqueID + "&registered=" + settings["registered"] + "&url=" + searchResultsLv.FocusedItem.SubItems[3].Text, new WebRequestThread.delegateType(songTextRequestCallback));
		}

		private void songBackBtn_Click(object sender, System.EventArgs e)
		{
			hideAllPanels();

			// Returns to whichever list opened the song.
			if (songBackBtnDirection == "search") searchResultsPanel.Visible = true;
			if (songBackBtnDirection == "cache") cacheSongsPanel.Visible = true;
		}

		private void songScrollDownBtn_Click(object sender, System.EventArgs e)
		{
			SendMessage(songTextTb.Handle, 0x115, 1, 0);
			SendMessage(songTextTb.Handle, 0x115, 1, 0);
		}

		private void songScrollUpBtn_Click(object sender, System.EventArgs e)
		{
			SendMessage(songTextTb.Handle, 0x115, 0, 0);
			SendMessage(songTextTb.Handle, 0x115, 0, 0);
		}

		private void searchResultsMoreBtn_Click(object sender, System.EventArgs e)
		{
			searchHideShowControls("hide");

			// Advances the offset by one page, e.g. 0 to 5 when resultsPerRequest is 5, and
			// searchRequestCallback then appends the rows.
			searchOffset = (searchOffset + Convert.ToInt16(settings["resultsPerRequest"]));

			searchRequest();
		}

		private void cacheSongsBackBtn_Click(object sender, System.EventArgs e)
		{
			hideAllPanels();

			cacheArtistsPanel.Visible = true;
		}

		private void menuCacheSongs_Click(object sender, System.EventArgs e)
		{
			showCacheArtistsPanel();
		}

		private void cacheSongsGetTextBtn_Click(object sender, System.EventArgs e)
		{
			if (cacheSongsLv.SelectedIndices.Count == 0) return;

			// Disabled until songTextRequestCallback re-enables it.
			cacheSongsGetTextBtn.Enabled = false;

			songBackBtnDirection = "cache";

			// The cache path makes no request; the text comes only from cacheSongs.
			string text = getSongTextFromCache(cacheSongsLv.FocusedItem.SubItems[2].Text);

			if (text != "")
			{
				songTextRequestCallback(text);
				return;
			}
		}

		private void menuExit_Click(object sender, System.EventArgs e)
		{
			Application.Exit();
		}

		private void menuAbout_Click(object sender, System.EventArgs e)
		{
			hideAllPanels();
			aboutPanel.Visible = true;
		}

		private void menuHome_Click(object sender, System.EventArgs e)
		{
			hideAllPanels();
			homePanel.Visible = true;
		}

		private void homeNewSearchBtn_Click(object sender, System.EventArgs e)
		{
			hideAllPanels();

			searchPanel.Visible = true;
		}

		private void homeCacheBtn_Click(object sender, System.EventArgs e)
		{
			showCacheArtistsPanel();
		}

		private void loaderTimer_Tick(object sender, EventArgs e)
		{
			// Wraps the frame index before use. The 48-pixel list shares the same counter, so it
			// needs at least as many frames as the 24-pixel list.
			if (loaderIndex > loader24ImgList.Images.Count - 1) loaderIndex = 0;

			// A 240-pixel-wide client uses the small frames and any other width the large ones.
			if (
				(this.ClientSize.Width == 240)
			)
			{
				searchLoaderPb.Image = loader24ImgList.Images[loaderIndex];
			}
			else
			{
				searchLoaderPb.Image = loader48ImgList.Images[loaderIndex];
			}

			loaderIndex++;
		}

		private void menuSettings_Click(object sender, EventArgs e)
		{
			hideAllPanels();
			settingsPanel.Visible = true;
		}

		private void settingsSaveBtn_Click(object sender, EventArgs e)
		{
			// Any selection other than index 1 saves en.
			if (settingsLangDl.SelectedIndex == 1) settings["language"] = "ru"; else settings["language"] = "en";
			settings["resultsPerRequest"] = settingsResultPerRequestUd.Value.ToString();

			saveSettings();
			// Only the language is reloaded; the new page size takes effect on the next request,
			// which reads it from settings.
			loadLanguage();
		}

		private void button4_Click(object sender, EventArgs e)
		{
			hideAllPanels();

			homePanel.Visible = true;
		}

		private void cacheArtistsSongsBtn_Click(object sender, EventArgs e)
		{
			if (cacheArtistsLv.SelectedIndices.Count == 0) return;

			// The second sub-item holds the bare artist name without the count.
			showCacheSongsPanel(cacheArtistsLv.FocusedItem.SubItems[1].Text);
		}

		private void cacheArtistsDeleteBtn_Click(object sender, EventArgs e)
		{
			if (cacheArtistsLv.SelectedIndices.Count == 0) return;

			if (MessageBox.Show(lang["artistDeleteMes"], lang["hey"], MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) == DialogResult.Yes)
			{
				// After deletion the artists panel is rebuilt from the reread cache.
				deleteSongs(cacheArtistsLv.FocusedItem.SubItems[1].Text, "artist");

				showCacheArtistsPanel();
			}
		}

		private void cacheArtistsBackBtn_Click(object sender, EventArgs e)
		{
			hideAllPanels();

			homePanel.Visible = true;
		}

		private void cacheSongsDeleteBtn_Click(object sender, EventArgs e)
		{
			if (cacheSongsLv.SelectedIndices.Count == 0) return;

			if (MessageBox.Show(lang["songDeleteMes"], lang["hey"], MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) == DialogResult.Yes)
			{
				// Deletes by url, taken from the third sub-item of the cache songs list.
				deleteSongs(cacheSongsLv.FocusedItem.SubItems[2].Text, "url");

				string artist = cacheArtistsLv.FocusedItem.SubItems[1].Text;

				// Uses the artist focused in the artists list to choose between rebuilding the
				// songs panel and falling back to the artists panel.
				if (getArtistSongsCount(artist) > 0) showCacheSongsPanel(artist); else showCacheArtistsPanel();
			}
		}

		private void songExportBtn_Click(object sender, EventArgs e)
		{
			string filePath = "";

			// The default file name is 'Artist - Title' from the song panel labels.
			songSaveFileDialog.FileName = songArtistLbl.Text + " - " + songTitleLbl.Text;

			if (songSaveFileDialog.ShowDialog() == DialogResult.OK)
			{
				filePath = songSaveFileDialog.FileName;

				StreamWriter saveFile = new StreamWriter(filePath);
				// Writes a header line and a dashed separator before the text.
				saveFile.WriteLine(songArtistLbl.Text + " - " + songTitleLbl.Text);
				saveFile.WriteLine("---------------------");
				saveFile.Write(songTextTb.Text);
				saveFile.Close();
			}

			// Repaints the overlay after the dialog has covered the screen.
			tPb.Refresh();
		}

		private void searchBackBtn_Click(object sender, EventArgs e)
		{
			hideAllPanels();
			homePanel.Visible = true;
		}

		private void aboutRegistrationBtn_Click(object sender, EventArgs e)
		{
			// The menus and the button are re-enabled in registrationRequestCallback.
			menuMenu.Enabled = false;
			menuSearch.Enabled = false;

			WebRequestThread r = new WebRequestThread();
			// The code is sent as typed, together with the device ID.
			r.startRequest(SERVER + "?deviceID=" + deviceUniqueID + "&code=" + aboutRegistrationCodeTb.Text, new WebRequestThread.delegateType(registrationRequestCallback));

			aboutRegistrationBtn.Enabled = false;
		}

		/// <summary>
		/// Does the same as cacheSongsGetTextBtn_Click and is triggered by the list's TwoClick
		/// activation.
		/// </summary>
		private void cacheSongsLv_ItemActivate(object sender, EventArgs e)
		{
			if (cacheSongsLv.SelectedIndices.Count == 0) return;

			cacheSongsGetTextBtn.Enabled = false;

			songBackBtnDirection = "cache";

			string text = getSongTextFromCache(cacheSongsLv.FocusedItem.SubItems[2].Text);

			if (text != "")
			{
				songTextRequestCallback(text);
				return;
			}
		}

		private void cacheArtistsLv_ItemActivate(object sender, EventArgs e)
		{
			if (cacheArtistsLv.SelectedIndices.Count == 0) return;

			// Opens the songs panel for the bare artist name in the second sub-item.
			showCacheSongsPanel(cacheArtistsLv.FocusedItem.SubItems[1].Text);
		}
	}
}
