/*
 * Defines GraphicOject, the per-shape record that carries a shape's path points and stitch points.
 * It also holds a large set of fill, satin, lettering, applique and underlay settings, along with
 * the small serializable helper classes it keeps in lists. Its fields are split into a serialized
 * block that goes to file and a [NonSerialized] block of GraphicsPath caches, pens and dirty
 * flags. Because a binary formatter runs neither constructors nor field initializers, those caches
 * come back null after loading until InitializeNonSerialiableComponents recreates them. A new
 * GraphicOject seeds its MultiHoop list from the static HoopSettingsForNewGraphic, so
 * SetHoopSettingsForNewGraphic must be constructed with the current ApplicationSettings first, or
 * the hoop entry holds zeros.
 */
using System;
using System.Runtime.Serialization.Formatters.Binary;
using System.IO;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;

namespace QuadaFen
{
    /// <summary>
    /// Equality and ordering rest on ID alone: two graphics with the same ID compare equal even
    /// when every other field differs, and List.Sort, Contains and IndexOf all work through that
    /// ID.
    /// </summary>
    [Serializable()]
    public class GraphicOject : IEquatable<GraphicOject>, IComparable<GraphicOject>
    {
        /////////////    Member Variable Begin    /////////////
        //
        public bool _Closed = false;
        /// <summary>
        /// Backing field for the ConstructionLine property; the field and property names are
        /// spelled differently, so look for both when tracing uses.
        /// </summary>
        public bool _ConstuctionLine = false;
        public int _ColorNumber = 0;

        /// <summary>
        /// Backing field for ID, the only key used by Equals, CompareTo and GetHashCode; changing
        /// it while the object sits in a hash-based collection leaves it filed under its old hash.
        /// </summary>
        public float _ID;

        //Stored in file
        public List<string> PointTypes = new List<string>();

        public List<PointF> PathPoints = new List<PointF>();

        public List<PointF> HandlePoints = new List<PointF>();

        public List<PointF> StichLinePoints = new List<PointF>();

        public Color _Color = new Color();

        public bool LockAtStart = false;

        public bool LockAtEnd = false;

        /// <summary>
        /// Bitmap is serializable, so the image data is written out inside the saved object along
        /// with the other stored fields.
        /// </summary>
        public Bitmap Image = null;

        public float ImageX = 0;

        public float ImageY = 0;

        public float ImageScale = 1;

        public bool ShowImage = false;

        public int ProgWidth = 100;

        public int ProgHeight = 100;

        public int ProgOffset = 0;

        public bool ProgRandom = false;

        public List<PointF> PathPointsFlattened = new List<PointF>();

        public List<PointF> StichObjectPoints = new List<PointF>();

        public float StichLength = 0;

        public string TypeOfStichLine = "";

        public string Taper = "";

        public string Filename = "";

        //Pattern stuff
        public float PatternScale = 1;

        public int PatternCount = 1;

        public float PatternOffset = 0.0f;

        public bool PatternAuto = true;

        public bool AddStitchesToLines = false;

        public string FillState = "";

        /// <summary>
        /// Nested graphics of the same type; serializing this object writes each child and, in
        /// turn, that child's own ChildGraphic list.
        /// </summary>
        public List<GraphicOject> ChildGraphic = new List<GraphicOject>();

        public Guid GroupGUID;

        //Fill Stuff
        public float CurveCloseness = 0;

        //Satin stuff
        public float SatinWidthInside = 0;
        public float SatinWidthOutside = 0;
        public float SatinSpacing = 0;
        public bool EvenSpacing = false;
        public string SatinEditType = "";
        public string SatinSpacingSide = "";

        //Fill stuff
        public float Angle = 0;
        public float Spacing = 0;
        public float PatternIncX = 0;
        public float PatternIncY = 0;
        public float FillOffsetX = 0;
        public float FillOffsetY = 0;
        public float Opacity = 0;
        public string EditFillOrder = "";
        /// <summary>
        /// Each entry stores one section's ID with its backwards, visibility and
        /// start/stop-reversed flags; SectionOrderingClass shows how integer inputs become these
        /// flags.
        /// </summary>
        public List<SectionOrderingClass> SectionOrdering = new List<SectionOrderingClass>();
        public bool Hide = false;
        public bool SatinManual = false;
        public string CombineSections = "";
        public bool IsUnderlay = false;
        public bool IsSectionStartPath = false;
        public int SectionID = 0;

