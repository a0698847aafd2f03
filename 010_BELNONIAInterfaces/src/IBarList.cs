namespace BELNONIA.Interfaces
{
    /// <summary>
    /// Interface für die Liste der Längseisen.
    /// </summary>
    public interface IBarList
    {
        /// <summary>
        /// Read-only indexer; bars are replaced only through Add, RemoveAt or Clear.
        /// </summary>
        IBar this[int index] { get; }
        int Count { get; }

        void Clear();

        /// <summary>
        /// Hinzufügen des Längseisens.
        /// </summary>
        void Add(IBar newBar);

        /// <summary>
        /// Löschen des Längseisens.
        /// </summary>
        void RemoveAt(int index);

        /// <summary>
        /// Returns a separate list so a calculation can change bars without touching the source.
        /// </summary>
        IBarList Clone();
    }
}
