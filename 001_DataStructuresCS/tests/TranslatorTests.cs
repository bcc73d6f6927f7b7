/*
 * Checks Translator lookups, the retitling of a whole form, and an address rendered in a language
 * other than the translator's current one. The constructor writes the file beside the executable
 * and reloads Ch.g_Translator. Dispose restores the shared language and WorkDaysWithTimes.Lang, so
 * these tests rely on running one at a time.
 */
using System;
using System.IO;
using System.Windows.Forms;
using DataStructuresCS;
using SmartTranslateForm;
using Xunit;
using static DataStructuresCS.Tests.Make;

namespace DataStructuresCS.Tests
{
	/// <summary>
	/// Loads a small Translations.txt into the shared translator for each test and empties it
	/// again afterwards, so the other tests see every key come back unchanged.
	/// </summary>
	public class TranslatorTests : IDisposable
	{
		static readonly string FilePath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, Translator.FileName);
		readonly Translator tr = Ch.g_Translator;
		readonly En_InterfaceLanguages previous = Ch.g_Translator.Current_Language;

		public TranslatorTests()
		{
			// The three-field line and the empty line fail Load's four-field check and are
			// skipped, so Broken stays untranslated.
			File.WriteAllLines(FilePath, new[]
			{
				"Search\tՈրոնում\tПоиск\tFind", "Name\tԱնուն\tИмя\tFirm name", "File\tՖայլ\tФайл\tFile menu", "Exit\tԵլք\tВыход\tQuit",
				"Mon\tԵրկ\tПн\tMonday", "Around the clock\tՇուրջօրյա\tКруглосуточно\t24h", "Community:\tՀամայնք՝\tОбщина:\tCommunity:",
				"Broken\tline with three fields\tonly", ""
			});
			tr.Load();
		}

		public void Dispose()
		{
			// The empty file is loaded before it is deleted, which leaves the shared translator
			// with no texts. A Load after deletion would throw, because ReadAllLines finds no
			// file.
			File.WriteAllText(FilePath, "");
			tr.Load();
			File.Delete(FilePath);
			tr.Current_Language = previous;
			WorkDaysWithTimes.Lang = default(En_InterfaceLanguages);
		}

		[Fact]
		public void TranslatesKnownKeysAndReturnsOthersUnchanged()
		{
			tr.Current_Language = RUS;
			Assert.Equal("Поиск", tr.TranslateString("Search"));
			Assert.Equal("Որոնում", tr.TranslateString("Search", ARM));
			Assert.Equal("Find", tr.TranslateString("Search", ENG));
			Assert.Equal("Unknown", tr.TranslateString("Unknown"));
			Assert.Equal("Unknown", tr.TranslateString("Unknown", ENG));
			Assert.Equal("Broken", tr.TranslateString("Broken", ENG));
			// Zero, the enum default, lies outside ARM..ENG, so the key comes back unchanged.
			Assert.Equal("Search", tr.TranslateString("Search", default(En_InterfaceLanguages)));
			Assert.Null(tr.TranslateString(null, ENG));
		}

		[Fact]
		public void TranslatesAFormsControlsMenuItemsAndGridColumns()
		{
			using (var form = new Form { Text = "Search" })
			{
				var label = new Label { Text = "Name" };
				var unknown = new Button { Text = "Unknown" };
				var file = new ToolStripMenuItem("File");
				var exit = new ToolStripMenuItem("Exit");
				file.DropDownItems.Add(exit);
				var menu = new MenuStrip();
				menu.Items.Add(file);
				var grid = new DataGridView();
				grid.Columns.Add("name", "Name");
				form.Controls.AddRange(new Control[] { label, unknown, menu, grid });

				tr.Current_Language = ENG;
				tr.TranslateMe(form);

				// The grid header shares the label's key, Name, and the Exit item is reached only
				// through File's drop-down items.
				Assert.Equal(new[] { "Find", "Firm name", "Unknown", "File menu", "Quit", "Firm name" },
					new[] { form.Text, label.Text, unknown.Text, file.Text, exit.Text, grid.Columns[0].HeaderText });
			}
		}

		[Fact]
		public void RendersAddressesInTheRequestedLanguage()
		{
			tr.Current_Language = ENG;
			var a = Address();
			a.Prop_Community = Text("Nor Nork");
			a.WorkDaysWithTimes.Add(new WorkDaysWithTimes { Mon = true, Tue = false, Wed = false, Thu = false, Fri = false, Sat = false, Sun = false,
				StartTime = At(0, 0), EndTime = At(0, 0), BeginBreak = a.ConstEmptyDate, EndBreak = a.ConstEmptyDate });
			// Although the current language is ENG, the Russian texts for "Community:", "Mon" and
			// "Around the clock" appear, so the renderer translates with the language it is given.
			Assert.Equal("Община:Nor Nork <div class=\"work_hours\">Пн Круглосуточно</div>", a.ToString(RUS, "c_ommu_n _work_days_", "", "[|]", false));
		}
	}
}
