''' <summary>
''' Draws a custom grip on the splitter bar of a WinForms SplitContainer, in one routine for a
''' horizontal bar and one for a vertical bar. Each routine takes the container and a paint event's
''' arguments and first sets the bar to 10 pixels. It then draws with single-pixel black lines
''' across the bar's middle, from SplitterDistance+3 to SplitterDistance+7. Three small markers sit
''' at the container's centre: a triangle, a diamond and a triangle pointing the other way. A rail
''' line runs from each edge of the container up to the markers.
''' </summary>
Module Module_Spliter


    ''' <summary>
    ''' The bar lies across the container, so x runs along it and y is measured from
    ''' SplitterDistance, the bar's top edge.
    ''' </summary>
    Public Sub SplitContainer_Horizontal(ByVal s As System.Windows.Forms.SplitContainer, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Every offset below assumes a 10-pixel bar; offsets +3 to +7 keep the drawing inside it.
        ' The width is set again on each call, so other values are overwritten.
        s.SplitterWidth = 10  'zmieniona szerokość belki
        'pierwsze kropki
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 10, s.SplitterDistance + 3, s.Width \ 2 - 9, s.SplitterDistance + 3)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 11, s.SplitterDistance + 4, s.Width \ 2 - 8, s.SplitterDistance + 4)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 12, s.SplitterDistance + 5, s.Width \ 2 - 7, s.SplitterDistance + 5)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 13, s.SplitterDistance + 6, s.Width \ 2 - 6, s.SplitterDistance + 6)
        ' This is the widest row of the first marker, from c-14 to c-5 with c = Width \ 2. Rows
        ' above it narrow by one pixel per side, down to c-10..c-9 at row +3, which forms an
        ' upward-pointing triangle.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 14, s.SplitterDistance + 7, s.Width \ 2 - 5, s.SplitterDistance + 7)
        ' The left rail stops at c-15, one pixel short of the triangle's base. With Width 200 and
        ' SplitterDistance 50, it runs along y 55 from x 0 to 85.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, 0, s.SplitterDistance + 5, s.Width \ 2 - 15, s.SplitterDistance + 5) 'pozioma dla pierwszych kropek
        'drugie kropki
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 1, s.SplitterDistance + 3, s.Width \ 2 + 1, s.SplitterDistance + 3)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 2, s.SplitterDistance + 4, s.Width \ 2 + 2, s.SplitterDistance + 4)
        ' This is the diamond's widest row, at half-width 3. With Width 201, integer division
        ' gives c = 100, so this row spans x 97 to 103 and the shape leans one pixel left of true
        ' centre.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 3, s.SplitterDistance + 5, s.Width \ 2 + 3, s.SplitterDistance + 5)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 2, s.SplitterDistance + 6, s.Width \ 2 + 2, s.SplitterDistance + 6)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 - 1, s.SplitterDistance + 7, s.Width \ 2 + 1, s.SplitterDistance + 7)
        'trzecie kropki
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 + 15, s.SplitterDistance + 5, s.Width, s.SplitterDistance + 5) 'pozioma dla trzecich kropek
        ' The third marker is the mirror image, widest at row +3 (c+5..c+14) and narrowing to
        ' c+9..c+10, so it points down. The right rail above starts at c+15, just past this
        ' marker.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 + 5, s.SplitterDistance + 3, s.Width \ 2 + 14, s.SplitterDistance + 3)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 + 6, s.SplitterDistance + 4, s.Width \ 2 + 13, s.SplitterDistance + 4)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 + 7, s.SplitterDistance + 5, s.Width \ 2 + 12, s.SplitterDistance + 5)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 + 8, s.SplitterDistance + 6, s.Width \ 2 + 11, s.SplitterDistance + 6)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.Width \ 2 + 9, s.SplitterDistance + 7, s.Width \ 2 + 10, s.SplitterDistance + 7)
        'x,y,x1,y1
    End Sub
    '=====================================================================================================================================================================


    Public Sub SplitContainer_Vertical(ByVal s As System.Windows.Forms.SplitContainer, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' As in the horizontal routine, offsets +3 to +7 depend on this 10-pixel width.
        s.SplitterWidth = 10  'zmieniona szerokość belki
        'pierwsze kropki
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 3, s.Height \ 2 - 14, s.SplitterDistance + 3, s.Height \ 2 - 5)
        ' Here the bar is upright, so the roles swap: each column x = SplitterDistance+3..+7 gets
        ' a vertical stroke. The strokes shrink from c-14..c-5 to c-10..c-9 with c = Height \ 2,
        ' which forms a right-pointing triangle above the centre.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 4, s.Height \ 2 - 13, s.SplitterDistance + 4, s.Height \ 2 - 6)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 5, s.Height \ 2 - 12, s.SplitterDistance + 5, s.Height \ 2 - 7)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 6, s.Height \ 2 - 11, s.SplitterDistance + 6, s.Height \ 2 - 8)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 7, s.Height \ 2 - 10, s.SplitterDistance + 7, s.Height \ 2 - 9)
        ' This rail runs down the bar's middle column from the top edge to c-15.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 5, 0, s.SplitterDistance + 5, s.Height \ 2 - 15)  'pionowa dla pierwszych kropek
        'drugie kropki
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 3, s.Height \ 2 - 1, s.SplitterDistance + 3, s.Height \ 2 + 1)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 4, s.Height \ 2 - 2, s.SplitterDistance + 4, s.Height \ 2 + 2)
        ' This is the middle column of the diamond, spanning c-3 to c+3.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 5, s.Height \ 2 - 3, s.SplitterDistance + 5, s.Height \ 2 + 3)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 6, s.Height \ 2 - 2, s.SplitterDistance + 6, s.Height \ 2 + 2)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 7, s.Height \ 2 - 1, s.SplitterDistance + 7, s.Height \ 2 + 1)
        'trzecie kropki
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 5, s.Height \ 2 + 15, s.SplitterDistance + 5, s.Height)  'pionowa dla trzecich kropek
        ' These endpoints are listed bottom-first; DrawLine gives the same result either way. The
        ' strokes grow from c+9..c+10 to c+5..c+14, so this triangle points left.
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 3, s.Height \ 2 + 10, s.SplitterDistance + 3, s.Height \ 2 + 9)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 4, s.Height \ 2 + 11, s.SplitterDistance + 4, s.Height \ 2 + 8)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 5, s.Height \ 2 + 12, s.SplitterDistance + 5, s.Height \ 2 + 7)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 6, s.Height \ 2 + 13, s.SplitterDistance + 6, s.Height \ 2 + 6)
        e.Graphics.DrawLine(System.Drawing.Pens.Black, s.SplitterDistance + 7, s.Height \ 2 + 14, s.SplitterDistance + 7, s.Height \ 2 + 5)
        ' x,y,x1,y1
    End Sub

    '===========================================================================================================================================================================
End Module