        //Jump stuff
        public string EditJumpStitches = "";
        public List<PointF> JumpAnchorPoints = new List<PointF>();

        //Fill Stuff
        public bool SoftFillEdge = false;
        public string NumberOfCutters = "";
        public int CutLineLength;
        public int TabSize;
        public int CutterSpacing;
        public bool IsAdded;
        public bool IsHole;
        public bool AddStitchesToJumpLines;
        public string StitchPatternFilename = "";
        public int CurrentSectionSelectedItem = 0;
        public int CurrentTopOfGridItem = 0;
        public bool Selected;

        //Lettering stuff
        public string LetterID = "";
        public string LetteringFilename = "";
        public string LetteringText = "";
        public string TextSpacingAuto = "Auto";

        //Lettering, Fixed pattern path stuff
        public float LetteringScale = 1;
        public bool FitToLine = false;
        public List<int> TextSpacing = new List<int>();
        public int TextStartOffset = 0;
        public int TextEndOffset = 0;
        public int TextSpacingValue = 0;

        //Lettering, Circle stuff
        public List<bool> LetterIsNotStitched = new List<bool>();
        public bool CanScaleLetters = false;

        //Line column stuff
        public List<NodeSnapsClass> NodeSnaps = new List<NodeSnapsClass>();

        //Gradient stuff
        public string GradientFilename = "";

        //Edge Stuff
        public float FeatherInside;
        public float FeatherOutside;

        //Non Satin Fill Stuff
        public float SpacingMax;

        public string FeatherEdgeType = "Random";
        public string EdgePatternFilename = "";

        public string ShapeLettersType = "None";

        //Line column Stuff
        public string AddStitchesToLinesType = "Normal";

        //Hoop Stuff
        public List<MultiHoopClass> MultiHoop = new List<MultiHoopClass>();

        //Satin bean stitch stuff
        public bool IsApplique = false;
        public bool UsePlacementLine = false;
        public bool UseCuttingLine = false;
        public bool UseTackdown = false;
        public bool UseTopStitch = false;
        public string AppliqueStep = "TopStitches";
        public int AppliqueSatinWidth = 0;
        public float PatternScaleY = 1;
        public float EmbossStitchLength = 5;
        public float EmbossWidth = 1;
        public bool EmbossStitchEdges = true;

        //Lettering stuff
        public List<int> TextYOffset = new List<int>();
        public List<int> TextRotation = new List<int>();

        //Squeeze stuff
        public List<float> TextSkewX = new List<float>();
        public List<float> TextSkewY = new List<float>();

        //Comments
        public string Comments = "";

        //Draw connection paths
        public bool DrawConnectionPaths = true;

        //String Art stuff
        public bool MotifAuto = false;
        public bool AlternateColumns = false;
        public string StringArtType = "Progressive";

        //Shape Lettering stuff
        public bool UsePreviousGraphicsLastPointForStartPath = false;

        //Path line stuff
        public bool IsEndPath = false;

        //Size Letters
        public bool OnlyScaleLettersUp;

        //Emboss Stuff
        public bool IsEmboss = false;

        //Edge stuff
        public int EdgeSpacing = 50;

        //Line Column stuff
        public string SatinShape = "Satin";  //Satin, Line Column, Applique or Emboss

        //Programming stuff
        public bool DisableCornerShortStitching = false;
        public bool CurvedFills = false;
        public bool IsShapeCurve = false;
        public int CurvedSectionLimit = 4;

        /// <summary>
        /// RectangleF is a value type, so this field holds its own copy, independent of any path it
        /// was measured from.
        /// </summary>
        public RectangleF OriginalBoundingRectangle;

        public string LinkObjectFileName = "";
        public bool LinkObjectToFileName = false;

        public int RunningStitchLength = 15;

        public bool GroupColors = false;

        public int NumberOfSplits = 0;
        public float NumberOfSplitsOffset = 0;

        public List<MultipleMotifClass> MultipleMotifsList = new List<MultipleMotifClass>();

