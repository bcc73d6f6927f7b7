/*
 * Models an organization record whose names, texts and classifier entries are keyed by interface
 * language, along with phone, trade-mark and key types and the string helpers in Utilities. Shared
 * MultiLanguageText objects carry a reference count: TradeMark raises it for its country, and the
 * RemoveReferences methods of Organization, Personal, Phone and TradeMark lower it when a record
 * is dropped. Organization renders its classifier lists as text or as TreeNode trees ordered by
 * TreeNodeTextComparer. It prints and sorts itself by the static Lang and AZSort, which callers
 * set before displaying or sorting. DoubleKey and TripleKey give value equality so that
 * dictionaries can be keyed by pairs and triples of ids, and the using static directive lets them
 * be named without qualification.
 */
using System;
using System.Collections.Generic;
using System.Text;
using SmartTranslateForm;
using static DataStructuresCS.Utilities;
using System.ComponentModel;
using System.Windows.Forms;
using System.Text.RegularExpressions;
using Lang = SmartTranslateForm.En_InterfaceLanguages;
namespace DataStructuresCS
{

    public class Organization : IComparable<Organization>
    {
        /// <summary>
        /// Matches a quoted part of a name, either «...» or "...", together with any dots just
        /// before it. The ActivityInName getters delete every such match. The quoted text may not
        /// itself contain a straight double quote.
        /// </summary>
        private static readonly Regex regExAmEnRu = new Regex(@"(\.*«([^""]*)»)|(\.*""([^""]*)"")");
        /// <summary>
        /// Shared by every instance: ToString, Prop_Name and CompareTo read the name and sort key
        /// for this language, so changing it changes how all organizations print and sort.
        /// </summary>
        public static Lang Lang = Lang.ARM;
        /// <summary>
        /// Selects the ordering used by CompareTo; with NONE, or any value CompareTo does not
        /// handle, every pair compares as equal.
        /// </summary>
        public static En_SortType AZSort = En_SortType.NONE;

        public bool AddInfoPrinted;

        #region properties
        /// <summary>
        /// ToString and the ActivityInName getters index this directly, so a language with no entry
        /// makes them throw KeyNotFoundException.
        /// </summary>
        public Dictionary<Lang, string> Prop_OrganizationName { get; set; } = new Dictionary<Lang, string>();


        /// <summary>
        /// Sort key per language, compared case-insensitively by CompareTo when AZSort is BY_AZ.
        /// </summary>
        public Dictionary<Lang, string> Prop_Sort { get; set; } = new Dictionary<Lang, string>();

        public MultiLanguageText Prop_General_Activity { get; set; } = new MultiLanguageText(0, true);


        /// <summary>
        /// RemoveTradeMarkReferences expects Prop_Trade_Type to hold an entry for every key here,
        /// and GetTradeMarkSortKey expects the same of Prop_Trade_Rating; a missing key throws
        /// KeyNotFoundException.
        /// </summary>
        public Dictionary<TripleKey<int>, TradeMark> Prop_Trade_Name { get; } = new Dictionary<TripleKey<int>, TradeMark>();

        public Dictionary<TripleKey<int>, MultiLanguageText> Prop_Trade_Type { get; } = new Dictionary<TripleKey<int>, MultiLanguageText>();

        public Dictionary<TripleKey<int>, int> Prop_Trade_Rating { get; } = new Dictionary<TripleKey<int>, int>();


        /// <summary>
        /// The four classifier lists feed ToStringYP, ToStringBD and ClassificatorsToTreeNode; the
        /// two Additional lists are rendered only when those methods are asked for the non-main
        /// part.
        /// </summary>
        public List<ClassifierSub3> Prop_Classifier_YP { get; } = new List<ClassifierSub3>();

        public List<ClassifierSub3> Prop_Classifier_YP_For_Competitors { get; } = new List<ClassifierSub3>();

        public List<ClassifierSub3> Prop_Classifier_BD { get; } = new List<ClassifierSub3>();

        public List<ClassifierSub3> Prop_Classifier_YP_Additional { get; } = new List<ClassifierSub3>();

        public List<ClassifierSub3> Prop_Classifier_BD_Additional { get; } = new List<ClassifierSub3>();


        public MultiLanguageText Prop_AdditionalInfo { get; set; } = new MultiLanguageText(0, true);


        public Dictionary<DoubleKey<int>, Executive> Prop_Executive { get; } = new Dictionary<DoubleKey<int>, Executive>();

        public Dictionary<int, Address> Prop_Address { get; } = new Dictionary<int, Address>();

        /// <summary>
        /// Set only by the constructor; it is the identity used by Equals and GetHashCode and the
        /// key for per-organization ratings when the tree is sorted by organization.
        /// </summary>
        public int Prop_RegNo { get; }

        /// <summary>
        /// The constructor leaves this, Prop_Head_Org, Prop_Property_Form and Prop_WorkerNumber
        /// null, and RemoveReferences dereferences all four without checks, so they must be
        /// assigned before it is called.
        /// </summary>
        public MultiLanguageText Prop_LegalForm { get; set; }

        public MultiLanguageText Prop_Head_Org { get; set; }

        public int Prop_Found_Date { get; set; }

        public MultiLanguageText Prop_Property_Form { get; set; }

        public string Prop_Alter_for_URL { get; set; }

