using System;
using System.Collections.Generic;
using System.Linq;

namespace melbeDex.Extensions.General
{

    /// <summary>
    /// Keeps the timestamps of the last 20 dives and averages the gaps between them, so one long
    /// break does not skew the figure.
    /// </summary>
    public class cDiveIntervals
    {
        private List<DateTime> _dates = new List<DateTime>();
        public cDiveIntervals() { }

        public void AddInterval()
        {
            _dates.Add(DateTime.Now);
            // Caps the list at 20 timestamps, which gives at most 19 gaps; the oldest is dropped
            // first.
            if (_dates.Count() > 20) { _dates.RemoveAt(0); }
        }

        public double AverageSeconds()
        {
            // With fewer than two timestamps there is no gap to measure, so zero is returned.
            if (_dates == null || _dates.Count <= 1) { return 0; }
            var dates = _dates.OrderBy(d => d).ToList();
            List<double> secondsList = new List<double>();
            for (int i = 0; i < dates.Count - 1; i++)
            {
                double seconds = (dates[i + 1] - dates[i]).TotalSeconds;
                // A gap over 120 seconds is left out, so stamps at 0s, 40s, 100s and 400s average
                // (40 + 60) / 2 = 50 seconds.
                if (seconds <= 120) { secondsList.Add(seconds); }  // only count intervals under or equal to 2 minutes
            }

            // We have to have at least one interval between dives to compute something
            if (!secondsList.Any()) { return 0; }
            return secondsList.Average();
        }
    }
}
