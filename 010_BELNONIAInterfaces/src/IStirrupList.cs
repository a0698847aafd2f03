namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Interface für die Liste der Bügel-Bewehrungselemente.
    /// </summary>
    public interface IStirrupList
    {
        /// <summary>
        /// Read-only indexer; edit only through Add, RemoveAt or Clear.
        /// </summary>
        IStirrup this[int index] { get; }
        int Count { get; }

        void Clear();

        /// <summary>
        /// Hinzufügen der Bewehrungelemente.
        /// </summary>
        void Add(IStirrup newStirrup);

        /// <summary>
        /// Löschen der Bewehrungelemente.
        /// </summary>
        void RemoveAt(int index);

        /// <summary>
        /// Independent copy so result sets do not share one stirrup list.
        /// </summary>
        IStirrupList Clone();
    }
}