        public DateTime Prop_Update_Date { get; set; }

        public MultiLanguageText Prop_WorkerNumber { get; set; }

        public int Prop_Status { get; set; }

        public bool Prop_LogoAvailabilityPublish { get; set; }

        public bool Prop_LogoAvailabilityBuffer { get; set; }

        public bool Prop_Privileged { get; set; }

        /// <summary>
        /// Optional: RemoveReferences skips it and ToStringTurnover returns an empty string when it
        /// is null.
        /// </summary>
        public AnnualTurnover Prop_Turnover { get; set; }

        /// <summary>
        /// With AZSort set to BY_JALMENO, CompareTo uses RatingA for ARM, RatingR for RUS and
        /// RatingE for ENG.
        /// </summary>
        public int Prop_RatingA { get; set; }

        public int Prop_RatingR { get; set; }

        public int Prop_RatingE { get; set; }

        public string Comment { get; set; }

        public byte[] Prop_Logo { get; set; }

        public Dictionary<int, MultiLanguageText> Prop_AltNames { get; set; }

        public Dictionary<int, MultiLanguageText> Prop_OldNames { get; set; }

        [ReadOnly(false)]
        public bool Prop_Checked { get; set; }

        /// <summary>
        /// Recomputed on every read from ToString, so it follows the static Lang; the one-space
        /// DisplayName gives a bound column a header that looks empty.
        /// </summary>
        [DisplayName(" ")]
        public string Prop_Name { get { return ToString(); } }

        public bool Prop_IsImporter { get; set; }

        public bool Prop_IsExporter { get; set; }

        /// <summary>
        /// Returns the Armenian name with its quoted parts removed, for example "LLC «Alpha»"
        /// becomes "LLC " with the trailing space kept. A status below 50, or a name with no quoted
        /// part, gives an empty string rather than the whole name.
        /// </summary>
        public string ActivityInNameA
        {
            get
            {
                if (Prop_Status < 50)
                    return string.Empty;
                string tmp = Prop_OrganizationName[Lang.ARM];
                if (regExAmEnRu.IsMatch(tmp))
                {
                    return regExAmEnRu.Replace(tmp, string.Empty);
                }
                else
                {
                    return string.Empty;
                }
            }
        }

        /// <summary>
        /// Same rule as ActivityInNameA, applied to the English name.
        /// </summary>
        public string ActivityInNameE
        {
            get
            {
                if (Prop_Status < 50)
                    return string.Empty;
                string tmp = Prop_OrganizationName[Lang.ENG];
                if (regExAmEnRu.IsMatch(tmp))
                {
                    return regExAmEnRu.Replace(tmp, string.Empty);
                }
                else
                {
                    return string.Empty;
                }
            }
        }
        /// <summary>
        /// Same rule as ActivityInNameA, applied to the Russian name.
        /// </summary>
        public string ActivityInNameR
        {
            get
            {
                if (Prop_Status < 50)
                    return string.Empty;
                string tmp = Prop_OrganizationName[Lang.RUS];
                if (regExAmEnRu.IsMatch(tmp))
                {
                    return regExAmEnRu.Replace(tmp, string.Empty);
                }
                else
                {
                    return string.Empty;
                }
            }
        }

        public string NameTrans { get; set; }

        public List<WorkDaysWithTimes> WorkDaysWithTimes { get; set; }

        public List<WorkDaysWithTimes> PhoneWorkDaysWithTimes { get; set; }

        public int PaidRating { get; set; }

        public int Agent { get; set; }

        public string PaidRatingT { get; set; }

        public DateTime AppearanceDate { get; set; }

        public string PactBeginEnd { get; set; }

        public int TelRating { get; set; }

        public int WebRating { get; set; }

        #endregion

        /// <summary>
        /// Creates the collections that have no property initializer; the MultiLanguageText
        /// references other than General_Activity and AdditionalInfo stay null until the caller
        /// sets them.
        /// </summary>
        public Organization(int iRegNo)
        {
            Prop_RegNo = iRegNo;

            Prop_IsImporter = false;
            Prop_IsExporter = false;

            Prop_Checked = false;

            Prop_Privileged = false;

            Prop_AltNames = new Dictionary<int, MultiLanguageText>();
            Prop_OldNames = new Dictionary<int, MultiLanguageText>();

            WorkDaysWithTimes = new List<WorkDaysWithTimes>();
            PhoneWorkDaysWithTimes = new List<WorkDaysWithTimes>();
        }

        /// <summary>
        /// Lowers by one the reference count of each shared object this organization points to: its
        /// single texts, the turnover currency, trade marks and their types, every classifier entry
        /// and every address. Each call decrements again, so it must run once per organization
        /// being dropped.
        /// </summary>
        public void RemoveReferences(Dictionary<DoubleKey<int>, TradeMark> tradeMarks)
        {
            Prop_LegalForm.Prop_ReferenceCount--;
            Prop_Head_Org.Prop_ReferenceCount--;
            Prop_Property_Form.Prop_ReferenceCount--;
            Prop_General_Activity.Prop_ReferenceCount--;

            if (Prop_Turnover != null)
                Prop_Turnover.Prop_Currency.Prop_ReferenceCount--;

            RemoveTradeMarkReferences(tradeMarks);
            
            foreach (ClassifierSub3 ypSub3 in Prop_Classifier_YP)
            {
                ypSub3.RemoveReferences();
            }

            foreach (ClassifierSub3 bdSub3 in Prop_Classifier_BD)
            {
                bdSub3.RemoveReferences();
            }

            foreach (ClassifierSub3 ypSub3 in Prop_Classifier_YP_Additional)
            {
                ypSub3.RemoveReferences();
            }

            foreach (ClassifierSub3 bdSub3 in Prop_Classifier_BD_Additional)
            {
                bdSub3.RemoveReferences();
            }

            Prop_AdditionalInfo.Prop_ReferenceCount--;
            Prop_WorkerNumber.Prop_ReferenceCount--;

            foreach (Address adr in Prop_Address.Values)
            {
                adr.RemoveReferences();
            }
        }

