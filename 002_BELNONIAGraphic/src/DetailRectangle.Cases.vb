Partial Public Class DetailRectangle

    ''' <summary>
    ''' Outline kinds for SetValues, named by the sides a cut clips (drawn dashed): A bottom, B
    ''' right, C top, D left. The values are the Kind cases of SetValues.
    ''' </summary>
    Public Enum DetailRectangleCase
        ''' <summary>No side clipped.</summary>
        Standard = 0
        ''' <summary>Left side (D) clipped.</summary>
        ClippedLBill = 1
        ''' <summary>Top (C) clipped.</summary>
        ClippedRBill_UO = 2
        ''' <summary>Bottom (A) clipped.</summary>
        ClippedRBill_O = 4
        ''' <summary>Top and left (C, D) clipped.</summary>
        ClippedRUOTBill = 5
        ''' <summary>Bottom and left (A, D) clipped.</summary>
        ClippedUTBill_L = 7
        ''' <summary>Top and bottom (A, C) clipped.</summary>
        ClippedRBill_U = 9
        ''' <summary>Top, bottom and left (A, C, D) clipped.</summary>
        ClippedRUBill_L = 13
    End Enum

End Class
