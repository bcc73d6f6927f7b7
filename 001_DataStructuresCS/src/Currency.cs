/*
 * A multilingual currency name that also keeps a per-language code, seeded empty for every
 * language when addAllLang is set.
 */
using System;
using System.Collections.Generic;
using SmartTranslateForm;

namespace DataStructuresCS
{
	public class Currency : MultiLanguageText
	{

	    protected Dictionary<En_InterfaceLanguages, string> m_Code = new Dictionary<En_InterfaceLanguages, string>(); 

		public Currency(int bufferId, bool addAllLang) : base(bufferId, addAllLang)
		{
			if(addAllLang)
			{
				foreach(En_InterfaceLanguages ilang in Enum.GetValues(typeof(En_InterfaceLanguages)))
				{
                    m_Code.Add(ilang, "");
				}
			}
		}

        /// <summary>
        /// Exposes the internal dictionary itself, so callers fill in codes by writing to it.
        /// </summary>
        public Dictionary<En_InterfaceLanguages, string> Prop_Code
        {

            get { return m_Code; }
        }
	}



   
}