        public string LockType = "BackAndForth2Times";

        public string MonogramText = "";

        public float PatternScaleYEnd = 1;

        public List<PointF> EdgeObjectPoints = new List<PointF>();

        public bool AddTrimsBetweenLetters = false;

        public Bitmap ThumbnailBitmap = null;

        public List<int> MultiColorsOriginal = new List<int>();

        public List<int> MultiColorsNew = new List<int>();

        public float Gap = 0;

        public float MotifOffsetY = 0;

        public bool FlipStitchPattern = false;

        public string IDText = "";

        public string EmbroiderySetCreater = "";

        public string StartCap = "";
        public string EndCap = "";

        public float ClampTolerance = 0;

        public float PatternScaleXEnd = 1;
        public int NumberOfLinesInLineColumn = 2;
        public string SatinLinesStitchType = "Triple";

        public float EdgePatternLengthScale = 1;

        public float AspectRatio = 1;

        public bool MultipleMotifs = false;
        public bool IsSatinShapeCurve = false;

        public bool IsIntersection = false;

        public bool AddTrimAndStop = false;
        public int StartPathOffset = 10;

        public bool IsMultiColor = false;

        public string FillVersion = "V2";

        public string StartEndPoint = "Opposite";

        public string UnderlayType = "None";
        public int UnderlayOffset = 4;
        public int UnderlaySpacing = 20;

        public bool GroupApplique = false;
        //
        /////////////    Member Variable End    /////////////

        /////////////  No Serialize Member Variables Begin  /////////////
        //

        [NonSerialized()]
        public GraphicsPath MainPath = new GraphicsPath();  //Begin the path

        [NonSerialized()]
        public GraphicsPath MainPathFlattened = new GraphicsPath();  //Begin the flattened path

        [NonSerialized()]
        public GraphicsPath StichPath = new GraphicsPath();  //Begin the stitch path

        /// <summary>
        /// StitchPathList and StitchPathPenList are separate lists, and
        /// InitializeNonSerialiableComponents replaces both at the same time.
        /// </summary>
        [NonSerialized()]
        public List<GraphicsPath> StitchPathList = new List<GraphicsPath>();

        [NonSerialized()]
        public List<Pen> StitchPathPenList = new List<Pen>();

        [NonSerialized()]
        public List<GraphicsPath> HandlePath = new List<GraphicsPath>();  //Begin the handle path

        /// <summary>
        /// Reset to 0 whenever the caches are rebuilt by InitializeNonSerialiableComponents.
        /// </summary>
        [NonSerialized()]
        public int OverThisHandle = 0;

        [NonSerialized()]
        public GraphicsPath StichObjectTransformed = new GraphicsPath();  //Begin the transformed path

        [NonSerialized()]
        public GraphicsPath JumpPath = new GraphicsPath();  //Begin the transformed path

        /// <summary>
        /// InitializeNonSerialiableComponents sets PathNeedsUpdate and StichesNeedUpdate back to
        /// false; StitchesPathNeedUpdate is not touched there.
        /// </summary>
        [NonSerialized()]
        public bool PathNeedsUpdate = false;

        [NonSerialized()]
        public bool StichesNeedUpdate = false;

        [NonSerialized()]
        public bool StitchesPathNeedUpdate = false;

        [NonSerialized()]
        public List<int> FigureInsideEndpoints = new List<int>();

        [NonSerialized()]
        public List<int> FigureOutsideEndpoints = new List<int>();

        [NonSerialized()]
        public GraphicsPath StichStartPath = new GraphicsPath();  //Begin the transformed path

        [NonSerialized()]
        public GraphicsPath StichEndPath = new GraphicsPath();  //Begin the transformed path

        [NonSerialized()]
        public List<StitchPointProperties> StitchLineInfo = new List<StitchPointProperties>();

        [NonSerialized()]
        public List<GraphicsPath> SectionPath = new List<GraphicsPath>();

        [NonSerialized()]
        public List<GraphicsPath> BoundingBoxHandlePath = new List<GraphicsPath>();

        /// <summary>
        /// A value type, so the reset in InitializeNonSerialiableComponents gives an empty
        /// rectangle at the origin.
        /// </summary>
        [NonSerialized()]
        public RectangleF BoundingBoxRectangle = new RectangleF();

