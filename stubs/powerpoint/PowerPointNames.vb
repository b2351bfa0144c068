' Stand-in for the PowerPoint and Office type libraries: the Office names the PowerPoint part
' compiles against, with Microsoft's documented values, and only the members the code uses. The
' run-time members of Slide, Slides and CustomLayout are in the other files of this folder.
Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum

    Public Enum MsoBulletType
        msoBulletNumbered = 2
    End Enum

End Namespace

Namespace Microsoft.Office.Interop.PowerPoint

    Public Enum PpViewType
        ppViewSlideSorter = 7
    End Enum

    Public Enum PpParagraphAlignment
        ppAlignLeft = 1
        ppAlignJustify = 4
    End Enum

    Partial Public Class Slides
        ' Slides(i) gives the i-th slide, counted from 1; a late-bound index arrives as Object.
        Default Public ReadOnly Property Item(index As Object) As Slide
            Get
                Return Snimek(index)
            End Get
        End Property
    End Class

    Partial Public Class Slide
        ' The layout the slide follows; the code assigns one of the master's CustomLayouts.
        Public Property CustomLayout As CustomLayout
    End Class

End Namespace