        /// <summary>
        /// Every trade-name key is also used to look up Prop_Trade_Type, so the two dictionaries
        /// must share their keys. The shared dictionary is passed on so that each TradeMark can
        /// lower the count of its own entry there.
        /// </summary>
        public void RemoveTradeMarkReferences(Dictionary<DoubleKey<int>, TradeMark> tradeMarks)
        {
            foreach (TripleKey<int> id in Prop_Trade_Name.Keys)
            {
                Prop_Trade_Name[id].RemoveReferences(tradeMarks);
                Prop_Trade_Type[id].Prop_ReferenceCount--;
            }
        }

        /// <summary>
        /// Renders each BD classifier of the chosen list through the template in the given
        /// language, joins the results with nothing between them, then deletes every listed
        /// separator from the whole string.
        /// </summary>
        public string ToStringBD(bool i_MainInfo, Lang i_CurrentLang, string i_Template, string i_Separator)
        {
            StringBuilder sb = new StringBuilder();

            if (i_MainInfo)
            {
                foreach (ClassifierSub3 sub3 in Prop_Classifier_BD)
                {
                    sb.Append(sub3.ToString(i_Template, i_CurrentLang));
                }
            }
            else
            {
                foreach (ClassifierSub3 sub3 in Prop_Classifier_BD_Additional)
                {
                    sb.Append(sub3.ToString(i_Template, i_CurrentLang));
                }
            }

            // The separators argument is a '|'-delimited list, for example ",|;" removes every
            // comma and semicolon. An empty segment makes string.Replace throw ArgumentException.
            return Utilities.RemoveSeparators(sb.ToString(), i_Separator);
        }

        /// <summary>
        /// Same as ToStringBD, but over the YP classifier lists.
        /// </summary>
        public string ToStringYP(bool i_MainInfo, Lang i_CurrentLang, string i_Template, string i_Separator)
        {
            StringBuilder sb = new StringBuilder();
            if (i_MainInfo)
            {
                foreach (ClassifierSub3 sub3 in Prop_Classifier_YP)
                {
                    sb.Append(sub3.ToString(i_Template, i_CurrentLang));
                }
            }
            else
            {
                foreach (ClassifierSub3 sub3 in Prop_Classifier_YP_Additional)
                {
                    sb.Append(sub3.ToString(i_Template, i_CurrentLang));
                }
            }
            return Utilities.RemoveSeparators(sb.ToString(), i_Separator);
        }

        public string ToStringTurnover(Lang i_CurrentLang, string i_Template)
        {
            if (Prop_Turnover == null)
                return "";
            StringBuilder sb = new StringBuilder(i_Template);
            sb.Replace("_year_", Prop_Turnover.Prop_Year.ToString());
            // The replacements run in order as plain substring replacements, so any literal "sum"
            // or "currency" left in the template, including in the text just inserted for
            // _YearText_, is replaced as well. A missing language in the currency text throws
            // KeyNotFoundException.
            sb.Replace("_YearText_", Ch.g_Translator.TranslateString("_YearText_", i_CurrentLang));
            sb.Replace("sum", Prop_Turnover.Prop_Turnover.ToString());
            sb.Replace("currency", Prop_Turnover.Prop_Currency.Prop_Text[i_CurrentLang]);
            return sb.ToString();
        }

        



