/*
 * Top level of the classifier tree; it holds its second-level children in Prop_Sub2 and ranks by
 * its own rating, then its sort text.
 */
using System.Collections.Generic;
using SmartTranslateForm;

namespace DataStructuresCS
{
	public class ClassifierSub1 : ClassifierBase
	{
		public ClassifierSub1(int bufferId, bool addAllLang) : base(bufferId, addAllLang)
		{
			Prop_Sub2 = new Dictionary<int, ClassifierSub2>();
		}

		public Dictionary<int, ClassifierSub2> Prop_Sub2 { get; private set; }

		/// <summary>
		/// Rating 42 with sort '0' gives '0000420'; ratings from 0 to 999999 keep six digits.
		/// </summary>
		public override string RatingSortKey(En_InterfaceLanguages lang)
		{
			return string.Format("{0:000000}{1}", Prop_Rating, Prop_Sort[lang]);
		}
	}
}
