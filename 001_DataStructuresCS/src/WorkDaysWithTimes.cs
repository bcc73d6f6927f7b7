/*
 * Holds one weekly schedule and renders it as text: a tri-state flag per weekday, opening and
 * closing times, a break span and a priority. A day flag is true for working, false for closed and
 * null for semi-working, and WorkDayToStatus and StatusToWorkDay convert between that and
 * En_WorkingDayStatus. ToStringAddress gives a plain one-line summary, while the ToString override
 * gives an HTML table-row fragment. Both pass every day through GetDayStr, drop the closed days,
 * and then append hours and break, all translated with the static Lang.
 */
using System;
using static DataStructuresCS.Utilities;
using System.Collections.Generic;
using SmartTranslateForm;
namespace DataStructuresCS
{
    public class WorkDaysWithTimes
    {
        /// <summary>
        /// A second unset marker for break times, checked only by ToString. Elsewhere a time equal
        /// to DateTime.MinValue.AddSeconds(1) means unset.
        /// </summary>
        private static readonly DateTime NullDate = new DateTime(2001, 1, 1, 0, 0, 1);
        /// <summary>
        /// One shared instance with Monday to Friday working; the other days stay null. Changing it
        /// changes it for every caller, while Clone gives an independent copy.
        /// </summary>
        public static WorkDaysWithTimes WeekDaysWork { get; } = new WorkDaysWithTimes
        {
            Mon = true,
            Tue = true,
            Wed = true,
            Thu = true,
            Fri = true
        };
        /// <summary>
        /// Shared by every instance, and every formatting method translates with it.
        /// </summary>
        public static En_InterfaceLanguages Lang { get; set; }

        public int Priority { get; set; }
        public DateTime StartTime { get; set; }
        public DateTime EndTime { get; set; }
        public bool? Mon { get; set; }
        public bool? Tue { get; set; }
        public bool? Wed { get; set; }
        public bool? Thu { get; set; }
        public bool? Fri { get; set; }
        public bool? Sat { get; set; }
        public bool? Sun { get; set; }
        public DateTime BeginBreak { get; set; }
        public DateTime EndBreak { get; set; }

        /// <summary>
        /// Sets the shared Lang before formatting, so later calls on any instance keep this
        /// language.
        /// </summary>
        public static string ToString(WorkDaysWithTimes item, En_InterfaceLanguages lang)
        {
            Lang = lang;
            return item.ToString();
        }
        public static string ToStringStatic(WorkDaysWithTimes item)
        {
            return item.ToString();
        }

