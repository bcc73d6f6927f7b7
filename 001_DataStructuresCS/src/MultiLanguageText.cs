/*
 * Stores a display text and a sort text per interface language on top of a ReferenceKey buffer id.
 * A static current language, shared by every instance, picks which entries CurrentText returns and
 * CompareTo compares. Changing it therefore changes ordering everywhere.
 */
using System;
using System.Collections.Generic;
using SmartTranslateForm;

namespace DataStructuresCS
{
	public class MultiLanguageText : ReferenceKey, IComparable
	{
		/// <summary>
		/// Defaults to ARM. Because it is static, setting it affects every MultiLanguageText and
		/// subclass at once.
		/// </summary>
		public static En_InterfaceLanguages Prop_CurrentLanguage { get; set; } = En_InterfaceLanguages.ARM;

		public Dictionary<En_InterfaceLanguages, string> Prop_Text { get; private set; }

		public Dictionary<En_InterfaceLanguages, string> Prop_Sort { get; private set; }

		public MultiLanguageText(int bufferId,  bool addAllLang) : base(bufferId)
		{
			Prop_Text = new Dictionary<En_InterfaceLanguages, string>();
			Prop_Sort = new Dictionary<En_InterfaceLanguages, string>();
			if(addAllLang)
			{
				foreach(En_InterfaceLanguages lang in Enum.GetValues(typeof(En_InterfaceLanguages)))
				{
					Prop_Text.Add(lang, string.Empty);
					Prop_Sort.Add(lang, string.Empty);
				}
			}
		}

		/// <summary>
		/// Fills each language with that language's translation of text from the global translator
		/// and leaves the sort text empty. Without addAllLang both dictionaries stay empty and text
		/// is unused.
		/// </summary>
		public MultiLanguageText(int bufferId, bool addAllLang, string text):base(bufferId)
		{
			Prop_Text = new Dictionary<En_InterfaceLanguages, string>();
			Prop_Sort = new Dictionary<En_InterfaceLanguages, string>();
			if (addAllLang)
			{
				foreach (En_InterfaceLanguages lang in Enum.GetValues(typeof(En_InterfaceLanguages)))
				{
					Prop_Text.Add(lang, Ch.g_Translator.TranslateString(text, lang));
					Prop_Sort.Add(lang, string.Empty);
				}
			}
		}

		[System.Reflection.Obfuscation(Feature = "renaming")]
		public string CurrentText
		{
			get
			{
				return Prop_Text[Prop_CurrentLanguage];
			}
		}

		/// <summary>
		/// Checks exactly the ARM, ENG and RUS entries and throws if any of those keys is absent;
		/// null and empty count the same.
		/// </summary>
		public bool AllEmpty => (string.IsNullOrEmpty(Prop_Text[En_InterfaceLanguages.ARM]) && string.IsNullOrEmpty(Prop_Text[En_InterfaceLanguages.ENG]) && string.IsNullOrEmpty(Prop_Text[En_InterfaceLanguages.RUS]));

	    /// <summary>
        /// Возвращает True если значения хотябы одного языка пустые.
        /// </summary>
		public bool AnyEmpty => (string.IsNullOrEmpty(Prop_Text[En_InterfaceLanguages.ARM]) || string.IsNullOrEmpty(Prop_Text[En_InterfaceLanguages.ENG]) || string.IsNullOrEmpty(Prop_Text[En_InterfaceLanguages.RUS]));

	    public int Prop_Int1 { get; set; }

		/// <summary>
		/// Lists the languages in AM, RU, EN order.
		/// </summary>
		public override string ToString()
		{
			return string.Format(" Kod = {0}, AM = '{1}', RU = '{2}', EN = '{3}'", 
                Prop_BufferID, Prop_Text[En_InterfaceLanguages.ARM], Prop_Text[En_InterfaceLanguages.RUS], Prop_Text[En_InterfaceLanguages.ENG]);
		}

		/// <summary>
		/// Orders by sort text first and uses display text only to break ties, both compared
		/// ordinally in the current language; for example, sort '1' comes before sort '2' whatever
		/// the texts. A null or non-MultiLanguageText argument throws ArgumentException.
		/// </summary>
		public int CompareTo(object obj)
		{
			var mlt = obj as MultiLanguageText;
			if(mlt != null)
			{
				if(string.CompareOrdinal(Prop_Sort[Prop_CurrentLanguage], mlt.Prop_Sort[Prop_CurrentLanguage]) == 0)
					return string.CompareOrdinal(Prop_Text[Prop_CurrentLanguage], mlt.Prop_Text[Prop_CurrentLanguage]);
				return string.CompareOrdinal(Prop_Sort[Prop_CurrentLanguage], mlt.Prop_Sort[Prop_CurrentLanguage]);
			}
			throw new ArgumentException("Object is not a MultiLanguageText");
		}
	}
}
