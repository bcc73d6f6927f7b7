/*
 * Renders addresses, phones, faxes, links and executives built by Make through templates whose
 * placeholder words are replaced by field texts. The separator lists, split at '|', name the
 * leftovers that vanish from the result. Each case pins the exact output, so any change to
 * spacing, markup or line ends in the renderers fails here.
 */
using System;
using DataStructuresCS;
using Xunit;
using static DataStructuresCS.Tests.Make;

namespace DataStructuresCS.Tests
{
	public class AddressTests
	{
		// The patterns and separators of the search form's organization page.
		const string AddressPattern = "<DIV>[adr_nm ] [country, ][zip, ][marz, ][town, ][d_ist_rict, ][street, ][h_o_u_s_e, ][flat ][ (notes) ] p_h_o_n_e</DIV>";
		const string PersonPattern = "<DIV>• owner (work_hours_start-work_hours_end)::: p_h_o_n_e<DIV>";
		const string AddressSeparators = "(-)|(-|-)| , |,   |[, ]|[ ,]|[,]|, ][]|, ][ ]|()|[|]";
		const string FaxPattern = "<DIV>• owner (work_hours_start-work_hours_end)::: f_a_x </DIV>";
		const string FaxSeparators = "(-)|(-|-)| , | - |,   |[, ]|[ ,]|[,]|, ][]|[|]";
		static readonly string NL = Environment.NewLine; // phone lines end with AppendLine
		const string UrlPattern = "<div><a class=\"urlclass\" href=\"number\" title=\"\">text</a></div>";

		[Fact]
		public void RendersTheAddressWithItsPhones()
		{
			var a = Address();
			a.Prop_PersonalPhone[1] = Person("Director", At(9, 0), At(18, 0), Phone("374", "10", "123456", "mobile"), Phone("374", "10", "654321"));
			// The expected text shows Yerevan once, though marz and town both hold it. The empty
			// name and flat are reduced to spaces, each phone ends with a line break, and the ','
			// argument sits between the two phones.
			Assert.Equal($"<DIV>  Armenia, 0010, Yerevan, Kentron, Abovyan, 5   <DIV>• Director (09:00-18:00):  +374-10-123456 mobile,{NL} +374-10-654321{NL}<DIV></DIV>",
				a.ToString(ENG, AddressPattern, PersonPattern, AddressSeparators, false, null, ","));
		}

		[Fact]
		public void RendersTheOldStreetNameWorkHoursAndCallLinks()
		{
			var a = Address();
			// Only Monday is set, with breaks at ConstEmptyDate, so the work-hours block reads
			// just "Mon 09:00-18:00".
			a.WorkDaysWithTimes.Add(new WorkDaysWithTimes { Mon = true, Tue = false, Wed = false, Thu = false, Fri = false, Sat = false, Sun = false,
				StartTime = At(9, 0), EndTime = At(18, 0), BeginBreak = a.ConstEmptyDate, EndBreak = a.ConstEmptyDate });
			// Start and end both at midnight are rendered as "(Around the clock)". With callto
			// true the phone becomes a tel: link holding the digits without dashes.
			a.Prop_PersonalPhone[1] = Person("", At(0, 0), At(0, 0), Phone("374", "10", "123456", "mobile"));
			// The last argument, Lenin, appears only as the title of a span around the street
			// name.
			Assert.Equal(" <span style=\"cursor:pointer;\" title='Old street name for popupLenin'>Abovyan</span>|<div class=\"work_hours\">Mon 09:00-18:00</div>|"
				+ "(Around the clock)  <a href=\"tel:+37410123456\" class=\"call\">+374-10-123456<span>mobile</span></a>" + NL,
				a.ToString(ENG, "street|_work_days_|p_h_o_n_e", "(work_hours_start-work_hours_end) p_h_o_n_e", "[|]", true, "Lenin"));
		}

