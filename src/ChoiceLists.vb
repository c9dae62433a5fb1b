Namespace QuadaFen
' The drop-down lists of the property grid: the values the stitch code and MyDocument test for.
Module ChoiceLists
    Public MyTypeOfStichLines As String() = {"Single", "Double", "Triple", "Quad", "AsDrawnSingle", "AsDrawnDouble", "AsDrawnTriple", "AsDrawnQuad", "Chain", "Hand", "Wide", "Satin", "Fill", "FillPattern", "StitchPattern", "Cutwork", "Lettering"}
    ' Engineering mode adds font letters and jumps; StartUp copies this list over the one above.
    Public MyTypeOfStichLinesEngineeringMode As String() = {"Single", "Double", "Triple", "Quad", "AsDrawnSingle", "AsDrawnDouble", "AsDrawnTriple", "AsDrawnQuad", "Chain", "Hand", "Wide", "Satin", "Fill", "FillPattern", "StitchPattern", "Cutwork", "Lettering", "EmbroideryFont", "Jump"}
    Public MyTypeOfAppliqueStep As String() = {"PlacementLine", "CuttingLine", "Tackdown", "TopStitches"}
    Public MyTypeOfAddStitches As String() = {"Normal", "NumberOfSplits", "FillPattern", "Random"}
    Public MyTypeOfCutterTypes As String() = {"2 Cutwork Needles", "4 Cutwork Needles"}
    Public ShapeLettersTypes As String() = {"None", "DistortToLine"}
    Public MyTypeOfSatinEditTypes As String() = {"Line", "Curve"}
    Public MyTypeOFeatherEdgeTypes As String() = {"Random", "Offset", "Scale", "PatternOffset", "PatternScale"}
End Module
End Namespace
