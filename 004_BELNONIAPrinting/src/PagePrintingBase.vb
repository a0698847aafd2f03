Imports SellaVia

''' <summary>
''' Base of the printed subjects. The whole content is laid out through the page frame's row
''' counter on every page; the frame draws only the rows that lie on the page asked for, so one
''' ToDraw serves every page and tells afterwards how many pages the content needs.
''' </summary>
Public MustInherit Class PagePrintingBase
    Implements IPrintingSubject

    ''' <summary>
    ''' The frame (already initialised from the printer) whose rows the content is written into.
    ''' </summary>
    Protected _PageFrame As PageFrame

    Private _PageCount As Integer = 1
    Private _ColorBlackWhite As Boolean = False
    Private _OptimizedForFax As Boolean = False

    ''' <param name="printer">The printer whose page the frame was laid out on.</param>
    Protected Sub New(ByVal printer As Print_PHYSICAL, ByVal frame As PageFrame)
        _PageFrame = frame
    End Sub

    ''' <summary>
    ''' Writes the whole content from the first row on; only what lies on Page is drawn.
    ''' </summary>
    Public MustOverride Sub ToDraw(ByVal g As Graphics, ByVal Page As Integer)

    ''' <summary>
    ''' Draws one page: the content starts again at row 0 and the frame is set to the page. The
    ''' page of the last row written gives the page count.
    ''' </summary>
    Public Sub Draw(ByVal g As Graphics, ByVal Page As Integer) Implements IPrintingSubject.Draw
        _PageFrame.Row = 0
        _PageFrame.Page = Page
        ToDraw(g, Page)
        _PageCount = _PageFrame.PageOfRow(_PageFrame.Row)
    End Sub

    ''' <summary>
    ''' The pages the content needs, known after a page has been drawn (1 before).
    ''' </summary>
    Public ReadOnly Property PageCount As Integer Implements IPrintingSubject.PageCount
        Get
            Return _PageCount
        End Get
    End Property

    ''' <summary>
    ''' Whether the page is printed in grey; the frame takes it over for the logo and watermark.
    ''' </summary>
    Public Overridable Property ColorBlackWhite As Boolean Implements IPrintingSubject.ColorBlackWhite
        Get
            Return _ColorBlackWhite
        End Get
        Set(ByVal value As Boolean)
            _ColorBlackWhite = value
        End Set
    End Property

    ''' <summary>
    ''' Whether the page is printed for a fax (no filled table headers).
    ''' </summary>
    Public Overridable Property OptimizedForFax As Boolean
        Get
            Return _OptimizedForFax
        End Get
        Set(ByVal value As Boolean)
            _OptimizedForFax = value
        End Set
    End Property
End Class