        /// <summary>
        /// Builds up to two roots, BD first and YP second, each with General and Additional
        /// children holding Sub1, Sub2 and Sub3 classifier nodes. Empty parts and roots are
        /// dropped, and every level is sorted. The result has zero, one or two roots.
        /// </summary>
        public TreeNode[] ClassificatorsToTreeNode(Lang iLang, bool sortByOrg = false)
        {
            

            List<TreeNode> roots = new List<TreeNode>();
            // The comparer needs this organization's RegNo for CompareByOrgRatingAndSort, which
            // looks up the per-organization rating of each Sub3 entry.
            var comparer = new TreeNodeTextComparer() { Language = iLang, RegNo = Prop_RegNo};
            roots.Add(new TreeNode(Ch.g_Translator.TranslateString("offer_bd_text", iLang)));
            roots[0].Nodes.Add("General", Ch.g_Translator.TranslateString("General", iLang));
            roots[0].Nodes.Add("Additional", Ch.g_Translator.TranslateString("Additional", iLang));
            roots.Add(new TreeNode(Ch.g_Translator.TranslateString("offer_YP_text", iLang)));
            roots[1].Nodes.Add("General", Ch.g_Translator.TranslateString("General", iLang));
            roots[1].Nodes.Add("Additional", Ch.g_Translator.TranslateString("Additional", iLang));
            // Nodes are added before sorting; AddNodes throws if one list holds two Sub3 entries
            // with the same BufferID under the same parents.
            AddNodes(Prop_Classifier_BD, roots[0].Nodes["General"], iLang);
            AddNodes(Prop_Classifier_BD_Additional, roots[0].Nodes["Additional"], iLang);
            AddNodes(Prop_Classifier_YP, roots[1].Nodes["General"], iLang);
            AddNodes(Prop_Classifier_YP_Additional, roots[1].Nodes["Additional"], iLang);
            // AddNodes never leaves a Sub1 or Sub2 node without children, so in practice this
            // drops only the General or Additional parts whose lists produced no nodes.
            RemoveBlankNodes(roots[0]);
            RemoveBlankNodes(roots[1]);
            // Index 1 is removed before index 0, so roots[0] still refers to the BD root when it is
            // tested.
            if (roots[1].Nodes.Count == 0)
            {
                roots.Remove(roots[1]);
            }
            if (roots[0].Nodes.Count == 0)
            {
                roots.Remove(roots[0]);
            }

            // Each level is copied into a list, cleared, sorted and added back, since
            // TreeNodeCollection offers no sort with a comparer. The comparers cast each Tag to
            // ClassifierBase, which holds here because AddNodes tags every classifier node.
            foreach (TreeNode root in roots)
            {
                foreach (TreeNode part in root.Nodes)
                {
                    List<TreeNode> level1Nodes = new List<TreeNode>();
                    foreach (TreeNode level1 in part.Nodes)
                    {
                        level1Nodes.Add(level1);

                        List<TreeNode> level2Nodes = new List<TreeNode>();
                        foreach (TreeNode level2 in level1.Nodes)
                        {
                            level2Nodes.Add(level2);
                            List<TreeNode> level3Nodes = new List<TreeNode>();
                            foreach (TreeNode level3 in level2.Nodes)
                            {
                                level3Nodes.Add(level3);
                            }
                            level2.Nodes.Clear();
                            // Only the Sub3 level can use the per-organization rating; Sub1 and
                            // Sub2 are always ordered by their own rating and then by the sort key
                            // in the comparer's language.
                            if (sortByOrg)
                                level3Nodes.Sort(comparer.CompareByOrgRatingAndSort);
                            else
                                level3Nodes.Sort(comparer.CompareByRatingAndSort);
                            level2.Nodes.AddRange(level3Nodes.ToArray());
                        }
                        level1.Nodes.Clear();
                        level2Nodes.Sort(comparer.CompareByRatingAndSort);
                        level1.Nodes.AddRange(level2Nodes.ToArray());

                    }
                    part.Nodes.Clear();
                    level1Nodes.Sort(comparer.CompareByRatingAndSort);
                    part.Nodes.AddRange(level1Nodes.ToArray());
                }

            }

            return roots.ToArray();
        }

        /// <summary>
        /// Removes childless children of parent and recurses into the others. A node is tested for
        /// emptiness before its own children are pruned, so a node emptied by the recursion stays
        /// until a later call.
        /// </summary>
        private void RemoveBlankNodes(TreeNode parent)
        {
            List<TreeNode> tns = new List<TreeNode>();

            foreach (TreeNode tn in parent.Nodes)
            {
                if (tn.Nodes.Count == 0)
                {
                    tns.Add(tn);
                }
                else
                {
                    // Levels count from the root at 0: General and Additional are 1, Sub1 nodes 2,
                    // Sub2 nodes 3. The recursion therefore stops at Sub2 nodes, whose children
                    // are Sub3 leaves.
                    if (tn.Level != 3)
                    {
                        RemoveBlankNodes(tn);
                    }
                }
            }
            // Removal is deferred to this second loop because changing parent.Nodes while it is
            // being enumerated would invalidate the enumeration.
            foreach (TreeNode tn in tns)
            {
                parent.Nodes.Remove(tn);
            }
        }

        /// <summary>
        /// Places each Sub3 under its Sub2 and Sub1 ancestors, creating each ancestor node once and
        /// reusing it afterwards. Nodes are keyed by BufferID as a string and tagged with their
        /// classifier object.
        /// </summary>
        private void AddNodes(List<ClassifierSub3> sub3s, TreeNode node, Lang iLang)
        {
            foreach (ClassifierSub3 cl3 in sub3s)
            {
                // Entries whose text in this language is empty or contains " => " are left out of
                // the tree; a missing language key throws KeyNotFoundException.
                if (cl3.Prop_Text[iLang].IndexOf(" => ") == -1 && cl3.Prop_Text[iLang] != string.Empty)
                {
                    ClassifierSub1 cl1 = cl3.Prop_Parent.Prop_Parent;
                    ClassifierSub2 cl2 = cl3.Prop_Parent;


                    TreeNode tn1 = null;
                    TreeNode tn2 = null;

                    if (!node.Nodes.ContainsKey(Convert.ToString(cl1.Prop_BufferID)))
                    {
                        tn1 = node.Nodes.Add(Convert.ToString(cl1.Prop_BufferID), cl1.Prop_Text[iLang]);
                        tn1.Tag = cl1;
                    }
                    else
                    {
                        tn1 = node.Nodes[Convert.ToString(cl1.Prop_BufferID)];
                    }


                    if (!tn1.Nodes.ContainsKey(Convert.ToString(cl2.Prop_BufferID)))
                    {
                        tn2 = tn1.Nodes.Add(Convert.ToString(cl2.Prop_BufferID), cl2.Prop_Text[iLang]);
                        tn2.Tag = cl2;
                    }
                    else
                    {
                        tn2 = tn1.Nodes[Convert.ToString(cl2.Prop_BufferID)];
                    }

                    // A Sub3 already under this Sub2 means the list holds the same entry twice,
                    // and the whole build is aborted with an exception.
                    if (!tn2.Nodes.ContainsKey(Convert.ToString(cl3.Prop_BufferID)))
                    {

                        tn2.Nodes.Add(Convert.ToString(cl3.Prop_BufferID), cl3.Prop_Text[iLang]);
                        tn2.Nodes[Convert.ToString(cl3.Prop_BufferID)].Tag = cl3;

                    }
                    else
                    {
                        throw new Exception("ERROR in classificator AddNodes");
                    }
                }
            }
        }

