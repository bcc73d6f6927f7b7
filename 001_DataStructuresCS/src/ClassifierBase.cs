/*
 * Adds firm counts, ratings, a firm set and raw text to MultiLanguageText as the shared base of a
 * three-level classifier tree; each subclass defines its own rating sort key.
 */
using System;
using System.Collections.Generic;
using SmartTranslateForm;

namespace DataStructuresCS
{
	public abstract class ClassifierBase : MultiLanguageText
	{
		public int Prop_FirmCount { get; set; }      
       
		public int Prop_Rating { get; set; }      
       
		public Dictionary<int, int> Firms { get; set; }

		public Dictionary<En_InterfaceLanguages, string> Prop_Ordering { get; private set; } = new Dictionary<En_InterfaceLanguages, string>();

	    public Dictionary<En_InterfaceLanguages, string> Prop_RawText { get; set; }

		protected ClassifierBase(int bufferId, bool addAllLang) : base(bufferId, addAllLang)
		{
			Firms = new Dictionary<int, int>();
			Prop_RawText = new Dictionary<En_InterfaceLanguages, string>();
			if(addAllLang)
			{
				foreach(En_InterfaceLanguages ilang in Enum.GetValues(typeof(En_InterfaceLanguages)))
				{
					// Replaces the empty sort text set by the base constructor with '0' for every
					// language.
					Prop_Sort[ilang] = "0";
				    Prop_RawText[ilang] = string.Empty;
				}
			}
		}

		public  string AlphaSortKey(En_InterfaceLanguages lang)
		{
			return Prop_Sort[lang];
		}

		public abstract string RatingSortKey(En_InterfaceLanguages lang);

	    /// <summary>
	    /// Falls back to the display text only when the raw text is exactly empty. A null raw text
	    /// is returned as null, and a missing language key throws.
	    /// </summary>
	    public string GetRawText (En_InterfaceLanguages lang)
	    {

	        if (Prop_RawText[lang] == String.Empty)
	            return Prop_Text[lang];

	        return Prop_RawText[lang];
	    }
  }
}
