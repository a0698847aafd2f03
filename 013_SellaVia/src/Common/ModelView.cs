using System;
using System.ComponentModel;

namespace SellaVia.Common
{
    /// <summary>
    /// A data model that reports its changes through PropertyChanged.
    /// </summary>
    public interface IModel : INotifyPropertyChanged
    {
    }

    /// <summary>
    /// Holds the model the views show.
    /// </summary>
    public interface IController
    {
        IModel Model { get; set; }
    }

    /// <summary>
    /// Names the work place (input page, graphic tab, …) the user is at.
    /// </summary>
    public interface IWorkPlace
    {
        string WorkPlace { get; set; }

        event EventHandler WorkPlaceChanged;
    }

    /// <summary>
    /// A view that follows the changes of the controller's model.
    /// </summary>
    public interface IView
    {
        /// <summary>
        /// Called with the name(s) of the changed properties; "IModel" means the model was
        /// replaced.
        /// </summary>
        void ModelPropertyChanged(object sender, PropertyChangedEventArgs e);
    }

    /// <summary>
    /// The controller between the model and its views, registered as a service. Attached views
    /// get every PropertyChanged of the model.
    /// </summary>
    public interface IViewController : IService, IController, IWorkPlace
    {
        /// <summary>A disabled controller passes no notifications on.</summary>
        bool Enabled { get; set; }

        void Attach(IView view);

        void Detach(IView view);

        /// <summary>Tells every view that the whole model changed.</summary>
        void Refresh();

        /// <summary>Sends the text as a property name to every view.</summary>
        void SendMessage(object sender, string info);

        event PropertyChangedEventHandler PropertyChanged;
    }
}