        /// <summary>
        /// Builds a string key whose ordinal order is rating, then sort text, then the key parts.
        /// For rating 42, sort "abc" and key values (7, 3, 12) it gives "00000042abc00300070012".
        /// Values wider than their format, such as 1234 for a three-digit part, are written in full
        /// and break the fixed widths.
        /// </summary>
        public string GetTradeMarkSortKey(TripleKey<int> key, Lang lang)
        {
            return Prop_Trade_Rating[key].ToString("00000000") + Prop_Trade_Name[key].Prop_Sort[lang] + key.Prop_Value2.ToString("000") + key.Prop_Value1.ToString("0000") + key.Prop_Value3.ToString("0000");
        }

        /// <summary>
        /// Linear search over the trade marks; returns the first whose KodMark equals bufferId, or
        /// null when none does.
        /// </summary>
        public TradeMark GetTradeMarkExportId(int bufferId) {
            foreach(var tm in Prop_Trade_Name.Values) {
                if(tm.KodMark==bufferId) {
                    return tm;
                }
            }
            return null;
        }

        /// <summary>
        /// Returns the name in the static Lang, or an empty string when that name is null or empty.
        /// </summary>
        public override string ToString()
        {
            StringBuilder sb = new StringBuilder();

            if (!string.IsNullOrEmpty(this.Prop_OrganizationName[Lang]))
            {
                sb.Append(this.Prop_OrganizationName[Lang]);
            }

            return sb.ToString();
        }

        /// <summary>
        /// The order depends on the static AZSort and Lang at the moment of comparing, so both must
        /// stay unchanged while a sort runs. A null other throws NullReferenceException.
        /// </summary>
        public int CompareTo(Organization other)
        {
            switch (AZSort)
            {
                case En_SortType.BY_JALMENO:
                    switch (Lang)
                    {
                        case Lang.ARM:
                            return Prop_RatingA.CompareTo(other.Prop_RatingA);
                        case Lang.RUS:
                            return Prop_RatingR.CompareTo(other.Prop_RatingR);
                        case Lang.ENG:
                            return Prop_RatingE.CompareTo(other.Prop_RatingE);

                    }
                    return 0;
                case En_SortType.BY_AZ:
                    return string.Compare(Prop_Sort[Lang], other.Prop_Sort[Lang], true);
            }
            return 0;
        }
        #region static_members

        /// <summary>
        /// Replaced by a new dictionary at every SweepCharacters call, so each call computes its
        /// result afresh and the dictionary holds only the last entry.
        /// </summary>
        private static Dictionary<string, string> sweptTexts;

        /// <summary>
        /// Produces a comparison form of a string: strips the listed quotes and punctuation, folds
        /// the listed Armenian letter sequences, pads digit runs, and finally removes all spaces.
        /// </summary>
        public static string SweepCharacters(string iStr)
        {
            sweptTexts = new Dictionary<string, string>();
            if (!sweptTexts.ContainsKey(iStr))
            {
                // Numbers are padded before spaces are removed, for example "item 9" becomes
                // "item0000000009" and "item 10" becomes "item0000000010", so the two compare in
                // numeric order. A null iStr throws.
                sweptTexts[iStr] = CorrectNumbers(iStr.Replace("«", "").Replace("\"", "").Replace("ՈՒ", "Ւ").Replace("Ու", "Ւ").Replace("ու", "ւ").Replace("եւ", "օ").Replace("-", "").Replace("(", "").Replace("   ", "").Replace(":", "").Replace(",", "").Replace("'", "").Replace("`", "")).Replace(" ", "");
            }
            return sweptTexts[iStr];
        }

        private static Regex digitRuns;

        private static string MatchNumber(Match m)
        {
            // Left-pads one digit run to ten characters; runs of ten or more digits are returned
            // unchanged.
            return m.Value.PadLeft(10, '0');
        }

        /// <summary>
        /// Replaces every run of digits through MatchNumber, for example "a7b123" becomes
        /// "a0000000007b0000000123".
        /// </summary>
        private static string CorrectNumbers(string iStr)
        {
            digitRuns = new Regex(@"\d+");
            return digitRuns.Replace(iStr, MatchNumber);
        }
        #endregion
        /// <summary>
        /// Two organizations are equal when their RegNo values match, whatever their other fields
        /// hold; anything that is not an Organization, including null, is unequal.
        /// </summary>
        public override bool Equals(object obj)
        {
            var org = obj as Organization;
            return org != null ? Prop_RegNo == org.Prop_RegNo : false;
        }

