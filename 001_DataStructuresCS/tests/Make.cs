using System;
using DataStructuresCS;
using SmartTranslateForm;
using Xunit;

// The library keeps its languages, sort mode and translations in static state; the tests set
// and restore it, so they must not run side by side.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DataStructuresCS.Tests
{
	/// <summary>Builds the texts, addresses and contacts the tests feed to the library.</summary>
	static class Make
	{
		public const En_InterfaceLanguages ARM = En_InterfaceLanguages.ARM, RUS = En_InterfaceLanguages.RUS, ENG = En_InterfaceLanguages.ENG;

		public static MultiLanguageText Text(string text, int id = 0)
		{
			var t = new MultiLanguageText(id, true);
			t.Prop_Text[ARM] = t.Prop_Text[RUS] = t.Prop_Text[ENG] = text;
			return t;
		}

		public static DateTime At(int hour, int minute) => new DateTime(2001, 1, 1, hour, minute, 0);

		/// <summary>An address in Yerevan whose town equals its marz, without name, flat, note or community.</summary>
		public static Address Address() => new Address
		{
			Prop_AddressName = Text(""), Prop_Country = Text("Armenia"), Prop_ZIPCode = "0010", Prop_Marz = Text("Yerevan"),
			Prop_Town = Text("Yerevan"), Prop_Community = Text(""), Prop_District = Text("Kentron"), Prop_Street = Text("Abovyan"),
			Prop_House = Text("5"), Prop_Flat = Text(""), Prop_AddressNote = Text("")
		};

		public static Personal Person(string job, DateTime begin, DateTime end, params Phone[] phones)
		{
			var p = new Personal { Prop_Job = Text(job), Prop_BeginWork = begin, Prop_EndWork = end };
			p.Prop_Phones.AddRange(phones);
			return p;
		}

		public static Phone Phone(string country, string city, string number, string type = "") =>
			new Phone { Prop_CountryCode = country, Prop_CityCode = city, Prop_Number = number, Prop_Type = Text(type) };
	}
}
