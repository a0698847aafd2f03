''' <summary>
''' Outline kinds of a detail cut for DetailRectangle.SetValues, named by how the cut meets the
''' component: hight… for the top and bottom edges, width… for the right and left edges. Assert =
''' both edges kept, Lit2 = both clipped, AssertLit2 = the second (bottom, right) clipped,
''' LitAssert2 = the first (top, left) clipped. Clipped sides are drawn dashed; the values are the
''' Kind cases of SetValues (A bottom, B right, C top, D left).
''' </summary>
Public Enum CompMaxDetTypes
    hightAssert_widthAssert = 0
    hightAssert_widthLitAssert2 = 1
    hightLitAssert2_widthAssert = 2
    hightAssert_widthAssertLit2 = 3
    hightAssertLit2_widthAssert = 4
    hightLitAssert2_widthLitAssert2 = 5
    hightAssert_widthLit2 = 6
    hightAssertLit2_widthLitAssert2 = 7
    hightLitAssert2_widthAssertLit2 = 8
    hightLit2_widthAssert = 9
    hightAssertLit2_widthAssertLit2 = 10
    hightAssertLit2_widthLit2 = 12
    hightLit2_widthLitAssert2 = 13
    hightLitAssert2_widthLit2 = 14
    hightLit2_widthAssertLit2 = 15
    hightLit2_widthLit2 = 17
End Enum