        public override int GetHashCode()
        {
            // Uses RegNo as the hash, so it agrees with Equals and stays fixed because RegNo has
            // no setter.
            return Prop_RegNo;
        }

        #region static_members

        /// <summary>
        /// Compares the swept forms case-insensitively, so punctuation, spaces and digit padding do
        /// not affect the order.
        /// </summary>
        public static int Compare(string x, string y)
        {
            return string.Compare(SweepCharacters(x), SweepCharacters(y), true);
        }

        #endregion
    }

    public class Personal
    {
        public MultiLanguageText Prop_Job { get; set; }
        public DateTime Prop_BeginWork { get; set; }
        public DateTime Prop_EndWork { get; set; }
        public int Prop_Ordering { get; set; }

        public string Prop_ExportId { get; set; }

        public List<Phone> Prop_Phones { get; } = new List<Phone>();

        /// <summary>
        /// Lowers the job text count and then each phone's type count; Prop_Job must be set, since
        /// it is dereferenced without a check.
        /// </summary>
        public void RemoveReferences()
        {
            Prop_Job.Prop_ReferenceCount--;

            foreach (Phone ph in Prop_Phones)
            {
                ph.RemoveReferences();
            }
        }
    }
    public class Phone
    {
        public MultiLanguageText Prop_Type { get; set; }

        public string Prop_CountryCode { get; set; }

        public string Prop_CityCode { get; set; }

        public string Prop_Number { get; set; }

        public int Prop_Ordering { get; set; }

        /// <summary>
        /// Unlike ToString, this tolerates a null Prop_Type.
        /// </summary>
        public void RemoveReferences()
        {
            if (Prop_Type != null)
            {
                Prop_Type.Prop_ReferenceCount--;
            }
        }
        /// <summary>
        /// Joins the non-empty parts with '+' before the country code and '-' between parts.
        /// Country "1", city "22" and number "333" give "+1-22-333". Prop_Type must be non-null
        /// here, as it is dereferenced without a check.
        /// </summary>
        public string ToString(Lang ilang, bool callto)
        {
            StringBuilder sb = new StringBuilder();
            if (!string.IsNullOrEmpty(Prop_CountryCode))
                sb.AppendFormat("+{0}", Prop_CountryCode);

            if (!string.IsNullOrEmpty(Prop_CityCode))
            {
                if (string.IsNullOrEmpty(Prop_CountryCode))
                    sb.Append(Prop_CityCode);
                else
                    sb.AppendFormat("-{0}", Prop_CityCode);
            }

            if (!string.IsNullOrEmpty(Prop_Number))
            {
                if (string.IsNullOrEmpty(Prop_CountryCode) && string.IsNullOrEmpty(Prop_CityCode))
                    sb.Append(Prop_Number);
                else
                    sb.AppendFormat("-{0}", Prop_Number);
            }

            if (callto)
            {
                StringBuilder sb2 = new StringBuilder();
                string tag = string.Empty;
                if (!string.IsNullOrEmpty(Prop_Type.Prop_Text[ilang]))
                    tag = "<span>" + Prop_Type.Prop_Text[ilang] + "</span>";
                // The link target is the same number with dashes removed, for example
                // "tel:+122333", while the visible text keeps the dashes and adds the type in a
                // span when it has one.
                sb2.AppendFormat("<a href=\"tel:{0}\" class=\"call\">{1}{2}</a>", sb.ToString().Replace("-", ""), sb, tag);
                sb = sb2;
            }
            else
            {
                if (!string.IsNullOrEmpty(Prop_Type.Prop_Text[ilang]))
                    sb.AppendFormat(" {0}", Prop_Type.Prop_Text[ilang]);
            }
            // The result always starts with one space, even when every part is empty.
            return string.Format(" {0}", sb);
        }
    }

    /// <summary>
    /// Identity is BufferID alone: equality and hash ignore ExportID and ReferenceCount.
    /// </summary>
    public class ReferenceKey
    {
        public ReferenceKey(int i_BufferID)
        {
            Prop_BufferID = i_BufferID;
        }

        public override bool Equals(object obj)
        {
            ReferenceKey tmp = obj as ReferenceKey;
            if (tmp != null)
            {
                return Prop_BufferID == tmp.Prop_BufferID;
            }
            return false;
        }

        public override int GetHashCode()
        {
            return Prop_BufferID;
        }

        public int Prop_BufferID { get; private set; }

        public long Prop_ExportID { get; set; }

        public int Prop_ReferenceCount { get; set; }

        /// <summary>
        /// Changing the id also changes Equals and GetHashCode, so an instance already used as a
        /// dictionary or set key can no longer be found under it.
        /// </summary>
        public void SetBufferId(int id)
        {
            Prop_BufferID = id;
        }
    }


