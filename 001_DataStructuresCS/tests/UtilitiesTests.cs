/*
 * Pins the helpers' behaviour: separator removal in list order, comma cleanup around markup, value
 * equality of the key types and of MultiLanguageText, and ordering of texts by the static current
 * language.
 */
using System;
using System.Collections.Generic;
using DataStructuresCS;
using Xunit;
using static DataStructuresCS.Tests.Make;
using static DataStructuresCS.Utilities;

namespace DataStructuresCS.Tests
{
	public class UtilitiesTests
	{
		[Fact]
		public void RemovesSeparatorsInTheirOrder()
		{
			// The list is applied in order. "[, ]" first removes the whole group, while "[|]"
			// first leaves ", " behind, so the later entry no longer matches.
			Assert.Equal("xy", RemoveSeparators("x[, ]y", "[, ]|[|]"));
			Assert.Equal("x, y", RemoveSeparators("x[, ]y", "[|]|[, ]"));
			// The list "[|" is rejected with ArgumentException.
			Assert.Throws<ArgumentException>(() => RemoveSeparators("x", "[|"));
		}

		[Theory]
		[InlineData("a, , b", "a,  b")]                                   // repeated comma
		[InlineData("a,<b>,</b> c", "a,<b></b> c")]                       // repeated across a tag
		[InlineData("<i title='x,,'>a, b</i>", "<i title='x,,'>a, b</i>")] // commas inside tags stay
		[InlineData("a, <div>•b", "a <div>•b")]                           // comma before a bullet
		[InlineData("a, ^(c)", "a (c)")]                                  // comma before ^, ^ dropped
		[InlineData("a, b, </div>", "a, b </div>")]                       // trailing comma
		public void RemovesWrongCommas(string text, string expected)
		{
			Assert.Equal(expected, RemoveWrongCommas(text));
		}

		[Fact]
		public void KeysAreEqualByTheirValues()
		{
			var pairs = new Dictionary<DoubleKey<int>, string> { [new DoubleKey<int>(1, 2)] = "x" };
			Assert.Equal("x", pairs[new DoubleKey<int>(1, 2)]);
			// Changing either part of the key breaks equality.
			Assert.False(new DoubleKey<int>(1, 2).Equals(new DoubleKey<int>(1, 3)) || new DoubleKey<int>(1, 2).Equals(new DoubleKey<int>(3, 2)));

			var triples = new Dictionary<TripleKey<int>, string> { [new TripleKey<int>(1, 2, 3)] = "a", [new TripleKey<int>(1, 2, 4)] = "b" };
			Assert.Equal("a b", triples[new TripleKey<int>(1, 2, 3)] + " " + triples[new TripleKey<int>(1, 2, 4)]);
			Assert.False(new TripleKey<int>(1, 2, 3).Equals(new TripleKey<int>(1, 3, 3)) || new TripleKey<int>(1, 2, 3).Equals(new TripleKey<int>(0, 2, 3)));

			// Equal ids make texts equal even when their texts differ.
			Assert.Equal(new MultiLanguageText(5, false), Text("other", 5));
			Assert.NotEqual(new MultiLanguageText(5, false), Text("other", 6));
		}

		[Fact]
		public void ComparesTextsBySortKeyThenTextInTheCurrentLanguage()
		{
			var previous = MultiLanguageText.Prop_CurrentLanguage;
			try
			{
				// In English, a sorts first by its sort key "1" against "2". With no Armenian sort
				// keys the comparison falls to the texts, and "b" follows "a".
				var a = Text("b"); var b = Text("a");
				a.Prop_Sort[ENG] = "1"; b.Prop_Sort[ENG] = "2";
				MultiLanguageText.Prop_CurrentLanguage = ENG;
				Assert.True(a.CompareTo(b) < 0);
				MultiLanguageText.Prop_CurrentLanguage = ARM;
				Assert.True(a.CompareTo(b) > 0);
				Assert.Throws<ArgumentException>(() => a.CompareTo("a"));
			}
			finally { MultiLanguageText.Prop_CurrentLanguage = previous; }
		}
	}
}
