namespace SellaVia.Data
{
    /// <summary>
    /// State of a position's calculation. The file stores the member name.
    /// </summary>
    public enum PositionStatus
    {
        /// <summary>Not calculated yet; the default of a new position.</summary>
        NOTCALCULATED = 0,
        /// <summary>Calculated and the proof is met.</summary>
        CERTIFIED = 1,
        /// <summary>Calculated, but the proof is not met.</summary>
        NOTCERTIFIED = 2,
        /// <summary>Final, i.e. certified: the positions that go into the parts list.</summary>
        Final = CERTIFIED
    }
}