		[Fact]
		public void RendersFaxLinksWithoutUnsetHours()
		{
			var a = Address();
			// Hours at ConstEmptyDate are left out, so the owner and times vanish from the fax
			// line; the second fax has no codes and shows only its number.
			a.Prop_PersonalFax[1] = Person("", a.ConstEmptyDate, a.ConstEmptyDate, Phone("374", "10", "111111", "(Fax)"), Phone("", "", "222222", "(Fax)"));
			Assert.Equal("<DIV>•  : <a class=\"fax_link\"> +374-10-111111 (Fax)</a>\r\n<a class=\"fax_link\"> 222222 (Fax)</a>\r\n </DIV>",
				a.ToStringFax(ENG, FaxPattern, FaxSeparators));
		}

		[Theory]
		[InlineData(En_ManagerDesc.URL, "site", "web_link")]
		[InlineData(En_ManagerDesc.SocialNetworks, "facebook.com", "web_link facebook_com_link")]
		[InlineData(En_ManagerDesc.MobileApps, "Google Play.Store", "googleplay_store_link")]
		public void RendersLinksWithTheJobOrTheAddressAsText(En_ManagerDesc type, string typeText, string cssClass)
		{
			var a = Address();
			var contacts = a.GetPersonalComm(type);
			// Key 1 has no job, so its link text is the URL itself. Its whitespace-only second
			// entry and the blank entry under key 3 produce no link, while key 2 shows its job,
			// Shop.
			contacts[1] = Person("", a.ConstEmptyDate, a.ConstEmptyDate, Phone("", "", "http://a.am", typeText), Phone("", "", " ", typeText));
			contacts[2] = Person("Shop", a.ConstEmptyDate, a.ConstEmptyDate, Phone("", "", "http://b.am", typeText));
			contacts[3] = Person("Blank", a.ConstEmptyDate, a.ConstEmptyDate, Phone("", "", "  ", typeText));
			Assert.Equal($"<div><a class=\"{cssClass}\" href=\"http://a.am\" title=\"\">http://a.am</a></div><div><a class=\"{cssClass}\" href=\"http://b.am\" title=\"\">Shop</a></div>",
				a.ToStringUrl(ENG, "number", UrlPattern, " , ", type));
		}

		/// <summary>
		/// Codes are joined by '-', an empty code drops out with its dash, and '+' appears only
		/// with a country code. In tel: links the digits run together, and a type goes into a span
		/// only when set.
		/// </summary>
		[Theory]
		[InlineData("374", "10", "123456", "mobile", false, " +374-10-123456 mobile")]
		[InlineData("", "10", "123456", "", false, " 10-123456")]
		[InlineData("", "", "123456", "", false, " 123456")]
		[InlineData("374", "", "123456", "mobile", true, " <a href=\"tel:+374123456\" class=\"call\">+374-123456<span>mobile</span></a>")]
		[InlineData("", "10", "123456", "", true, " <a href=\"tel:10123456\" class=\"call\">10-123456</a>")]
		public void RendersPhoneNumbers(string country, string city, string number, string type, bool callto, string expected)
		{
			Assert.Equal(expected, Phone(country, city, number, type).ToString(ENG, callto));
		}

		[Fact]
		public void RendersExecutivesWithAndWithoutDescription()
		{
			// The bracketed ", description" group disappears when the description is empty and
			// shows once it is set.
			const string pattern = "<DIV>first_name father_name last_name[, description]</DIV>";
			var e = new Executive(true);
			e.Prop_FirstName[ENG] = "Anna"; e.Prop_FatherName[ENG] = "Petros"; e.Prop_LastName[ENG] = "Sargsyan";
			Assert.Equal("<DIV>Anna Petros Sargsyan</DIV>", e.ToString(ENG, pattern, "[, ]|[|]"));
			e.Prop_Description[ENG] = "Director";
			Assert.Equal("<DIV>Anna Petros Sargsyan, Director</DIV>", e.ToString(ENG, pattern, "[, ]|[|]"));
		}
	}
}
