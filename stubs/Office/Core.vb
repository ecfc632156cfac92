' Stand-in for the enums of Office's type library (Microsoft.Office.Core) that the program uses:
' only the members it names, with Office's values.
Namespace Microsoft.Office.Core

    Public Enum MsoTriState
        msoTrue = -1
        msoFalse = 0
    End Enum

    Public Enum MsoShapeType
        msoAutoShape = 1
        msoCallout = 2
        msoGroup = 6
        msoPlaceholder = 14
        msoTextEffect = 15
        msoTextBox = 17
        msoTable = 19
        msoDiagram = 21
    End Enum

End Namespace
