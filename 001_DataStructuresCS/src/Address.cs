/*
 * Holds one postal address with its multilingual parts, map position, work days and contact people
 * grouped by channel, and renders them into HTML fragments by filling placeholder tokens in
 * caller-supplied templates. ToString fills the address template and pulls in the phone block from
 * the private ToStringPhone. ToStringFax and ToStringUrl each build a block from one contact
 * collection, and GetPersonalComm maps a channel value to its collection. Work-hour text depends
 * on the ConstEmptyDate sentinel, and finished text is cleaned by Utilities.RemoveSeparators.
 * RemoveReferences lowers the reference counts of the shared text parts, then releases and empties
 * four of the contact collections.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using SmartTranslateForm;

namespace DataStructuresCS
{
    public class Address
    {
		#region Variables

		/// <summary>
		/// Sentinel meaning no work hour was set: the fax and phone blocks compare each person's
		/// begin and end time to it and blank both hour placeholders on a match. It is one second
		/// past DateTime.MinValue and is a readonly instance field, so each Address holds its own
		/// equal copy.
		/// </summary>
		public readonly DateTime ConstEmptyDate = DateTime.MinValue.AddSeconds(1);
		#endregion
		#region Properties

		public decimal? Prop_Lat { get; set; } 
 
		public decimal? Prop_Lon { get; set; } 
 
		public decimal? Prop_Zoom { get; set; } 
 
		/// <summary>
		/// Only the getter is public, so callers can change values but cannot replace the
		/// dictionary.
		/// </summary>
		public Dictionary<En_InterfaceLanguages, int> Prop_Ordering { get; private set; }
 
		public MultiLanguageText Prop_Flat { get; set; } 
 
		public MultiLanguageText Prop_AddressName { get; set; }

		public MultiLanguageText Prop_AddressNote { get; set; }

		public MultiLanguageText Prop_House { get; set; } 

		public MultiLanguageText Prop_Street { get; set; }

		public MultiLanguageText Prop_Community { get; set; }
 
		public MultiLanguageText Prop_District { get; set; }
 
		public MultiLanguageText Prop_Town { get; set; }
 
		public MultiLanguageText Prop_Marz { get; set; }
 
		public MultiLanguageText Prop_Country { get; set; }
 
		public string Prop_ZIPCode { get; set; }
 
		/// <summary>
		/// The contact dictionaries are created in the constructor and never replaced, so
		/// references returned by GetPersonalComm stay tied to this address.
		/// </summary>
		public Dictionary<int, Personal> Prop_PersonalPhone { get; private set; }
 
		public Dictionary<int, Personal> Prop_PersonalFax { get; private set; }
 
		public Dictionary<int, Personal> Prop_PersonalEMail { get; private set; }
 
		public Dictionary<int, Personal> Prop_PersonalURL { get; private set; }

		public List<WorkDaysWithTimes> WorkDaysWithTimes { get; set; }

		public int Rating { get; set; }

		public Dictionary<int, Personal> PersonalSocial
		{
			get;
			private set;
		}

		public Dictionary<int, Personal> PersonalOnline
		{
			get;
			private set;
		}

		public Dictionary<int, Personal> PersonalMobileApps
		{
			get;
			private set;
		}
		#endregion

		public Address()
		{
			Prop_Ordering = new Dictionary<En_InterfaceLanguages, int>();
			Prop_PersonalPhone = new Dictionary<int, Personal>();
			Prop_PersonalFax = new Dictionary<int, Personal>();
			Prop_PersonalEMail = new Dictionary<int, Personal>();
			Prop_PersonalURL = new Dictionary<int, Personal>();
			PersonalSocial = new Dictionary<int, Personal>();
			PersonalOnline = new Dictionary<int, Personal>();
			PersonalMobileApps = new Dictionary<int, Personal>();

			// Seeds an order of 0 for each of the three languages.
			Prop_Ordering[En_InterfaceLanguages.ARM] = 0;
			Prop_Ordering[En_InterfaceLanguages.ENG] = 0;
			Prop_Ordering[En_InterfaceLanguages.RUS] = 0;

			WorkDaysWithTimes = new List<WorkDaysWithTimes>();
		}

		/// <summary>
		/// Returns the live dictionary for a channel, not a copy, so callers that add to it change
		/// this address. Any value outside the seven handled channels throws
		/// ArgumentOutOfRangeException.
		/// </summary>
		public Dictionary<int, Personal> GetPersonalComm(En_ManagerDesc type)
		{
			switch(type)
			{
				case En_ManagerDesc.Phone:
					return Prop_PersonalPhone;
				case En_ManagerDesc.Fax:
					return Prop_PersonalFax;
				case En_ManagerDesc.EMail:
					return Prop_PersonalEMail;
				case En_ManagerDesc.URL:
					return Prop_PersonalURL;
				case En_ManagerDesc.SocialNetworks:
					return PersonalSocial;
				case En_ManagerDesc.OnlineOrdering:
					return PersonalOnline;
				case En_ManagerDesc.MobileApps:
					return PersonalMobileApps;
				default:
					throw new ArgumentOutOfRangeException("type", type, null);
			}
		}

		/// <summary>
		/// Every text part must be non-null here, since each one's count is lowered without a
		/// check. Only the phone, fax, e-mail and URL people are released and their dictionaries
		/// emptied; the social, online-ordering and mobile-app collections keep their entries.
		/// </summary>
		public void RemoveReferences()
		{
			Prop_Flat.Prop_ReferenceCount -= 1;
			Prop_House.Prop_ReferenceCount -= 1;
			Prop_AddressName.Prop_ReferenceCount -= 1;
			Prop_AddressNote.Prop_ReferenceCount -= 1;
			Prop_Street.Prop_ReferenceCount -= 1;
			Prop_Community.Prop_ReferenceCount -= 1;
			Prop_District.Prop_ReferenceCount -= 1;
			Prop_Town.Prop_ReferenceCount -= 1;
			Prop_Marz.Prop_ReferenceCount -= 1;
			Prop_Country.Prop_ReferenceCount -= 1;

			foreach(var pers in Prop_PersonalPhone.Values)
			{
				pers.RemoveReferences();
			}

			foreach(var pers in Prop_PersonalFax.Values)
			{
				pers.RemoveReferences();
			}
			foreach(var pers in Prop_PersonalEMail.Values)
			{
				pers.RemoveReferences();
			}
			foreach(var pers in Prop_PersonalURL.Values)
			{
				pers.RemoveReferences();
			}

			// Clearing after the loops keeps the dictionaries unchanged while they are enumerated,
			// which would otherwise throw.
			Prop_PersonalPhone.Clear();
			Prop_PersonalFax.Clear();
			Prop_PersonalEMail.Clear();
			Prop_PersonalURL.Clear();
		}

		/// <summary>
		/// Each StringBuilder.Replace scans the whole buffer, so text put in by an earlier step can
		/// be matched by a later token, and changing the order of steps can change the output.
		/// Every text part must hold an entry for ilang or the indexer throws.
		/// </summary>
		public string ToString(En_InterfaceLanguages ilang, string tmpl, string persTmpl, string separators, bool callto, string oldStreetName = null, string appendPhone = "")
		{
			// The town is left blank when it equals the marz text; for example, both 'X' give an
			// empty town. The community text is prefixed with the translated 'Community:' label.
			var str = new StringBuilder(tmpl)
				.Replace("adr_nm", Prop_AddressName.Prop_Text[ilang] )
				.Replace("country", Prop_Country.Prop_Text[ilang] )
				.Replace("zip", Prop_ZIPCode )
				.Replace("marz", Prop_Marz.Prop_Text[ilang] )
				.Replace("town", Prop_Town.Prop_Text[ilang] == Prop_Marz.Prop_Text[ilang] ? string.Empty : Prop_Town.Prop_Text[ilang])
				.Replace("c_ommu_n", Ch.g_Translator.TranslateString("Community:", ilang) + Prop_Community.Prop_Text[ilang] )
				.Replace("d_ist_rict", Prop_District.Prop_Text[ilang] );

			// With no old street name the street is plain text; otherwise it is wrapped in a span
			// whose title shows the translated label followed by the old name.
			if(string.IsNullOrEmpty(oldStreetName))
				str.Replace("street", Prop_Street.Prop_Text[ilang] );
			else
			{
				str.Replace("street", string.Format(" <span style=\"cursor:pointer;\" title='{0}{1}'>{2}</span>", Ch.g_Translator.TranslateString("Old street name for popup", ilang), oldStreetName, Prop_Street.Prop_Text[ilang]));
			}

			str.Replace("h_o_u_s_e", Prop_House.Prop_Text[ilang])
			.Replace("flat", Prop_Flat.Prop_Text[ilang] )
			.Replace("notes", Prop_AddressNote.Prop_Text[ilang] );
			if(WorkDaysWithTimes.Count > 0)
			{
				// ConvertAll takes a converter whose only argument is the item, so the language
				// reaches ToStringAddress through the static Lang on WorkDaysWithTimes. That value
				// is shared by every caller and must be set before the conversion runs.
				DataStructuresCS.WorkDaysWithTimes.Lang = ilang;
				str.Replace("_work_days_", "<div class=\"work_hours\">" + string.Join("<br />", WorkDaysWithTimes.ConvertAll(DataStructuresCS.WorkDaysWithTimes.ToStringAddress).ToArray()) + "</div>");
			}
			else 
				str.Replace("_work_days_", string.Empty);

			// The phone block is built from persTmpl, not tmpl, and inserted whole; it is cleaned
			// only by the RemoveSeparators call below.
			str.Replace("p_h_o_n_e", ToStringPhone(ilang, persTmpl, callto, appendPhone));

			// The substring "| , " is stripped from the separator list before cleanup, so the
			// address text is cleaned with the remaining separators only.
			var addressSeparators = separators.Replace("| , ", string.Empty);
			return Utilities.RemoveSeparators(str.ToString(), addressSeparators);
		}

		/// <summary>
		/// Builds one block per fax contact from tmpl and joins them; with no fax contacts the
		/// result is an empty string.
		/// </summary>
		public string ToStringFax(En_InterfaceLanguages ilang, string tmpl, string separators)
		{
			var str = new StringBuilder();
			foreach(var pers in Prop_PersonalFax.Values)
			{
				var subHeader = new StringBuilder(tmpl);
				subHeader.Replace("owner", pers.Prop_Job.Prop_Text[ilang]);

				// Either time equal to ConstEmptyDate blanks both hour placeholders. If both are
				// at 00:00, the translated 'Around the clock' replaces the start token together
				// with its trailing dash. Otherwise both times are written as HH:mm, for example
				// 09:00 and 18:00.
				if(pers.Prop_BeginWork == ConstEmptyDate | pers.Prop_EndWork == ConstEmptyDate)
				{
					subHeader.Replace("work_hours_start", string.Empty);
					subHeader.Replace("work_hours_end", string.Empty);
				}
				else
				{
					if(pers.Prop_BeginWork.Minute == 0 && pers.Prop_BeginWork.Hour == 0 &&
							pers.Prop_EndWork.Minute == 0 && pers.Prop_EndWork.Hour == 0)
					{
						subHeader.Replace("work_hours_start-", Ch.g_Translator.TranslateString("Around the clock", ilang));
						subHeader.Replace("work_hours_end", string.Empty);
					}
					else
					{
						subHeader.Replace("work_hours_start", pers.Prop_BeginWork.ToString("HH:mm"));
						subHeader.Replace("work_hours_end", pers.Prop_EndWork.ToString("HH:mm"));
					}
				}
				// The ':::' token becomes the translated ':' text for ilang.
				subHeader.Replace(":::", Ch.g_Translator.TranslateString(":", ilang));
				var sb = new StringBuilder();
				foreach(var p in pers.Prop_Phones)
				{
					// The link class comes from the type text with its parentheses trimmed and
					// lower-cased; for example '(Fax)' gives 'fax_link'. It is read through
					// CurrentText, so it follows the shared current language rather than ilang.
					sb.Append("<a class=\""+p.Prop_Type.CurrentText
						.Trim(new[]{'(', ')'}).ToLower() + "_link\">" + p.ToString(ilang, false).TrimEnd() + "</a>\r\n");
				}
				subHeader.Replace("f_a_x", sb.ToString());
				str.Append(subHeader.ToString());
			}

			return Utilities.RemoveSeparators(str.ToString(), separators);
		}

		/// <summary>
		/// Builds link blocks for whatever channel GetPersonalComm returns, so an unhandled
		/// commType throws. A contact with no non-blank numbers adds nothing.
		/// </summary>
		public string ToStringUrl(En_InterfaceLanguages ilang, string tmpl, string urlTmpl, string separators, En_ManagerDesc commType)
		{
			var str = new StringBuilder();
			foreach(var pers in GetPersonalComm(commType).Values)
			{
				var subHeader = new StringBuilder(tmpl);
				subHeader.Replace("owner", pers.Prop_Job.Prop_Text[ilang]);
				var urlStr = new StringBuilder();
				foreach(var p in pers.Prop_Phones)
				{
					if(p.Prop_Number.Trim().Length > 0)
					{
						// The link shows the contact's job text in ilang and falls back to the
						// number itself when that text is empty.
						var linkText = string.IsNullOrEmpty(pers.Prop_Job.Prop_Text[ilang]) ? p.Prop_Number : pers.Prop_Job.Prop_Text[ilang];

						// For a social-network type 'a.b' the class is 'web_link a_b_link'. A
						// mobile-app type 'My App' replaces the default and gives 'myapp_link'.
						// Other channels keep 'web_link'.
						var urlclass = "web_link";
						if(commType == En_ManagerDesc.SocialNetworks)
							urlclass += " " + p.Prop_Type.CurrentText.Replace('.', '_') + "_link";
						else if(commType == En_ManagerDesc.MobileApps)
						{
							urlclass = p.Prop_Type.CurrentText.Replace('.', '_').Replace(" ", string.Empty).ToLower() + "_link";
						}

						// String.Replace returns a new string, so each number starts from the
						// unchanged urlTmpl.
						var s = urlTmpl
							.Replace("number", p.Prop_Number)
							.Replace(">text<", ">" + linkText + "<")
							.Replace("urlclass", urlclass);

						urlStr.Append(s);
					}
				}
				if(urlStr.ToString().Trim().Length > 0)
				{
					subHeader.Replace("number", urlStr.ToString());
					str.Append(subHeader);
				}
			}

			return Utilities.RemoveSeparators(str.ToString(), separators);
		}

		/// <summary>
		/// Uses the same work-hour rules as ToStringFax, and numbers are joined one per line with
		/// appendPhone after every number but the last. With two numbers and appendPhone ',', the
		/// block is the first number, ',', a newline, the second number and a newline.
		/// </summary>
		private string ToStringPhone(En_InterfaceLanguages ilang, string tmpl, bool callto, string appendPhone)
		{
			var str = new StringBuilder();
			foreach(var pers in Prop_PersonalPhone.Values)
			{
				var subHeader = new StringBuilder(tmpl);
				subHeader.Replace("owner", pers.Prop_Job.Prop_Text[ilang]);

				if(pers.Prop_BeginWork == ConstEmptyDate | pers.Prop_EndWork == ConstEmptyDate)
				{
					subHeader.Replace("work_hours_start", string.Empty);
					subHeader.Replace("work_hours_end", string.Empty);
				}
				else
				{
					if(pers.Prop_BeginWork.Minute == 0 && pers.Prop_BeginWork.Hour == 0 &&
							pers.Prop_EndWork.Minute == 0 && pers.Prop_EndWork.Hour == 0)
					{
						subHeader.Replace("work_hours_start-", Ch.g_Translator.TranslateString("Around the clock", ilang));
						subHeader.Replace("work_hours_end", string.Empty);
					}
					else
					{
						subHeader.Replace("work_hours_start", pers.Prop_BeginWork.ToString("HH:mm"));
						subHeader.Replace("work_hours_end", pers.Prop_EndWork.ToString("HH:mm"));
					}
				}
				subHeader.Replace(":::", Ch.g_Translator.TranslateString(":", ilang));
				var sb = new StringBuilder();
				for(int i = 0; i < pers.Prop_Phones.Count; i++)
				{
					var p = pers.Prop_Phones[i];
					sb.Append(p.ToString(ilang, callto).TrimEnd()).AppendLine(i == pers.Prop_Phones.Count - 1 ? string.Empty : appendPhone);
				}
				subHeader.Replace("p_h_o_n_e", sb.ToString());
				str.Append(subHeader.ToString());
			}
			return str.ToString();
		}
    }
}
