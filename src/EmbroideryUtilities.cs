/*
 * Defines the serializable settings the application keeps between sessions. Small value-type
 * groups cover the grid, linear and circular patterns, nudging and the right-click menu. A large
 * ProgramDefaults struct holds display and tool options, and the ApplicationSettings class holds
 * one of each group plus image lists, recent files, colors and printer page settings. Because the
 * groups are structs, reading or assigning ApplicationSettings.Grid or a CustomGrid field copies
 * every value rather than sharing it. Every type carries [Serializable] so the whole
 * ApplicationSettings graph can go through a binary formatter, which needs each nested field type
 * to be serializable as well.
 */
using System;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Collections.Generic;
using System.Drawing.Imaging;

namespace QuadaFen
{
    /// <summary>
    /// Grid and hoop dimensions; SetHoopSettingsForNewGraphic copies these six fields, together
    /// with ProgramDefaults.StitchDistanceGuideMarker, into the statics that each new GraphicOject
    /// uses for its first hoop entry.
    /// </summary>
    [Serializable()]
    public struct GridSettings
    {
        public float Width;
        public float Height;
        public float MajorDivision;
        public float MinorDivision;
        public float SnapDistance;
        public int Units;
    }

    [Serializable()]
    public struct LinearPatternSettings
    {
        public int Direction1Number;
        public float Direction1Spacing;
        public float Direction1Angle;
        public int Direction2Number;
        public float Direction2Spacing;
        public float Direction2Angle;
    }

    [Serializable()]
    public struct CircularPatternSettings
    {
        public float Radius;
        public float StartAngle;
        public float X;
        public float Y;
        public int Number;
        public float TotalAngle;
        public float AngleBetween;
        public int ArcOrCenter;
        /// <summary>
        /// The nested enum's members take the values 0 for Arc and 1 for Center, while ArcOrCenter
        /// above is a plain int, so any conversion between the two is left to the code that reads
        /// them.
        /// </summary>
        public enum ArcCenterSelection { Arc, Center }
    }

    [Serializable()]
    public struct MoveByDimensionSettings
    {
        public float NudgeX;
        public float NudgeY;
    }

    [Serializable()]
    public struct RightMenuOptions
    {
        public int MenuSelected;
        public int ParentCurve;
        public int ChildCurve;
        public bool IsChildSelected;
        public int CurveHandle;
    }

    /// <summary>
    /// The fields have no initializers, so default(ProgramDefaults) holds zeros, false, null
    /// strings, a null Font and an empty Color until something assigns them.
    /// </summary>
    [Serializable()]
    public struct ProgramDefaults
    {
        public float ObjectScale;
        public float RotationAngle;
        public bool ShowStitchLine;
        public bool ShowStitchLinePoints;
        public bool ShowPathPoints;
        public bool ShowAllCurveHandles;
        public bool ShowConstructionLines;
        public bool ShowGridLines;
        public bool ShowStitchStartStop;
        public bool ShowHandleIDs;
        public float CurveOffset;
        public bool ShowJumpLines;
        public float Offset;
        public float AddEndPointsPercentage;
        public int SimulationSpeed;
        public int SimulationStart;
        public int SimulationEnd;
        public string CurrentDirectory;
        public int StitchDistanceGuideMarker;
        public bool ShowStitchGuideMarker;
        public Font MyFont;
        public float FontScale;
        public float FontResolution;
        public string FontText;
        public int Splitter1Distace;
        public int Splitter2Distace;
        public int TextSpaceIncrement;
        public bool SnapOn;
        public int InsideOutSideBothOffset;
        public bool Ruler;
        public bool ShowQuickEditBox;
        public bool ShowQuickEditBoxAllSelected;
        public bool ShowGraphicIDs;
        public bool ControlPointTangents;
        public float NumberOfPoints;
        public float InnerDiameterRatio;
        public float WidthScale;
        public int EndpointControlPointSelection;
        public float ObjectSecondaryPointScale;
        public int ToolIconSize;
        public int TraceImageScale;
        public int Threshold;
        public int EmbroideryType;
        public int KnotFrequency;
        public Color SearchColor;
        public float RenderImageScale;
        public int RenderLineSpacing;
        public int RenderImageMinStichSize;
        public int RenderImageSatinSpacing;
        public int RenderLineAngle;
        public int RenderFeatureAngle;
        public float RenderFeatureScale;
        public int AddEndPointsNumber;
        public float ObjectYScale;
        public string SaveFileOptions;
        public string UserMenuItems;
        public string ToolbarConfig;
        public bool ShowFillPathHandles;
        public bool ShowStitchDistanceIndicator;
        public string UserRightMenuItems;
    }

    /// <summary>
    /// Only Guides and RecentFiles start as empty lists; the image lists, the name lists and
    /// SectionColors are null on a new instance until they are assigned.
    /// </summary>
    [Serializable()]
    public class ApplicationSettings
    {
        public GridSettings Grid;
        public LinearPatternSettings LinearPattern;
        public CircularPatternSettings CircularPattern;
        public MoveByDimensionSettings MoveByDimension;
        public ProgramDefaults Defaults;
        public List<PointF> Guides = new List<PointF>();
        public List<string> RecentFiles = new List<string>();
        public List<Image> FillPatternImage;
        public List<string> FillPatternImageName;
        public List<Image> StitchPatternImage;
        public List<string> StitchPatternImageName;
        public List<Image> LetteringImage;
        public List<string> LetteringImageName;
        public float CalibrationValue;
        public Color CanvasColor;
        public int ThreeDShadowColor;
        /// <summary>
        /// PageSettings is a reference type, unlike the grid structs, so assigning it shares one
        /// object instead of copying its values.
        /// </summary>
        public System.Drawing.Printing.PageSettings PrinterPageSettings;
        /// <summary>
        /// Three spare GridSettings slots; assigning one of them to Grid, or Grid to one of them,
        /// copies all six fields.
        /// </summary>
        public GridSettings CustomGrid1;
        public GridSettings CustomGrid2;
        public GridSettings CustomGrid3;
        public List<Image> EdgePatternImage;
        public List<string> EdgePatternImageName;
        public List<Color> SectionColors;
    }
}
