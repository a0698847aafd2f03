''' <summary>
''' Implementers draw the given page of their content onto g.
''' </summary>
Public Interface IPrintingSubject
    Sub Draw(g As System.Drawing.Graphics, Page As Integer)
    ''' <summary>The pages the content needs, known after a page has been drawn.</summary>
    ReadOnly Property PageCount As Integer
    ''' <summary>Whether the content is printed in grey.</summary>
    Property ColorBlackWhite As Boolean
End Interface
