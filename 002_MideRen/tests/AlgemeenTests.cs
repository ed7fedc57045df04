/*
 * Pins two Algemeen behaviours with xUnit facts: GetField returns the trimmed, one-based field of
 * a pipe-separated line, and DataWrite cuts a value to its length before trimming it.
 */
using System;
using System.Data;
using Xunit;

namespace MideRen.Tests
{
	public class AlgemeenTests
	{
		[Fact]
		public void GetFieldTakesTheTrimmedOneBasedField()
		{
			Assert.Equal("b", Algemeen.GetField(" a | b |c", "2"));
			Assert.Equal("c", Algemeen.GetField("a|b|c", "3"));
			// An index past the last field gives an empty string rather than an exception.
			Assert.Equal("", Algemeen.GetField("a|b", "4"));
			Assert.Throws<InvalidCastException>(() => Algemeen.GetField("a|b", "x"));
		}

		[Fact]
		public void DataWriteCutsBeforeItTrims()
		{
			DataTable table = new DataTable();
			table.Columns.Add("Naam");
			DataRow row = table.NewRow();
			// Cutting "ab  cdef" to four characters leaves "ab  ", which trims to "ab".
			Algemeen.DataWrite(row, "Naam", "ab  cdef", 4);
			Assert.Equal("ab", row["Naam"]);
		}
	}
}