        [NonSerialized()]
        public bool ThumbnailNeedsUpdate = false;

        /// <summary>
        /// Given a fresh value each time an object is constructed, so two separately built objects
        /// get different TempGuid values even when their IDs match; it is not written to file.
        /// </summary>
        [NonSerialized()]
        public Guid TempGuid = Guid.NewGuid();

        [NonSerialized()]
        public bool AddToUndoBuffer = false;

        [NonSerialized()]
        public int StitchLinePointsBeforeAddPointsToLongLines = 0;

        [NonSerialized()]
        public List<PointF> ShapeLinesPoints = new List<PointF>();
        //
        /////////////  No Serialize Member Variables End  /////////////
        public GraphicOject()
        {
            // Copies the current static hoop settings into the first MultiHoopClass entry. The
            // parameterless MultiHoopClass sets IsStitched to true, and XStart, YStart, XWidth and
            // YHeight stay 0. StitchDistanceGuideMarker widens from int to float here.
            MultiHoopClass m1 = new MultiHoopClass();
            m1.Height = HoopSettingsForNewGraphic.Height;
            m1.Width = HoopSettingsForNewGraphic.Width;
            m1.MajorDivision = HoopSettingsForNewGraphic.MajorDivision;
            m1.MinorDivision = HoopSettingsForNewGraphic.MinorDivision;
            m1.SnapDistance = HoopSettingsForNewGraphic.SnapDistance;
            m1.Units = HoopSettingsForNewGraphic.Units;
            m1.StitchDistanceGuideMarker = HoopSettingsForNewGraphic.StitchDistanceGuideMarker;
            MultiHoop.Add (m1);
        }

        /// <summary>
        /// Public wrapper over the public _ColorNumber field; both reach the same value, and
        /// SetToDefaults writes through this property.
        /// </summary>
        public int ColorNumber
        {
            get { return _ColorNumber; }
            set { _ColorNumber = value; }
        }

        public Color Color
        {
            get { return _Color; }
            set { _Color = value; }
        }

        public bool Closed
        {
            get { return _Closed; }
            set { _Closed = value; }
        }

        public bool ConstructionLine
        {
            get { return _ConstuctionLine; }
            set { _ConstuctionLine = value; }
        }

        /// <summary>
        /// Orders by ID using float.CompareTo and treats null as smaller than any graphic; for
        /// example IDs 2.5 and 10 give -1, so a sort places 2.5 first.
        /// </summary>
        public int CompareTo(GraphicOject comparePart)
        {
            // A null value means that this object is greater.
            if (comparePart == null)
                return 1;

            else
                return this.ID.CompareTo(comparePart.ID);
        }

        /// <summary>
        /// Truncates the float ID toward zero, so IDs 3.2 and 3.9 both hash to 3; graphics that are
        /// equal by ID always share a hash, which keeps this consistent with Equals.
        /// </summary>
        public override int GetHashCode()
        {
            return (int)this.ID;
        }


        /// <summary>
        /// Compares IDs with float.Equals and returns false for null; this IEquatable version is
        /// the one generic collections such as List&lt;GraphicOject&gt;.Contains call.
        /// </summary>
        public bool Equals(GraphicOject other)
        {
            if (other == null)
                return false;
            return (this.ID.Equals(other.ID));
        }

        /// <summary>
        /// The setter and the public _ID field reach the same storage, so a change through either
        /// is seen at once by Equals, CompareTo and GetHashCode.
        /// </summary>
        public float ID
        {
            get { return _ID; }
            set { _ID = value; }
        }

