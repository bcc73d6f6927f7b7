/*
 * Second level of the classifier tree, linked to its top-level parent and holding third-level
 * children and see-also entries keyed by pairs of ints.
 */
using System.Collections.Generic;
using SmartTranslateForm;

namespace DataStructuresCS
{
	public class ClassifierSub2 : ClassifierBase
	{
		public ClassifierSub2(int bufferId, ClassifierSub1 parent, bool addAllLang) : base(bufferId, addAllLang)
		{
			Prop_Sub3 = new Dictionary<int, ClassifierSub3>();
			Prop_Parent = parent;
			Prop_SeeToo = new Dictionary<Utilities.DoubleKey<int>, ClassifierSub2>();
		}


		public Dictionary<int, ClassifierSub3> Prop_Sub3 { get; private set; }
		public Dictionary<Utilities.DoubleKey<int>, ClassifierSub2> Prop_SeeToo { get; private set; }

		public ClassifierSub1 Prop_Parent { get; private set; }

		/// <summary>
		/// The parent's rating and sort come first, so entries group under their parent: parent 5
		/// with sort '0' and own 12 with sort '0' give '0000050 0000120'.
		/// </summary>
		public override string RatingSortKey(En_InterfaceLanguages lang)
		{
			return string.Format("{0:000000}{1} {2:000000}{3}", Prop_Parent.Prop_Rating, Prop_Parent.Prop_Sort[lang], Prop_Rating, Prop_Sort[lang]);
		}

		/// <summary>
		/// Lowers only this entry's count; ClassifierSub3.RemoveReferences calls it to pass its
		/// release up.
		/// </summary>
		public void RemoveReferences()
		{
			Prop_ReferenceCount -= 1;
		}
	}
}
