/*
 * Checks that En_SortType converts through its Description texts ByJalmeno and ByAZ, not its
 * member names, in both directions.
 */
using System.ComponentModel;
using DataStructuresCS;
using Xunit;

namespace DataStructuresCS.Tests
{
	public class SortConverterTests
	{
		[Fact]
		public void ConvertsToAndFromTheDescriptionTexts()
		{
			TypeConverter converter = TypeDescriptor.GetConverter(typeof(En_SortType));
			Assert.IsType<SortConverter>(converter);
			Assert.Equal("ByJalmeno", converter.ConvertToString(En_SortType.BY_JALMENO));
			Assert.Equal(En_SortType.BY_AZ, converter.ConvertFromString("ByAZ"));
		}
	}
}
