' Design-code service re-declaring the indexer: a code name returns its IDesignCode.
Imports SellaVia.Common

Namespace Service

    Public Interface IBelnoniaDesignCodeService
        Inherits IDesignCodeService

        Default Shadows ReadOnly Property Item(designCode As String) As IDesignCode
    End Interface

End Namespace
