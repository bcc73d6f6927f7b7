/*
 * Renders one sample address to the console. Text gives a MultiLanguageText the same string in
 * every interface language, and Main fills an Address with such texts, attaches one person with a
 * single phone and prints the address in English. WorkDaysWithTimes.Lang is set before the second
 * print because ToStringAddress takes no language argument.
 */
using System;
using DataStructuresCS;
using SmartTranslateForm;

// Builds an address with a phone, as the search form does, and prints its rendering with the
// form's own templates, then the standard work days.
public static class Program
{
	private static MultiLanguageText Text(int id, string text)
	{
		var result = new MultiLanguageText(id, true);
		// Every enum value gets the text, so any language the renderer asks for finds it.
		foreach (En_InterfaceLanguages lang in Enum.GetValues(typeof(En_InterfaceLanguages)))
			result.Prop_Text[lang] = text;
		return result;
	}

	public static void Main()
	{
		var address = new Address
		{
			Prop_AddressName = Text(1, "Head office"), Prop_Country = Text(39, "Armenia"), Prop_ZIPCode = "0010",
			Prop_Marz = Text(2, "Yerevan"), Prop_Town = Text(2, "Yerevan"), Prop_Community = Text(2, "Kentron"),
			Prop_District = Text(1, ""), Prop_Street = Text(3, "Mashtots avenue"), Prop_House = Text(5, "12"),
			Prop_Flat = Text(1, ""), Prop_AddressNote = Text(1, "")
		};
		var office = new Personal { Prop_Job = Text(2, "Office"), Prop_BeginWork = new DateTime(1899, 12, 30, 9, 0, 0), Prop_EndWork = new DateTime(1899, 12, 30, 18, 0, 0) };
		office.Prop_Phones.Add(new Phone { Prop_Type = Text(1, "(tel)"), Prop_CountryCode = "374", Prop_CityCode = "10", Prop_Number = "201301" });
		address.Prop_PersonalPhone.Add(1, office);

		Console.WriteLine(address.ToString(En_InterfaceLanguages.ENG,
			"<DIV>[adr_nm ] [country, ][zip, ][marz, ][town, ][d_ist_rict, ][street, ][h_o_u_s_e, ][flat ][ (notes) ] p_h_o_n_e</DIV>",
			"<DIV>• owner (work_hours_start-work_hours_end)::: p_h_o_n_e<DIV>",
			"(-)|(-|-)| , |,   |[, ]|[ ,]|[,]|, ][]|, ][ ]|()|[|]", false));
		WorkDaysWithTimes.Lang = En_InterfaceLanguages.ENG;
		Console.WriteLine(WorkDaysWithTimes.ToStringAddress(WorkDaysWithTimes.WeekDaysWork));
	}
}
