''' <summary>
''' Implementers draw the given page of their content onto g.
''' </summary>
Public Interface IPrintingSubject
    Sub Draw(g As System.Drawing.Graphics, Page As Integer)
End Interface
