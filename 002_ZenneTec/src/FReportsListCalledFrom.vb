''' <summary>
''' Members are implicitly numbered 0, 1, 2; inserting one renumbers those after it.
''' </summary>
Public Enum FReportsListCalledFrom
    ReportBuilder
    ReportBuilderTemplatesOnly
    FinBoard
    None
End Enum
