/*
 * Holds one executive's names and description per language, plus an order value, and renders them
 * by filling the first_name, last_name, father_name and description tokens of a template.
 */
using System;
using System.Collections.Generic;
using System.Text;
using SmartTranslateForm;

namespace DataStructuresCS
{
    public class Executive
    {
		public int Prop_Ordering { get; set; }

		/// <summary>
		/// Each of the four dictionaries must have an entry for ilang, which only the addAllLang
		/// constructor guarantees. The filled text is then passed through
		/// Utilities.RemoveSeparators.
		/// </summary>
		public string ToString(En_InterfaceLanguages ilang, string tmpl, string separators)
		{
			var str = new StringBuilder(tmpl);
			str.Replace("first_name", Prop_FirstName[ilang]);
			str.Replace("last_name", Prop_LastName[ilang]);
			str.Replace("father_name", Prop_FatherName[ilang]);
			str.Replace("description", Prop_Description[ilang]);
			return Utilities.RemoveSeparators(str.ToString(), separators);
		}

		public Dictionary<En_InterfaceLanguages, string> Prop_FirstName { get; private set; }

		public Dictionary<En_InterfaceLanguages, string> Prop_LastName { get; private set; }

		public Dictionary<En_InterfaceLanguages, string> Prop_FatherName { get; private set; }

		public Dictionary<En_InterfaceLanguages, string> Prop_Description { get; private set; }

		public Executive(bool addAllLang)
		{
			Prop_FirstName = new Dictionary<En_InterfaceLanguages, string>();
			Prop_LastName = new Dictionary<En_InterfaceLanguages, string>();
			Prop_FatherName = new Dictionary<En_InterfaceLanguages, string>();
			Prop_Description = new Dictionary<En_InterfaceLanguages, string>();
			// Without addAllLang the dictionaries start empty and must be filled before ToString
			// is called.
			if(addAllLang)
			{
				foreach(En_InterfaceLanguages lang in Enum.GetValues(typeof(En_InterfaceLanguages)))
				{
					Prop_FirstName.Add(lang, "");
					Prop_LastName.Add(lang, "");
					Prop_FatherName.Add(lang, "");
					Prop_Description.Add(lang, "");
				}
			}
		}
    }
}
