''' <summary>
''' Common base of the design-code specific result values (IResultValuesDIN, IResultValuesPL).
''' </summary>
Public Interface IResultValues
End Interface
