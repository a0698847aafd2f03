using System;
using SellaVia.Common;

namespace SellaVia.TestWriter.Contracts
{
    /// <summary>
    /// Collects a text report (e.g. the intermediate values of a calculation) and tells
    /// listeners when it was written to.
    /// </summary>
    public interface IReportingService : IApplicationService
    {
        event EventHandler WriteReport;

        void Clear();

        string GetReport();

        void Write(string text);

        void WriteLine(string text);

        void WriteLine();

        void Refresh();
    }
}