        /// <summary>
        /// Recreates the GraphicsPath caches, lists and dirty flags that a binary formatter leaves
        /// null, and zeroes OverThisHandle and BoundingBoxRectangle. It assigns new instances, so
        /// any earlier paths or lists are replaced rather than cleared in place.
        /// </summary>
        public void InitializeNonSerialiableComponents()
        {
            MainPath = new GraphicsPath();  //Begin the path
            MainPathFlattened = new GraphicsPath();  //Begin the flattened path
            StichPath = new GraphicsPath();  //Begin the stitch path
            StitchPathList = new List<GraphicsPath>();
            StitchPathPenList = new List<Pen>();
            HandlePath = new List<GraphicsPath>();  //Begin the handle path
            OverThisHandle = 0;
            StichObjectTransformed = new GraphicsPath();  //Begin the transformed path
            JumpPath = new GraphicsPath();  //Begin the transformed path
            PathNeedsUpdate = false;
            StichesNeedUpdate = false;
            FigureInsideEndpoints = new List<int>();
            FigureOutsideEndpoints = new List<int>();
            StichStartPath = new GraphicsPath();  //Begin the transformed path
            StichEndPath = new GraphicsPath();  //Begin the transformed path
            StitchLineInfo = new List<StitchPointProperties>();
            SectionPath = new List<GraphicsPath>();
            BoundingBoxHandlePath = new List<GraphicsPath>();
            BoundingBoxRectangle = new RectangleF();
        }

