/*
 * Rebuilds glassWeightsDictionary from the Access database, mapping each elevation ID to the
 * summed glass weight over its insertions.
 */
using System;
using System.Collections.Generic;

public partial class Program
{
		private void getGlassWeights()
		{
			// Clearing first matters because Add throws on a key that is already present; GROUP BY
			// keeps IDs unique within one read.
			glassWeightsDictionary.Clear();

			dynamic Recordset = accessApp.CurrentDb().OpenRecordset("SELECT Elevations.ElevationID, SUM(Glass.Weight) as suma FROM (Elevations INNER JOIN Insertions on Insertions.ElevationId = Elevations.ElevationID) INNER JOIN Glass on Glass.InsertionId = Insertions.InsertionID GROUP BY Elevations.ElevationID ");

			while (!Recordset.EOF)
			{
				decimal rez;
				// If parsing fails, for example on a null sum, rez stays zero.
				decimal.TryParse(Convert.ToString(Recordset.Fields["suma"].Value), out rez);
				glassWeightsDictionary.Add(Recordset.Fields["ElevationID"].Value, rez);
				Recordset.MoveNext();
			}
			Recordset.Close();
		}
}
