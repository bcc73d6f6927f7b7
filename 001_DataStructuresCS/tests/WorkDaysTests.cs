/*
 * Renders WorkDaysWithTimes as a table row and as an address line, maps day flags to
 * En_WorkingDayStatus and back, and prints WorkingDays as one sign per day. The renderers read the
 * static Lang, which each test sets to English before calling. In Week, a null day flag means
 * semi-working.
 */
using System;
using DataStructuresCS;
using Xunit;
using static DataStructuresCS.Tests.Make;
using static DataStructuresCS.Utilities;

namespace DataStructuresCS.Tests
{
	public class WorkDaysTests
	{
		/// <summary>
		/// A time one second after DateTime.MinValue counts as unset; the -1 row below shows the
		/// days with no hours.
		/// </summary>
		static readonly DateTime Unset = DateTime.MinValue.AddSeconds(1);

		/// <summary>Monday to Friday working, Saturday semi-working, Sunday off.</summary>
		static WorkDaysWithTimes Week(DateTime start, DateTime end, DateTime beginBreak, DateTime endBreak) => new WorkDaysWithTimes
		{
			Mon = true, Tue = true, Wed = true, Thu = true, Fri = true, Sat = null, Sun = false,
			StartTime = start, EndTime = end, BeginBreak = beginBreak, EndBreak = endBreak
		};

		[Fact]
		public void RendersTheTableRowOfTheOrganizationPage()
		{
			// The break from the database's "no break" date (2001-01-01 00:00:01) is left out.
			var noBreak = new DateTime(2001, 1, 1, 0, 0, 1);
			WorkDaysWithTimes.Lang = ENG;
			// Breaks at the no-break date are left out, and the days cell ends with three &nbsp;
			// before the hours cell.
			Assert.Equal("<tr><td> Mon Tue Wed Thu Fri Sat(Semi-working) &nbsp; &nbsp; &nbsp;</td> <td>09:00-18:00</td></tr>",
				WorkDaysWithTimes.ToStringStatic(Week(At(9, 0), At(18, 0), noBreak, noBreak)));
			// Without times the last day closes the cell, here a working Sunday.
			var week = Week(Unset, Unset, Unset, Unset);
			week.Sun = true;
			Assert.Equal("<tr><td> Mon Tue Wed Thu Fri Sat(Semi-working) Sun &nbsp; &nbsp; &nbsp;</td>", WorkDaysWithTimes.ToStringStatic(week));
		}

		/// <summary>
		/// Equal start and end at midnight read "Around the clock", and break times at midnight
		/// read "Without Break".
		/// </summary>
		[Theory]
		[InlineData(9, 18, 13, 14, "Mon Tue Wed Thu Fri Sat(Semi-working) 09:00-18:00, Break 13:00-14:00")]
		[InlineData(0, 0, 0, 0, "Mon Tue Wed Thu Fri Sat(Semi-working) Around the clock, Without Break")]
		[InlineData(-1, -1, -1, -1, "Mon Tue Wed Thu Fri Sat(Semi-working)")]
		public void RendersTheAddressLine(int start, int end, int beginBreak, int endBreak, string expected)
		{
			// Negative hours map to the unset time.
			Func<int, DateTime> time = h => h < 0 ? Unset : At(h, 0);
			WorkDaysWithTimes.Lang = ENG;
			Assert.Equal(expected, WorkDaysWithTimes.ToStringAddress(Week(time(start), time(end), time(beginBreak), time(endBreak))));
		}

		[Fact]
		public void MapsDaysToStatusesAndBack()
		{
			Assert.Equal(En_WorkingDayStatus.Working, WorkDaysWithTimes.WorkDayToStatus(true));
			Assert.Equal(En_WorkingDayStatus.NotWorking, WorkDaysWithTimes.WorkDayToStatus(false));
			Assert.Equal(En_WorkingDayStatus.SemiWorking, WorkDaysWithTimes.WorkDayToStatus(null));
			Assert.True(WorkDaysWithTimes.StatusToWorkDay(En_WorkingDayStatus.Working));
			Assert.False(WorkDaysWithTimes.StatusToWorkDay(En_WorkingDayStatus.NotWorking));
			Assert.Null(WorkDaysWithTimes.StatusToWorkDay(En_WorkingDayStatus.SemiWorking));
			// None maps to false, the same as NotWorking.
			Assert.False(WorkDaysWithTimes.StatusToWorkDay(En_WorkingDayStatus.None));
		}

		[Fact]
		public void RendersWorkingDaysOneSignADay()
		{
			var days = new WorkingDays();
			foreach (En_WeekDays d in Enum.GetValues(typeof(En_WeekDays)))
				days.Prop_WorkingDays[d] = En_WorkingDayStatus.Working;
			days.Prop_WorkingDays[En_WeekDays.Thu] = En_WorkingDayStatus.None;
			days.Prop_WorkingDays[En_WeekDays.Sat] = En_WorkingDayStatus.SemiWorking;
			days.Prop_WorkingDays[En_WeekDays.Sun] = En_WorkingDayStatus.NotWorking;
			// From Monday on, Working is '+', None a space, SemiWorking '/' and NotWorking '-',
			// giving seven signs.
			Assert.Equal("+++ +/-", days.ToString());
		}
	}
}
