// Stand-in for SeriousBit.Licensing (serial-number checks and a trial timer). No serial can be
// made for it: SerialsManager.IsValid refuses every key. A trial exists only in memory, and only
// when a test starts one through TimeBomb.StartForTest.
using System;
using System.Collections.Generic;

namespace SeriousBit.Licensing
{
    /// <summary>Checks serial numbers; every key is refused.</summary>
    public class SerialsManager
    {
        public SerialsManager(string publicName, string privateKey) { }

        public string PublicKey { get; set; }

        /// <summary>Always False: no key is valid.</summary>
        public bool IsValid(string key) => false;
    }

    /// <summary>A trial of some days, identified by a Guid. Not started unless a test starts it.</summary>
    public class TimeBomb
    {
        static readonly Dictionary<Guid, DateTime> started = new Dictionary<Guid, DateTime>();

        readonly int days;
        readonly Guid id;
        DateTime? startedOn;

        public TimeBomb(int days, Guid id)
        {
            this.days = days;
            this.id = id;
            Update();
        }

        /// <summary>Test only: starts the trial <paramref name="id"/> as if it began on <paramref name="startedOn"/>; null ends it.</summary>
        public static void StartForTest(Guid id, DateTime? startedOn)
        {
            lock (started) { if (startedOn.HasValue) started[id] = startedOn.Value.Date; else started.Remove(id); }
        }

        /// <summary>Reads the trial's start again.</summary>
        public void Update()
        {
            lock (started) startedOn = started.TryGetValue(id, out var d) ? d : (DateTime?)null;
        }

        public bool IsStarted => startedOn.HasValue;

        public bool IsExpired => IsStarted && DaysLeft <= 0;

        /// <summary>Days of the trial still to run (0 when not started or over).</summary>
        public int DaysLeft => IsStarted ? Math.Max(0, days - (int)(DateTime.Today - startedOn.Value).TotalDays) : 0;
    }
}