    public class TradeMark : MultiLanguageText
    {
        /// <summary>
        /// Takes one reference on the country, which RemoveReferences gives back. DblKey pairs this
        /// mark's id with the country's id and is the key of its entry in the shared dictionary
        /// that RemoveReferences updates. A null country throws.
        /// </summary>
        public TradeMark(int bufferId, MultiLanguageText iCountry, bool addAllLang) : base(bufferId, addAllLang)
        {
            Prop_Country = iCountry;
            Prop_Country.Prop_ReferenceCount++;
            DblKey = new DoubleKey<int>(bufferId, Prop_Country.Prop_BufferID);
        }

        public string Prop_NameMainLang { get; set; }

        public MultiLanguageText Prop_Country { get; set; }

        public DoubleKey<int> DblKey { get; set; }
        public int KodMark { get; set; }

        public TradeMark Clone()
        {
            // MemberwiseClone is shallow: the clone shares Prop_Country, DblKey and the inherited
            // collections with the original.
            return (TradeMark)this.MemberwiseClone();
        }

        /// <summary>
        /// Lowers three counts: the country's, that of the shared entry found by DblKey, which must
        /// exist, and this instance's own.
        /// </summary>
        public void RemoveReferences(Dictionary<DoubleKey<int>, TradeMark> tradeMarks)
        {
            Prop_Country.Prop_ReferenceCount--;
            tradeMarks[DblKey].Prop_ReferenceCount--;
            Prop_ReferenceCount--;
        }


    }

    public class TreeNodeTextComparer
    {
        /// <summary>
        /// Language and RegNo must be set before the comparison methods are used, since they index
        /// by both.
        /// </summary>
        public Lang Language { get; set; }
        public int RegNo { get; set; }

        public static int Compare(TreeNode x, TreeNode y)
        {
            // A culture-sensitive, case-sensitive comparison of the swept texts, unlike
            // Organization.Compare, which ignores case.
            return (Organization.SweepCharacters(x.Text).CompareTo(Organization.SweepCharacters(y.Text)));
        }

        /// <summary>
        /// Orders by classifier rating ascending, then by the sort key in Language. Both Tags must
        /// be ClassifierBase and carry a sort key for Language.
        /// </summary>
        public int CompareByRatingAndSort(TreeNode x, TreeNode y)
        {
            int ret = ((ClassifierBase)x.Tag).Prop_Rating.CompareTo(((ClassifierBase)y.Tag).Prop_Rating);
            if (ret != 0)
                return ret;
            return ((ClassifierBase)x.Tag).Prop_Sort[Language].CompareTo(((ClassifierBase)y.Tag).Prop_Sort[Language]);
        }

        public int CompareByOrgRatingAndSort(TreeNode x, TreeNode y)
        {
            // Both Tags must be ClassifierSub3 with a rating stored for RegNo; otherwise the cast
            // or the lookup throws.
            int ret = ((ClassifierSub3)x.Tag).RatingByOrganization[RegNo].CompareTo(((ClassifierSub3)y.Tag).RatingByOrganization[RegNo]);
            if (ret != 0)
                return ret;
            return ((ClassifierBase)x.Tag).Prop_Sort[Language].CompareTo(((ClassifierBase)y.Tag).Prop_Sort[Language]);
        }

    }

    public static class Utilities
    {
        public static string RemoveSeparators(string source, string separators)
        {
            foreach (string separator in separators.Split('|'))
            {
                source = source.Replace(separator, "");
            }

            return source;

        }

        /// <summary>
        /// Runs three passes over the text, each ignoring spaces and anything between '&lt;' and
        /// '&gt;'. The first removes repeated commas, the second a comma followed by a bullet or
        /// '^', and the third a comma at the end of the text; then every '^' is removed. For
        /// example "a,,b," becomes "a,b".
        /// </summary>
        public static string RemoveWrongCommas(string str)
        {
            List<int> indx = new List<int>();
            bool firstComma = false;
            bool insideTag = false;
            int currentIndex = -1;
            // A comma that follows another comma, with only spaces or tags between them, is
            // marked. In "a, , b" the second comma is marked and the result is "a,  b".
            foreach (char ch in str.ToCharArray())
            {
                currentIndex++;
                if (ch == '<')
                    insideTag = true;
                else if (ch == '>') //</div>
                    insideTag = false;
                else if (!insideTag && ch != ' ')
                {
                    if (ch == ',')
                    {
                        if (firstComma)
                            indx.Add(currentIndex);
                        else
                            firstComma = true;
                    }
                    else
                        firstComma = false;
                }
            }

            foreach (int i in indx)
            {
                // Marked indices are ascending and unique, and every earlier removal shifts later
                // characters one place left, so each index is reduced by its position in the list.
                str = str.Remove(i - indx.IndexOf(i), 1);
            }
            int firstcommaIndex = -1;
            indx.Clear();
            firstComma = false;
            insideTag = false;
            currentIndex = -1;
            foreach (char ch in str.ToCharArray())
            {
                currentIndex++;
                if (ch == '<')
                    insideTag = true;
                else if (ch == '>') //</div>
                    insideTag = false;
                else if (!insideTag && ch != ' ')
                {
                    switch (ch)
                    {
                        case ',':
                            {
                                firstComma = true;
                                firstcommaIndex = currentIndex;
                                break;
                            }
                        case '•':
                        case '^':
                            break;
                        default:
                            {
                                firstComma = false;
                                break;
                            }
                    }

                    // A comma followed only by spaces, tags, bullets or ^ is marked, once however
                    // many follow. For example, in "a, •b" and in "a, ••b" the comma goes.
                    if ((ch == '•' || ch == '^') && firstComma)
                    {
                        indx.Add(firstcommaIndex);
                        firstComma = false;
                    }

                }
            }
            foreach (int i in indx)
            {
                str = str.Remove(i - indx.IndexOf(i), 1);
            }

            firstcommaIndex = -1;
            indx.Clear();
            firstComma = false;
            insideTag = false;
            currentIndex = -1;
            // Tracks the last comma and whether only spaces or tags follow it; if so at the end of
            // the text, that comma is removed, for example "a, b, <br>" becomes "a, b <br>".
            foreach (char ch in str.ToCharArray())
            {
                currentIndex++;
                if (ch == '<')
                    insideTag = true;
                else if (ch == '>') //</div>
                    insideTag = false;
                else if (!insideTag && ch != ' ')
                {
                    if (ch == ',')
                    {
                        firstComma = true;
                        firstcommaIndex = currentIndex;
                    }
                    if (ch != ',')
                        firstComma = false;
                }
            }
            if (firstComma)
            {
                str = str.Remove(firstcommaIndex, 1);
            }

            // '^' serves as a marker that the second pass treats like a bullet, and it is removed
            // only after all three passes.
            return str.Replace("^", "");
        }

