namespace SellaVia.Common
{
    /// <summary>
    /// The project data that a printout shows in its page header.
    /// </summary>
    public interface IStructureProject
    {
        /// <summary>The three lines naming the building project.</summary>
        string[] BP { get; }

        /// <summary>The two lines of the designer's address.</summary>
        string[] Adr { get; }

        /// <summary>The project number.</summary>
        string PrNr { get; }
    }
}
