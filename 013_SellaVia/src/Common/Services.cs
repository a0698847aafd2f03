using System;

namespace SellaVia.Common
{
    /// <summary>
    /// Anything the application registry hands out has a name.
    /// </summary>
    public interface IManager
    {
        string Name { get; }
    }

    /// <summary>
    /// A service kept in the application registry (IApplicationServices), looked up by its
    /// interface type.
    /// </summary>
    public interface IService : IManager
    {
    }

    /// <summary>
    /// A service of the application level (e.g. the reporting service).
    /// </summary>
    public interface IApplicationService : IService
    {
    }

    /// <summary>
    /// Creates the service that a "Services" configuration entry names.
    /// </summary>
    public interface IServiceFactory
    {
        IService CreateService();
    }

    /// <summary>
    /// The process-wide registry of services, keyed by type.
    /// </summary>
    public interface IApplicationServices
    {
        /// <summary>Returns the service registered for the type, or Nothing.</summary>
        IService GetService(Type serviceType);

        void AddService(Type serviceType);

        void AddService(IService service);

        void RemoveService(Type serviceType);
    }

    /// <summary>
    /// The application's trace switch, registered as a service.
    /// </summary>
    public interface ITraceSwitch : IService
    {
    }
}