        /// <summary>
        /// Resets the settings while keeping the current color, by passing the object's own
        /// ColorNumber and Color into the two-argument overload.
        /// </summary>
        public void SetToDefaults() { SetToDefaults(ColorNumber, Color); }
        /// <summary>
        /// Restores fixed values for the fill, satin, lock, applique, emboss and underlay options
        /// and applies the given color. Fields not assigned here, such as the point lists, ID,
        /// ChildGraphic and LetteringText, keep their current values. Closed is also set to false.
        /// </summary>
        public void SetToDefaults(int MyColorNumber, Color MyColor)
        {
            ColorNumber = MyColorNumber;
            Color = MyColor;
            PatternAuto = true;
            Taper = "None";

            ProgWidth = 100;
            ProgHeight = 100;
            ProgOffset = 0;
            ProgRandom = false;

            FillState = "Auto";

            EditFillOrder = "Auto";
            EditJumpStitches = "Auto";

            TypeOfStichLine = "Single";
            CutLineLength = 300;
            CutterSpacing = 3;
            GroupColors = false;
            NumberOfCutters = "2 Cutwork Needles";
            TabSize = 0;

            Angle = 0;
            FillOffsetX = 0;
            FillOffsetY = 0;
            PatternIncX = 1;
            PatternIncY = 1;
            SoftFillEdge = false;
            Spacing = 2;
            SpacingMax = 10;
            Opacity = 1;

            ShapeLettersType = "None";

            LockAtEnd = false;
            LockAtStart = false;

            MonogramText = "";

            CurveCloseness = 1;

            FeatherInside = 0;
            FeatherOutside = 0;
            FeatherEdgeType = "Scale";

            EvenSpacing = false;
            SatinManual = false;
            SatinEditType = "Curve";
            SatinSpacing = 4;
            SatinWidthInside = 10;
            SatinWidthOutside = 10;

            AddStitchesToLines = false;
            AppliqueStep = "TopStitches";              

            Closed = false;
            StichLength = 30;
            PatternScaleY = 1;
            PatternScaleYEnd = 1;

            // All four applique step flags default to true, while IsApplique itself is left as it
            // was.
            UsePlacementLine = true;
            UseCuttingLine = true;
            UseTackdown = true;
            UseTopStitch = true;

            EmbossStitchEdges = true;
            EmbossStitchLength = 5;
            EmbossWidth = 1;

            DrawConnectionPaths = true;

            MotifAuto = false;

            NumberOfLinesInLineColumn = 2;
            StringArtType = "Progressive";
            SatinShape = "Satin";

            DisableCornerShortStitching = false;

            EdgePatternLengthScale = 1;

            RunningStitchLength = 15;
            AspectRatio = 1;
            MultipleMotifs = false;
            LockType = "BackAndForth2Times";
            StartEndPoint = "Opposite";

            UnderlayType = "None";
            UnderlayOffset = 4;
            UnderlaySpacing = 20;

            GroupApplique = false;
        }
        /// <summary>
        /// Copies most style settings from Graphic onto this object while giving it the supplied
        /// color; Graphic must not be null, since its fields are read directly. The first group
        /// still takes fixed defaults rather than Graphic's values: PatternAuto, Taper, the Prog
        /// values, FillState, EditFillOrder, EditJumpStitches and TypeOfStichLine.
        /// </summary>
        public void SetToDefaults(GraphicOject Graphic, int MyColorNumber, Color MyColor)
        {
            ColorNumber = MyColorNumber;
            Color = MyColor;
            PatternAuto = true;
            Taper = "None";

            ProgWidth = 100;
            ProgHeight = 100;
            ProgOffset = 0;
            ProgRandom = false;

            FillState = "Auto";

            EditFillOrder = "Auto";
            EditJumpStitches = "Auto";

            TypeOfStichLine = "Single";
            CutLineLength = Graphic.CutLineLength;
            CutterSpacing = Graphic.CutterSpacing;
            GroupColors = Graphic.GroupColors;
            NumberOfCutters = Graphic.NumberOfCutters;
            TabSize = Graphic.TabSize;

            Angle = Graphic.Angle;
            FillOffsetX = Graphic.FillOffsetX;
            FillOffsetY = Graphic.FillOffsetY;
            PatternIncX = Graphic.PatternIncX;
            PatternIncY = Graphic.PatternIncY;
            SoftFillEdge = Graphic.SoftFillEdge;
            Spacing = Graphic.Spacing;
            SpacingMax = Graphic.SpacingMax;
            Opacity = Graphic.Opacity;

            ShapeLettersType = Graphic.ShapeLettersType;

            LockAtEnd = Graphic.LockAtEnd;
            LockAtStart = Graphic.LockAtStart;

            MonogramText = Graphic.MonogramText;

            CurveCloseness = Graphic.CurveCloseness;

            FeatherInside = Graphic.FeatherInside;
            FeatherOutside = Graphic.FeatherOutside;
            FeatherEdgeType = Graphic.FeatherEdgeType;

            // Unlike the two-argument overload, this one leaves EvenSpacing, PatternScaleY,
            // PatternScaleYEnd, NumberOfLinesInLineColumn, StringArtType, SatinShape and several
            // others unchanged, so they keep whatever this object already held.
            SatinManual = Graphic.SatinManual;
            SatinEditType = Graphic.SatinEditType;
            SatinSpacing = Graphic.SatinSpacing;
            SatinWidthInside = Graphic.SatinWidthInside;
            SatinWidthOutside = Graphic.SatinWidthOutside;

            AddStitchesToLines = Graphic.AddStitchesToLines;
            AppliqueStep = Graphic.AppliqueStep;

            Closed = Graphic.Closed;
            StichLength = Graphic.StichLength;

            UsePlacementLine = Graphic.UsePlacementLine;
            UseCuttingLine = Graphic.UseCuttingLine;
            UseTackdown = Graphic.UseTackdown;
            UseTopStitch = Graphic.UseTopStitch;

            EmbossStitchEdges = Graphic.EmbossStitchEdges;
            EmbossStitchLength = Graphic.EmbossStitchLength;
            EmbossWidth = Graphic.EmbossWidth;

            DrawConnectionPaths = Graphic.DrawConnectionPaths;

            MotifAuto = Graphic.MotifAuto;
            AlternateColumns = Graphic.AlternateColumns;
            Gap = Graphic.Gap;
            MotifOffsetY = Graphic.MotifOffsetY;
            FlipStitchPattern=Graphic.FlipStitchPattern;
            MultipleMotifs = Graphic.MultipleMotifs;
            LockType = Graphic.LockType;
            // Filename is copied too, so both graphics end up with the same file name string.
            Filename = Graphic.Filename;

            NumberOfSplits = Graphic.NumberOfSplits;
            NumberOfSplitsOffset  = Graphic.NumberOfSplitsOffset;
            AddTrimAndStop = Graphic.AddTrimAndStop;

            StartEndPoint = Graphic.StartEndPoint;

            UnderlayType = Graphic.UnderlayType;
            UnderlayOffset  = Graphic.UnderlayOffset;
            UnderlaySpacing  = Graphic.UnderlaySpacing;

            GroupApplique = Graphic.GroupApplique;
        }
    }