        public class DoubleKey<T> where T : struct 
        {
            /// <summary>
            /// Built by unboxing a boxed int 0 as T, which succeeds only when T is int; for any
            /// other T the type's static initialization throws.
            /// </summary>
            public static readonly DoubleKey<T> Zero = new DoubleKey<T>((T)(object)0, (T)(object)0);
            public DoubleKey(T iVal1, T iVal2)
            {
                Prop_Value1 = iVal1;
                Prop_Value2 = iVal2;
            }

            public T Prop_Value1 { get; set; }
            public T Prop_Value2 { get; set; }

            public override bool Equals(object obj)
            {
                DoubleKey<T> dk = obj as DoubleKey<T>;

                if (dk != null)
                {
                    if (Prop_Value1.Equals(dk.Prop_Value1))
                        return Prop_Value2.Equals(dk.Prop_Value2);
                }
                return false;

            }
            public override int GetHashCode()
            {
                // XOR of both hashes: keys with swapped values, and keys whose two values are
                // equal, collide but stay correct because Equals compares each value.
                return Prop_Value1.GetHashCode() ^ Prop_Value2.GetHashCode();
            }
        }

        /// <summary>
        /// Value equality over three values in order; the dictionaries keyed by it depend on Equals
        /// and GetHashCode agreeing.
        /// </summary>
        public class TripleKey<T> where T : struct
        {
            public TripleKey(T iVal1, T iVal2, T iVal3)
            {
                Prop_Value1 = iVal1;
                Prop_Value2 = iVal2;
                Prop_Value3 = iVal3;
            }

            public T Prop_Value1 { get; set; }
            public T Prop_Value2 { get; set; }
            public T Prop_Value3 { get; set; }

            public override bool Equals(object obj)
            {
                TripleKey<T> tk = obj as TripleKey<T>;

                if (tk != null)
                {
                    if (Prop_Value1.Equals(tk.Prop_Value1))
                        if (Prop_Value2.Equals(tk.Prop_Value2))
                            return Prop_Value3.Equals(tk.Prop_Value3);
                }
                return false;

            }
            public override int GetHashCode()
            {
                // Value3 does not enter the hash, so keys that differ only in Value3 share a hash
                // but are still told apart by Equals.
                return Prop_Value1.GetHashCode() ^ Prop_Value2.GetHashCode();
            }
        }


        /// <summary>
        /// Declared Monday first, with values 0 to 6, which fixes the order WorkingDays.ToString
        /// writes its characters in.
        /// </summary>
        public enum En_WeekDays
        {
            Mon = 0,
            Tue = 1,
            Wed = 2,
            Thu = 3,
            Fri = 4,
            Sat = 5,
            Sun = 6
        }

        public enum En_WorkingDayStatus
        {
            None = 0,
            NotWorking = 1,
            SemiWorking = 2,
            Working = 3
        }


        public class WorkingDays
        {
            public Dictionary<En_WeekDays, En_WorkingDayStatus> Prop_WorkingDays { get; } = new Dictionary<En_WeekDays, En_WorkingDayStatus>();
            public int Prop_ReferenceCount { get; set; }
            public int Prop_ExportID { get; set; }

            public override string ToString()
            {
                StringBuilder sb = new StringBuilder();

                // Writes one character per weekday in enum order, for example Monday to Friday
                // Working, Saturday SemiWorking and Sunday NotWorking give "+++++/-". Each day
                // must have an entry, or the lookup throws KeyNotFoundException.
                foreach (En_WeekDays wd in Enum.GetValues(typeof(En_WeekDays)))
                {
                    switch (Prop_WorkingDays[wd])
                    {
                        case En_WorkingDayStatus.None: sb.Append(" "); break;
                        case En_WorkingDayStatus.NotWorking: sb.Append("-"); break;
                        case En_WorkingDayStatus.SemiWorking: sb.Append("/"); break;
                        case En_WorkingDayStatus.Working: sb.Append("+"); break;

                    }

                }

                return sb.ToString();
            }
        }

    }

}
