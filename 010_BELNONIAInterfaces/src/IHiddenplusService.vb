' A service whose HiddenPlusOn flag can be watched through PropertyChanged.
Imports System.ComponentModel
Imports SellaVia.Common

Public Interface IHiddenplusService
    Inherits IService, INotifyPropertyChanged

    ReadOnly Property HiddenPlusOn As Boolean

    Sub SetFreeOnOff()
End Interface
