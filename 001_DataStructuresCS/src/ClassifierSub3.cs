/*
 * Third level of the classifier tree; it reaches its parent and grandparent to build sort keys and
 * display text and to register firms at all three levels. It also holds slang text,
 * per-organization ratings and see-also entries keyed by triples of ints.
 */
using System;
using System.Collections.Generic;
using SmartTranslateForm;

namespace DataStructuresCS
{
	public class ClassifierSub3 : ClassifierBase
	{
		public ClassifierSub3(int bufferId, ClassifierSub2 parent, bool addAllLang) : base(bufferId, addAllLang)
		{
			Prop_Parent = parent;
			Prop_SeeToo = new Dictionary<Utilities.TripleKey<int>, ClassifierSub3>();
			Slang = new MultiLanguageText(0, addAllLang);
			RatingByOrganization = new Dictionary<int, int>();
		}

		public ClassifierSub2 Prop_Parent { get; private set; }
		public Dictionary<Utilities.TripleKey<int>, ClassifierSub3> Prop_SeeToo { get; private set; }

		public MultiLanguageText Slang { get; set; }

		public Dictionary<int, int> RatingByOrganization { get; set; }

		/// <summary>
		/// The grandparent contributes only its rating, not its sort text: ratings 1, 5 and 12 with
		/// sort '0' give '000001 0000050 0000120'.
		/// </summary>
		public override string RatingSortKey(En_InterfaceLanguages lang)
		{
			return string.Format("{0:000000} {1:000000}{2} {3:000000}{4}", Prop_Parent.Prop_Parent.Prop_Rating, Prop_Parent.Prop_Rating, Prop_Parent.Prop_Sort[lang], Prop_Rating, Prop_Sort[lang]);
		}

		/// <summary>
		/// Releases this entry and its direct parent; the top-level entry's count is not changed.
		/// </summary>
		public void RemoveReferences()
		{
			Prop_ReferenceCount -= 1;
			Prop_Parent.RemoveReferences();
		}

		/// <summary>
		/// Tokens are replaced in the order sub3, sub2, sub1 across the whole string, so a name
		/// that contains a later token is altered by the next step.
		/// </summary>
		public string ToString(string template, En_InterfaceLanguages currentLang)
		{
			return template
				.Replace("sub3", Prop_Text[currentLang])
				.Replace("sub2", Prop_Parent.Prop_Text[currentLang])
				.Replace("sub1", Prop_Parent.Prop_Parent.Prop_Text[currentLang]);
		}

		/// <summary>
		/// Records the firm's registration number as both key and value at all three levels; a
		/// repeat call overwrites and adds nothing.
		/// </summary>
		public void SetFirmReference(Organization org)
		{
			Firms[org.Prop_RegNo] = org.Prop_RegNo;

			Prop_Parent.Firms[org.Prop_RegNo] = org.Prop_RegNo;
			Prop_Parent.Prop_Parent.Firms[org.Prop_RegNo] = org.Prop_RegNo;
		}
	}
}