        public static En_WorkingDayStatus WorkDayToStatus(bool? day)
        {
            if (day == null) return En_WorkingDayStatus.SemiWorking;
            else if (!day.Value) return En_WorkingDayStatus.NotWorking;
            else return En_WorkingDayStatus.Working;
        }
        /// <summary>
        /// NotWorking and any other value map to false.
        /// </summary>
        public static bool? StatusToWorkDay(En_WorkingDayStatus status)
        {
            switch (status)
            {
                case En_WorkingDayStatus.SemiWorking: return null;
                case En_WorkingDayStatus.Working: return true;
                default: return false;
            }
        }
        public static string ToStringAddress(WorkDaysWithTimes item)
        {
            var li = new List<string>
            {
                GetDayStr(item.Mon, Ch.g_Translator.TranslateString("Mon", Lang), Lang),
                GetDayStr(item.Tue, Ch.g_Translator.TranslateString("Tue", Lang), Lang),
                GetDayStr(item.Wed, Ch.g_Translator.TranslateString("Wed", Lang), Lang),
                GetDayStr(item.Thu, Ch.g_Translator.TranslateString("Thu", Lang), Lang),
                GetDayStr(item.Fri, Ch.g_Translator.TranslateString("Fri", Lang), Lang),
                GetDayStr(item.Sat, Ch.g_Translator.TranslateString("Sat", Lang), Lang),
                GetDayStr(item.Sun, Ch.g_Translator.TranslateString("Sun", Lang), Lang)
            };
            // The bound Count - 1 never tests the last entry, so an empty Sunday stays and Join
            // leaves a trailing space that is trimmed below. Example: with only Mon and Tue
            // working, removal stops at Mon, Tue, empty, which joins as "Mon Tue " and trims to
            // "Mon Tue".
            for (int i = 0; i < li.Count - 1; i++)
            {
                if (string.IsNullOrEmpty(li[i]))
                {
                    li.Remove(li[i]);
                    // Step back, because removal shifts the next entry into this index.
                    i--;
                }
            }
            var st = string.Join(" ", li.ToArray()).TrimEnd();
            if (item.StartTime != DateTime.MinValue.AddSeconds(1) && item.EndTime != DateTime.MinValue.AddSeconds(1))
            {
                // Both times at midnight mean a 24-hour schedule rather than an empty range.
                if (item.StartTime.TimeOfDay == TimeSpan.Zero && item.EndTime.TimeOfDay == TimeSpan.Zero)
                    st += string.Format(" {0}", Ch.g_Translator.TranslateString("Around the clock", Lang));
                else
                    st += string.Format(" {0:HH:mm}-{1:HH:mm}", item.StartTime, item.EndTime);
            }
            if (item.BeginBreak != DateTime.MinValue.AddSeconds(1) && item.EndBreak != DateTime.MinValue.AddSeconds(1))
            {
                // Two midnight break times mean no break; otherwise the break span follows a
                // comma.
                if (item.BeginBreak.TimeOfDay == TimeSpan.Zero && item.EndBreak.TimeOfDay == TimeSpan.Zero)
                    st += string.Format(", {0}", Ch.g_Translator.TranslateString("Without Break", Lang));
                else
                    st += string.Format(", {2} {0:HH:mm}-{1:HH:mm}", item.BeginBreak, item.EndBreak, Ch.g_Translator.TranslateString("Break", Lang));
            }
            return st;
        }
        public override string ToString()
        {
            // Opens the row and first cell. The day labels follow, and the hours, if set, form a
            // second cell.
            var li = new List<string>()
            {
                "<tr><td>",
                GetDayStr(Mon, Ch.g_Translator.TranslateString("Mon", Lang), Lang),
                GetDayStr(Tue, Ch.g_Translator.TranslateString("Tue", Lang), Lang),
                GetDayStr(Wed, Ch.g_Translator.TranslateString("Wed", Lang), Lang),
                GetDayStr(Thu, Ch.g_Translator.TranslateString("Thu", Lang), Lang),
                GetDayStr(Fri, Ch.g_Translator.TranslateString("Fri", Lang), Lang),
                GetDayStr(Sat, Ch.g_Translator.TranslateString("Sat", Lang), Lang),
                GetDayStr(Sun, Ch.g_Translator.TranslateString("Sun", Lang), Lang)
            };

            bool Is24h = false;
            bool hasTimes = StartTime != DateTime.MinValue.AddSeconds(1) && EndTime != DateTime.MinValue.AddSeconds(1);
            if (hasTimes)
            {
                // Only hour and minute are compared, so seconds do not affect this check.
                if (StartTime.Minute == 0 && StartTime.Hour == 0 && EndTime.Minute == 0 && EndTime.Hour == 0)
                {
                    li.Add(Ch.g_Translator.TranslateString("Around the clock", Lang));
                    Is24h = true;
                }
                else
                    li.Add(string.Format("{0}-{1}", "<td>" + StartTime.ToString("HH:mm"), EndTime.ToString("HH:mm") + "</td></tr>"));
            }
            // Same removal as in ToStringAddress. When hours are set, the untested last entry is
            // the hours text and is never empty.
            for (int i = 0; i < li.Count - 1; i++)
            {

                if (string.IsNullOrEmpty(li[i]))
                {
                    li.Remove(li[i]);
                    i--;
                }
            }


            // With a time range, the entry before the time cell is the last day, and it gets the
            // closing cell tag. Without times, the last day is last. With around-the-clock text,
            // that text is last and gets the tag itself.
            int lastDay = hasTimes && !Is24h ? li.Count - 2 : li.Count - 1;
            string a = li[lastDay];
            // Around-the-clock text gets padding before it and a day label gets padding after it,
            // and either one closes the first cell.
            if (Is24h) li[lastDay] = " &nbsp; &nbsp; &nbsp;" + a + "</td>"; else li[lastDay] = a + " &nbsp; &nbsp; &nbsp;</td>";

            // A break prints only when neither end equals either unset marker.
            if (BeginBreak != DateTime.MinValue.AddSeconds(1) && EndBreak != DateTime.MinValue.AddSeconds(1) && BeginBreak != NullDate && EndBreak != NullDate)
            {
                if (BeginBreak.TimeOfDay == TimeSpan.Zero && EndBreak.TimeOfDay == TimeSpan.Zero)
                    li.Add(string.Format(", {0}", Ch.g_Translator.TranslateString("Without Break", Lang)));
                else
                    li.Add(string.Format(", {2} {0:HH:mm}-{1:HH:mm}", BeginBreak, EndBreak, Ch.g_Translator.TranslateString("Break", Lang)));
            }
            // Join puts a space before each comma-led break entry, and Replace removes it.
            return string.Join(" ", li.ToArray()).Replace(" ,", ",");

        }
        public WorkDaysWithTimes Clone()
        {
            // Every field is a value type, so this shallow copy shares no state with the original.
            return (WorkDaysWithTimes)MemberwiseClone();
        }
        private static string GetDayStr(bool? day, string str, En_InterfaceLanguages lang)
        {
            // A closed day gives an empty string, which the callers' removal loops drop.
            if (day == true) return str;
            else if (day != false) return str + "(" + Ch.g_Translator.TranslateString("Semi-working", lang) + ")"; else return string.Empty;
        }
    }
}
