' Stand-in for Excel, the spreadsheet host program, which can't be had here. It is not rebuilt:
' it keeps what the program gives it, and SaveAs writes the sheet out.
Namespace Excel

    Public Enum XlPaperSize
        xlPaperA4 = 9
    End Enum

    Public Enum XlPageOrientation
        xlPortrait = 1
        xlLandscape = 2
    End Enum

    Public Class [Global]
    End Class

    Public Class GlobalClass
        Inherits [Global]
    End Class

End Namespace
