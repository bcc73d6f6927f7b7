/*
 * Exercises Organization's string, tree and sort-key output and its release of held references.
 * The Sub helpers build the three classifier levels, each child holding its parent. Dump flattens
 * a TreeNode into text(child,child) form so a whole tree compares as one string.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using DataStructuresCS;
using SmartTranslateForm;
using Xunit;
using static DataStructuresCS.Tests.Make;
using static DataStructuresCS.Utilities;

namespace DataStructuresCS.Tests
{
	public class OrganizationTests
	{
		static ClassifierSub1 Sub1(int id, string text, int rating) { var c = new ClassifierSub1(id, true) { Prop_Rating = rating }; c.Prop_Text[ENG] = text; return c; }
		static ClassifierSub2 Sub2(int id, ClassifierSub1 parent, string text) { var c = new ClassifierSub2(id, parent, true); c.Prop_Text[ENG] = text; return c; }
		static ClassifierSub3 Sub3(int id, ClassifierSub2 parent, string text, int rating = 0, string sort = "0")
		{
			var c = new ClassifierSub3(id, parent, true) { Prop_Rating = rating };
			c.Prop_Text[ENG] = text; c.Prop_Sort[ENG] = sort;
			return c;
		}

		static string Dump(TreeNode n) => n.Nodes.Count == 0 ? n.Text : n.Text + "(" + string.Join(",", n.Nodes.Cast<TreeNode>().Select(Dump)) + ")";

		[Fact]
		public void RendersClassifiersTurnoverAndActivityInName()
		{
			var org = new Organization(7) { Prop_Status = 50 };
			var footwear = Sub2(10, Sub1(1, "Clothing", 0), "Footwear");
			org.Prop_Classifier_BD.Add(Sub3(100, footwear, "Boots"));
			org.Prop_Classifier_BD.Add(Sub3(101, Sub2(11, Sub1(2, "", 0), ""), "Shoes"));
			org.Prop_Classifier_BD_Additional.Add(Sub3(102, footwear, "Sandals"));
			org.Prop_Classifier_YP.Add(Sub3(103, footwear, "Slippers"));
			const string template = "[sub3 - sub2 (sub1)]", separators = " -  ()|[|]";
			// The flag picks the main list (true) or the additional one (false). Several entries
			// are joined with nothing between them, and empty Sub1 and Sub2 texts leave just
			// "Shoes".
			Assert.Equal("Boots - Footwear (Clothing)Shoes", org.ToStringBD(true, ENG, template, separators));
			Assert.Equal("Sandals - Footwear (Clothing)", org.ToStringBD(false, ENG, template, separators));
			Assert.Equal("Slippers - Footwear (Clothing)", org.ToStringYP(true, ENG, template, separators));
			Assert.Equal("", org.ToStringYP(false, ENG, template, separators));

			// With no turnover set the result is empty; with one, _YearText_ stays in the output
			// as written.
			Assert.Equal("", org.ToStringTurnover(ENG, "sum currency (_year_ _YearText_)"));
			var amd = new Currency(1, true); amd.Prop_Text[ENG] = "AMD";
			org.Prop_Turnover = new AnnualTurnover(amd) { Prop_Year = 2019, Prop_Turnover = 1500000 };
			Assert.Equal("1500000 AMD (2019 _YearText_)", org.ToStringTurnover(ENG, "sum currency (_year_ _YearText_)"));

			// The expected activity is the text after the closing quote of the quoted name. The
			// English name has no quotes, so its activity is empty.
			org.Prop_OrganizationName[ARM] = "«Ալֆա» Առևտուր";
			org.Prop_OrganizationName[RUS] = "..\"Альфа\" Торговля";
			org.Prop_OrganizationName[ENG] = "Alpha Trading";
			Assert.Equal(" Առևտուր", org.ActivityInNameA);
			Assert.Equal(" Торговля", org.ActivityInNameR);
			Assert.Equal("", org.ActivityInNameE);
			// The same names give an empty activity once the status drops from 50 to 49.
			org.Prop_Status = 49;
			Assert.Equal("", org.ActivityInNameA);
		}

		/// <summary>
		/// In the BY_JALMENO cases the order is by ascending rating in the chosen language. For
		/// example, Russian ratings 2, 3, 1 for numbers 1, 2, 3 give RUS3, RUS1, RUS2.
		/// </summary>
		[Theory]
		[InlineData(En_SortType.NONE, En_InterfaceLanguages.ENG, "ENG1,ENG2,ENG3")]
		[InlineData(En_SortType.BY_AZ, En_InterfaceLanguages.ARM, "ARM2,ARM1,ARM3")]
		[InlineData(En_SortType.BY_JALMENO, En_InterfaceLanguages.ARM, "ARM2,ARM3,ARM1")]
		[InlineData(En_SortType.BY_JALMENO, En_InterfaceLanguages.RUS, "RUS3,RUS1,RUS2")]
		[InlineData(En_SortType.BY_JALMENO, En_InterfaceLanguages.ENG, "ENG3,ENG2,ENG1")]
		public void SortsAndNamesByTheSharedSortModeAndLanguage(En_SortType sort, En_InterfaceLanguages lang, string expected)
		{
			// Each organization is named after its language and number, e.g. ENG2, and only
			// Armenian has a sort text, so the Armenian A-Z case orders alpha, Beta, Gamma.
			Func<int, string, int, int, int, Organization> make = (regNo, azArm, ratingA, ratingR, ratingE) =>
			{
				var o = new Organization(regNo) { Prop_RatingA = ratingA, Prop_RatingR = ratingR, Prop_RatingE = ratingE };
				foreach (var l in new[] { ARM, RUS, ENG }) o.Prop_OrganizationName[l] = l.ToString() + regNo;
				o.Prop_Sort[ARM] = azArm;
				return o;
			};
			var orgs = new List<Organization> { make(1, "Beta", 3, 2, 3), make(2, "alpha", 1, 3, 2), make(3, "Gamma", 2, 1, 1) };
			// AZSort and Lang are static and shared with other tests, so they are restored in
			// finally.
			var (previousSort, previousLang) = (Organization.AZSort, Organization.Lang);
			try
			{
				Organization.AZSort = sort; Organization.Lang = lang;
				orgs.Sort();
				Assert.Equal(expected, string.Join(",", orgs));
			}
			finally { Organization.AZSort = previousSort; Organization.Lang = previousLang; }
		}

		[Fact]
		public void SweepsCharactersBeforeComparingNames()
		{
			// Punctuation and spaces are dropped, and a digit run is padded to ten digits, here 7
			// to 0000000007.
			Assert.Equal("Ււօ0000000007", Organization.SweepCharacters("ՈՒ-ու, եւ 7"));
			Assert.Equal("ABcde", Organization.SweepCharacters("«A \"B\" (c: d'`e"));
			// The padding makes 9 sort before 10, and Compare ignores case as well as the dropped
			// quotes, hyphen and space.
			Assert.True(Organization.Compare("Shop 9", "shop 10") < 0);
			Assert.Equal(0, Organization.Compare("\"Shop\"-1", "shop 1"));
		}

		/// <summary>
		/// Siblings follow ascending Prop_Rating, e.g. Sandals 1 before Boots 2 and Bags 3 before
		/// Clothing 5. When sortByOrg is true, the per-organization ratings for 7 put Boots (1)
		/// first.
		/// </summary>
		[Theory]
		[InlineData(false, "offer_bd_text(General(Bags(Leather(Wallets)),Clothing(Footwear(Sandals,Boots))))")]
		[InlineData(true, "offer_bd_text(General(Bags(Leather(Wallets)),Clothing(Footwear(Boots,Sandals))))")]
		public void BuildsTheClassifierTreeSortedByRating(bool sortByOrg, string expected)
		{
			var org = new Organization(7);
			var footwear = Sub2(10, Sub1(1, "Clothing", 5), "Footwear");
			var boots = Sub3(100, footwear, "Boots", 2, "b");
			var sandals = Sub3(101, footwear, "Sandals", 1, "s");
			var wallets = Sub3(200, Sub2(20, Sub1(2, "Bags", 3), "Leather"), "Wallets");
			boots.RatingByOrganization[7] = 1; sandals.RatingByOrganization[7] = 2; wallets.RatingByOrganization[7] = 1;
			// The "=>" entry and the blank one are listed but absent from the expected tree, as is
			// the additional YP entry; listing Boots twice later makes the build throw.
			org.Prop_Classifier_BD.AddRange(new[] { boots, sandals, wallets, Sub3(102, footwear, "Shoes => Boots"), Sub3(103, footwear, "") });
			org.Prop_Classifier_YP_Additional.Add(Sub3(104, footwear, "Clogs => Boots"));

			var roots = org.ClassificatorsToTreeNode(ENG, sortByOrg);
			Assert.Equal(expected, string.Join(";", roots.Select(Dump)));

			org.Prop_Classifier_BD.Add(boots);
			Assert.Throws<Exception>(() => org.ClassificatorsToTreeNode(ENG, sortByOrg));
		}

		[Fact]
		public void BuildsRatingSortKeysFromTheParents()
		{
			var top = new ClassifierSub1(1, true) { Prop_Rating = 42 }; top.Prop_Sort[ENG] = "b";
			var mid = new ClassifierSub2(2, top, true) { Prop_Rating = 7 }; mid.Prop_Sort[ENG] = "c";
			var leaf = new ClassifierSub3(3, mid, true) { Prop_Rating = 3 }; leaf.Prop_Sort[ENG] = "d";
			// Each key is the rating padded to six digits plus the sort text, and a child's key
			// extends its parent's after a space. At the third level the top's sort text is gone:
			// 000042 000007c 000003d.
			Assert.Equal("000042b", top.RatingSortKey(ENG));
			Assert.Equal("000042b 000007c", mid.RatingSortKey(ENG));
			Assert.Equal("000042 000007c 000003d", leaf.RatingSortKey(ENG));
		}

		[Fact]
		public void SortsAndFindsTradeMarks()
		{
			var org = new Organization(7);
			var key = new TripleKey<int>(1, 2, 3);
			var mark = new TradeMark(5, Text("Italy", 9), true) { KodMark = 55 };
			mark.Prop_Sort[ENG] = "acme";
			org.Prop_Trade_Name[key] = mark;
			org.Prop_Trade_Rating[key] = 12;
			// Rating 12 is padded to eight digits and followed by the sort text, then by digits
			// from the key's parts.
			Assert.Equal("00000012acme00200010003", org.GetTradeMarkSortKey(key, ENG));
			// Export lookup goes by KodMark 55, so the id 5 finds nothing.
			Assert.Same(mark, org.GetTradeMarkExportId(55));
			Assert.Null(org.GetTradeMarkExportId(5));
		}

		[Fact]
		public void RemovesTheReferencesTheOrganizationHolds()
		{
			var counted = new List<ReferenceKey>();
			// once gives a reference a count of 1 and records it; every recorded count must reach
			// 0 after the release.
			Func<MultiLanguageText, MultiLanguageText> once = t => { t.Prop_ReferenceCount = 1; counted.Add(t); return t; };
			var org = new Organization(7) { Prop_LegalForm = once(Text("LLC")), Prop_Head_Org = once(Text("")), Prop_Property_Form = once(Text("")),
				Prop_WorkerNumber = once(Text("10")), Prop_Turnover = new AnnualTurnover((Currency)once(new Currency(1, true))) };
			once(org.Prop_General_Activity); once(org.Prop_AdditionalInfo);

			var country = Text("Italy", 9); counted.Add(country);
			var mark = new TradeMark(5, country, true);
			// The release must lower the count of this clone, which is passed in the dictionary
			// under its DblKey.
			var shared = mark.Clone(); shared.Prop_ReferenceCount = 1; counted.Add(shared);
			var key = new TripleKey<int>(1, 5, 9);
			org.Prop_Trade_Name[key] = (TradeMark)once(mark);
			org.Prop_Trade_Type[key] = once(Text("brand"));

			var top = new ClassifierSub1(1, true) { Prop_ReferenceCount = 1 };
			// The middle classifier starts at 2 and sits under two held classifiers, so two
			// releases bring it to 0, while its parent keeps 1.
			var mid = new ClassifierSub2(2, top, true) { Prop_ReferenceCount = 2 }; counted.Add(mid);
			org.Prop_Classifier_BD.Add((ClassifierSub3)once(new ClassifierSub3(3, mid, true)));
			org.Prop_Classifier_YP_Additional.Add((ClassifierSub3)once(new ClassifierSub3(4, mid, true)));

			var address = Address();
			foreach (var p in typeof(Address).GetProperties().Where(p => p.PropertyType == typeof(MultiLanguageText)))
				once((MultiLanguageText)p.GetValue(address));
			var phone = Phone("374", "10", "123456"); once(phone.Prop_Type);
			address.Prop_PersonalPhone[1] = Person("", address.ConstEmptyDate, address.ConstEmptyDate, phone); once(address.Prop_PersonalPhone[1].Prop_Job);
			// The social contact's job starts at 1 and must keep it, and the contact stays under
			// key 1, while the phone contacts are emptied.
			var social = Person("kept", address.ConstEmptyDate, address.ConstEmptyDate); social.Prop_Job.Prop_ReferenceCount = 1;
			address.PersonalSocial[1] = social;
			org.Prop_Address[1] = address;

			org.RemoveReferences(new Dictionary<DoubleKey<int>, TradeMark> { [shared.DblKey] = shared });

			Assert.All(counted, r => Assert.Equal(0, r.Prop_ReferenceCount));
			Assert.Equal(1, top.Prop_ReferenceCount);
			Assert.Empty(address.Prop_PersonalPhone);
			Assert.Same(social, address.PersonalSocial[1]);
			Assert.Equal(1, social.Prop_Job.Prop_ReferenceCount);
		}
	}
}
