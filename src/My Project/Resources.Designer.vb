Namespace My.Resources
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(), Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources
        Private resourceMan As Global.System.Resources.ResourceManager
        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then resourceMan = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property AddEndPathStep1() As String
            Get
                Return ResourceManager.GetString("AddEndPathStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddEndPathStep2() As String
            Get
                Return ResourceManager.GetString("AddEndPathStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddGraphicStep1() As String
            Get
                Return ResourceManager.GetString("AddGraphicStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddGraphicStep2() As String
            Get
                Return ResourceManager.GetString("AddGraphicStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddHoleStep1() As String
            Get
                Return ResourceManager.GetString("AddHoleStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddHoleStep2() As String
            Get
                Return ResourceManager.GetString("AddHoleStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddUnderlayStep1() As String
            Get
                Return ResourceManager.GetString("AddUnderlayStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AddUnderlayStep2() As String
            Get
                Return ResourceManager.GetString("AddUnderlayStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXYStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXYStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInXYStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurveInXYStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInYStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurveInYStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurveInYStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurveInYStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurvesToGridStep1() As String
            Get
                Return ResourceManager.GetString("AlignCurvesToGridStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignCurvesToGridStep2() As String
            Get
                Return ResourceManager.GetString("AlignCurvesToGridStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointHorizontallyStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointHorizontallyStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointHorizontallyStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointHorizontallyStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointInXStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointInXStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXYStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointInXYStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInXYStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointInXYStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInYStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointInYStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointInYStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointInYStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointToGridStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointToGridStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointToGridStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointToGridStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointVerticallyStep1() As String
            Get
                Return ResourceManager.GetString("AlignPointVerticallyStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AlignPointVerticallyStep2() As String
            Get
                Return ResourceManager.GetString("AlignPointVerticallyStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BlankString() As String
            Get
                Return ResourceManager.GetString("BlankString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CircularPatternMode() As String
            Get
                Return ResourceManager.GetString("CircularPatternMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CircularPatternPickPoint() As String
            Get
                Return ResourceManager.GetString("CircularPatternPickPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CombineSections() As String
            Get
                Return ResourceManager.GetString("CombineSections", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CurveCreateStep1() As String
            Get
                Return ResourceManager.GetString("CurveCreateStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CurveCreateStep2() As String
            Get
                Return ResourceManager.GetString("CurveCreateStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EditFillSections() As String
            Get
                Return ResourceManager.GetString("EditFillSections", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EditingLetterSpacing() As String
            Get
                Return ResourceManager.GetString("EditingLetterSpacing", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnteringKeyInstructions() As String
            Get
                Return ResourceManager.GetString("EnteringKeyInstructions", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreeRotateStep1() As String
            Get
                Return ResourceManager.GetString("FreeRotateStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreeRotateStep2() As String
            Get
                Return ResourceManager.GetString("FreeRotateStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreeRotateStep3() As String
            Get
                Return ResourceManager.GetString("FreeRotateStep3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FreehandZigZag1() As String
            Get
                Return ResourceManager.GetString("FreehandZigZag1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImageStep1() As String
            Get
                Return ResourceManager.GetString("ImageStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertLineBeforeStep1() As String
            Get
                Return ResourceManager.GetString("InsertLineBeforeStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsertLineBeforeStep2() As String
            Get
                Return ResourceManager.GetString("InsertLineBeforeStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsideCurveColumnControlPoint() As String
            Get
                Return ResourceManager.GetString("InsideCurveColumnControlPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InsideCurveColumnEndPoint() As String
            Get
                Return ResourceManager.GetString("InsideCurveColumnEndPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property JoinCurvesStep1() As String
            Get
                Return ResourceManager.GetString("JoinCurvesStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property JoinCurvesStep2() As String
            Get
                Return ResourceManager.GetString("JoinCurvesStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LineCreateStep1() As String
            Get
                Return ResourceManager.GetString("LineCreateStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LinearPatternMode() As String
            Get
                Return ResourceManager.GetString("LinearPatternMode", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveAboutTwoPointsStep1() As String
            Get
                Return ResourceManager.GetString("MirrorCurveAboutTwoPointsStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveAboutTwoPointsStep2() As String
            Get
                Return ResourceManager.GetString("MirrorCurveAboutTwoPointsStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveAboutTwoPointsStep3() As String
            Get
                Return ResourceManager.GetString("MirrorCurveAboutTwoPointsStep3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInXStep1() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInXStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInXStep2() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInXStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInYStep1() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInYStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorCurveInYStep2() As String
            Get
                Return ResourceManager.GetString("MirrorCurveInYStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInXStep1() As String
            Get
                Return ResourceManager.GetString("MirrorPointInXStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MirrorPointInYStep1() As String
            Get
                Return ResourceManager.GetString("MirrorPointInYStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MoveByDimensionDialog() As String
            Get
                Return ResourceManager.GetString("MoveByDimensionDialog", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OutsideCurveColumnControlPoint() As String
            Get
                Return ResourceManager.GetString("OutsideCurveColumnControlPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OutsideCurveColumnEndPoint() As String
            Get
                Return ResourceManager.GetString("OutsideCurveColumnEndPoint", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PanStep1() As String
            Get
                Return ResourceManager.GetString("PanStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PasteAtClick() As String
            Get
                Return ResourceManager.GetString("PasteAtClick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PasteStitchesAtClick() As String
            Get
                Return ResourceManager.GetString("PasteStitchesAtClick", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveEndPath() As String
            Get
                Return ResourceManager.GetString("RemoveEndPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveHoleStep1() As String
            Get
                Return ResourceManager.GetString("RemoveHoleStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveHoleStep2() As String
            Get
                Return ResourceManager.GetString("RemoveHoleStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RemoveUnderlayStep1() As String
            Get
                Return ResourceManager.GetString("RemoveUnderlayStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReversePointOrder() As String
            Get
                Return ResourceManager.GetString("ReversePointOrder", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Rotate() As String
            Get
                Return ResourceManager.GetString("Rotate", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Scale() As String
            Get
                Return ResourceManager.GetString("Scale", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ScaleTwoPointStep1() As String
            Get
                Return ResourceManager.GetString("ScaleTwoPointStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ScaleTwoPointStep2() As String
            Get
                Return ResourceManager.GetString("ScaleTwoPointStep2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ScaleTwoPointStep3() As String
            Get
                Return ResourceManager.GetString("ScaleTwoPointStep3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SectionStartingPath() As String
            Get
                Return ResourceManager.GetString("SectionStartingPath", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SortObjects1() As String
            Get
                Return ResourceManager.GetString("SortObjects1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SortObjects2() As String
            Get
                Return ResourceManager.GetString("SortObjects2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpaceCurvesEquallyBoth() As String
            Get
                Return ResourceManager.GetString("SpaceCurvesEquallyBoth", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpaceCurvesEquallyHorizontal() As String
            Get
                Return ResourceManager.GetString("SpaceCurvesEquallyHorizontal", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpaceCurvesEquallyVerical() As String
            Get
                Return ResourceManager.GetString("SpaceCurvesEquallyVerical", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpacePointsEquallyBothStep1() As String
            Get
                Return ResourceManager.GetString("SpacePointsEquallyBothStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpacePointsEquallyHorizontallyStep1() As String
            Get
                Return ResourceManager.GetString("SpacePointsEquallyHorizontallyStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SpacePointsEquallyVerticallyStep1() As String
            Get
                Return ResourceManager.GetString("SpacePointsEquallyVerticallyStep1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SplitCurvesPercentage() As String
            Get
                Return ResourceManager.GetString("SplitCurvesPercentage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TextStep1() As String
            Get
                Return ResourceManager.GetString("TextStep1", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