    ////This class is solely used to inialize these varaibles for new graphics
    public class SetHoopSettingsForNewGraphic
    {
        /// <summary>
        /// Writes the grid values and the stitch distance guide marker from the given settings into
        /// the static HoopSettingsForNewGraphic. The effect is global: every GraphicOject
        /// constructed afterwards starts with these values until this runs again. The constructed
        /// instance itself holds nothing.
        /// </summary>
        public SetHoopSettingsForNewGraphic(ApplicationSettings MyApplicationSettings)
        {
            HoopSettingsForNewGraphic.Width = MyApplicationSettings.Grid.Width;
            HoopSettingsForNewGraphic.Height = MyApplicationSettings.Grid.Height;
            HoopSettingsForNewGraphic.MajorDivision = MyApplicationSettings.Grid.MajorDivision;
            HoopSettingsForNewGraphic.MinorDivision = MyApplicationSettings.Grid.MinorDivision;
            HoopSettingsForNewGraphic.SnapDistance = MyApplicationSettings.Grid.SnapDistance;
            HoopSettingsForNewGraphic.Units = MyApplicationSettings.Grid.Units;
            HoopSettingsForNewGraphic.StitchDistanceGuideMarker = MyApplicationSettings.Defaults.StitchDistanceGuideMarker;
        }
    }

    /// <summary>
    /// Process-wide storage read by the GraphicOject constructor; the fields stay at 0 until
    /// SetHoopSettingsForNewGraphic assigns them.
    /// </summary>
    static class HoopSettingsForNewGraphic  //These varaibles are inialized in the SetHoopSettingsForNewGraphic class
    {
        public static float Width;
        public static float Height;
        public static float MajorDivision;
        public static float MinorDivision;
        public static float SnapDistance;
        public static int Units;
        public static int StitchDistanceGuideMarker;
    }

    [Serializable()]
    public class NodeSnapsClass
    {
        public string Type;
        public List<int> NodeList = new List<int>();
        public List<string> EqListX = new List<string>();
        public List<string> EqListY = new List<string>();

        /// <summary>
        /// Recreates the three lists the field initializers already made and sets Type to an empty
        /// string, so no field is left null.
        /// </summary>
        public NodeSnapsClass()
        {
            Type = "";
            NodeList = new List<int>();
            EqListX = new List<string>();
            EqListY = new List<string>();
        }

        /// <summary>
        /// Stores the caller's list itself, not a copy, so later changes to MyNodeList show up
        /// here; EqListX and EqListY keep their empty initial lists.
        /// </summary>
        public NodeSnapsClass(string MyType, List<int> MyNodeList)
        {
            Type = MyType;
            NodeList = MyNodeList;
        }

        /// <summary>
        /// All three lists are kept by reference, and passing null for any of them leaves that
        /// field null.
        /// </summary>
        public NodeSnapsClass(string MyType, List<int> MyNodeList, List<string> MyEqListX, List<string> MyEqListY)
        {
            Type = MyType;
            NodeList = MyNodeList;
            EqListX = MyEqListX;
            EqListY = MyEqListY;
        }
    }

    [Serializable()]
    public class MultiHoopClass
    {
        public bool IsStitched;
        public float XStart;
        public float YStart;
        public float XWidth;
        public float YHeight;
        ////Listed below are the actual member variables that define the next hoop settings
        public float Height;
        public float Width;
        public float MajorDivision;
        public float MinorDivision;
        public float SnapDistance;
        public float StitchDistanceGuideMarker;
        public int Units;
        /// <summary>
        /// Parameters follow field order, with Height before Width; all the dimension arguments are
        /// floats, so swapping two of them at a call site still compiles.
        /// </summary>
        public MultiHoopClass (bool MyIsStitched, float MyXStart, float MyYStart, float MyXWidth, float MyYHeight, float MyHeight, float MyWidth, float MyMajorDivision, float MyMinorDivision, float MySnapDistance, float MyStitchDistanceGuideMarker, int MyUnits)
        {
            IsStitched = MyIsStitched;
            XStart = MyXStart;
            YStart = MyYStart;
            XWidth = MyXWidth;
            YHeight = MyYHeight;
            Height = MyHeight;
            Width = MyWidth;
            MajorDivision = MyMajorDivision;
            MinorDivision = MyMinorDivision;
            SnapDistance = MySnapDistance;
            StitchDistanceGuideMarker  = MyStitchDistanceGuideMarker;
            Units = MyUnits;
        }
        /// <summary>
        /// Leaves every numeric field at 0 and only sets IsStitched to true; the GraphicOject
        /// constructor then fills in the grid values itself.
        /// </summary>
        public MultiHoopClass() // empty constructor
        {
            IsStitched = true;
        }
    }

