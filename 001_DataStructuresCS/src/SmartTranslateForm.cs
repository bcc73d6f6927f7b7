using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;

namespace SmartTranslateForm
{
	public enum En_InterfaceLanguages
	{
		ARM = 1,
		RUS = 2,
		ENG = 3
	}

	/// <summary>
	/// Holds the translator that the whole program shares; it exists before any form is made.
	/// </summary>
	public static class Ch
	{
		public static readonly Translator g_Translator = new Translator();
	}

	/// <summary>
	/// Translates keys into the interface languages. The texts come from Translations.txt beside
	/// the executable: one entry a line, the key and its Armenian, Russian and English texts
	/// separated by tabs. An unknown key comes back as the key itself.
	/// </summary>
	public class Translator
	{
		public const string FileName = "Translations.txt";

		private Dictionary<string, string[]> m_Texts = new Dictionary<string, string[]>();

		public En_InterfaceLanguages Current_Language { get; set; }

		public void Load()
		{
			var texts = new Dictionary<string, string[]>();
			foreach (string line in File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, FileName)))
			{
				string[] fields = line.Split('\t');
				if (fields.Length == 4)
					texts[fields[0]] = new[] { fields[1], fields[2], fields[3] };
			}
			// Replaced whole, so readers on other threads see either the old or the new texts.
			m_Texts = texts;
		}

		public string TranslateString(string key)
		{
			return TranslateString(key, Current_Language);
		}

		public string TranslateString(string key, En_InterfaceLanguages lang)
		{
			string[] texts;
			if (key != null && lang >= En_InterfaceLanguages.ARM && lang <= En_InterfaceLanguages.ENG && m_Texts.TryGetValue(key, out texts))
				return texts[(int)lang - 1];
			return key;
		}

		/// <summary>
		/// Retitles the form, its controls, menu items and grid column headers in the current
		/// language, keyed on the texts they hold now.
		/// </summary>
		public void TranslateMe(Form form)
		{
			TranslateControl(form);
		}

		private void TranslateControl(Control control)
		{
			if (!string.IsNullOrEmpty(control.Text))
				control.Text = TranslateString(control.Text);
			var strip = control as ToolStrip;
			if (strip != null)
				TranslateItems(strip.Items);
			var grid = control as DataGridView;
			if (grid != null)
				foreach (DataGridViewColumn column in grid.Columns)
					column.HeaderText = TranslateString(column.HeaderText);
			foreach (Control child in control.Controls)
				TranslateControl(child);
		}

		private void TranslateItems(ToolStripItemCollection items)
		{
			foreach (ToolStripItem item in items)
			{
				item.Text = TranslateString(item.Text);
				var dropDown = item as ToolStripDropDownItem;
				if (dropDown != null)
					TranslateItems(dropDown.DropDownItems);
			}
		}
	}
}