    /// <summary>
    /// Holds one motif's pattern settings under the same names as the matching GraphicOject fields;
    /// each entry in MultipleMotifsList carries its own copy of these values.
    /// </summary>
    [Serializable()]
    public class MultipleMotifClass
    {
        public string StitchPatternFilename;
        public float Gap;
        public float MotifOffsetY;
        public bool PatternAuto;
        public int PatternCount;
        public float PatternOffset;
        public float PatternScale;
        public float PatternScaleXEnd;
        public float PatternScaleY;
        public float PatternScaleYEnd;
        public bool FlipStitchPattern;

        /// <summary>
        /// PatternScaleXEnd comes between PatternScale and PatternScaleY in the parameter list, and
        /// all the scale arguments are floats, so a misplaced argument still compiles.
        /// </summary>
        public MultipleMotifClass (string MyStitchPatternFilename, float MyGap, float MyMotifOffsetY, bool MyPatternAuto, int MyPatternCount, float MyPatternOffset, float MyPatternScale, float MyPatternScaleXEnd, float MyPatternScaleY, float MyPatternScaleYEnd, bool MyFlipStitchPattern)
        {
            StitchPatternFilename = MyStitchPatternFilename;

            Gap = MyGap;
            MotifOffsetY = MyMotifOffsetY;
            PatternAuto = MyPatternAuto;
            PatternCount = MyPatternCount;
            PatternOffset = MyPatternOffset;
            PatternScale = MyPatternScale;
            PatternScaleXEnd = MyPatternScaleXEnd;
            PatternScaleY = MyPatternScaleY;
            PatternScaleYEnd = MyPatternScaleYEnd;
            FlipStitchPattern = MyFlipStitchPattern;
        }
    }
    /// <summary>
    /// GraphicOject keeps these in StitchLineInfo, which is marked NonSerialized, so they are not
    /// saved with a graphic even though this class is serializable.
    /// </summary>
    [Serializable()]
    public class StitchPointProperties
    {
        public int SectionID;
        public int StitchType;
        public bool IsMiddle;
        public bool IsStart;
        public bool IsEnd;
        public int AppliqueStep;
        public int ColorNumber;
        public string Comments;
        /// <summary>
        /// Comments is optional and defaults to an empty string when it is omitted.
        /// </summary>
        public StitchPointProperties(int MySectionID, int MyStitchType, bool MyIsMiddle, bool MyIsStart, bool MyIsEnd, int MyAppliqueStep, int MyColorNumber, string MyComments = "")
        {
            SectionID = MySectionID;
            StitchType = MyStitchType;
            IsMiddle = MyIsMiddle;
            IsStart = MyIsStart;
            IsEnd = MyIsEnd;
            AppliqueStep = MyAppliqueStep;
            ColorNumber = MyColorNumber;
            Comments = MyComments;
        }
    }

    [Serializable()]
    public class SectionOrderingClass
    {
        public int SectionID;
        public bool IsBackwards;
        public bool ShowSection;
        public bool IsStartStopReversed;
        /// <summary>
        /// Leaves SectionID at 0 and all three flags false.
        /// </summary>
        public SectionOrderingClass()
        {
        }
        /// <summary>
        /// Converts each integer flag to bool: 0 gives false, and any other value, such as 1, 2 or
        /// -1, gives true.
        /// </summary>
        public SectionOrderingClass(int MySectionID, int MyIsBackwards, int MyShowSection, int MyIsStartStopReversed)
        {
            SectionID = MySectionID;
            if (MyIsBackwards == 0)
                IsBackwards = false;
            else
                IsBackwards = true;

            if (MyShowSection == 0)
                ShowSection = false;
            else
                ShowSection = true;

            if (MyIsStartStopReversed == 0)
                IsStartStopReversed = false;
            else
                IsStartStopReversed = true;
        }
    }
}
