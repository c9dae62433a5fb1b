' Declares the fields of a Windows Forms form: toolbar buttons, drop-down and split buttons with
' their menu items, a text box, status-bar labels, a few public state values and a thread
' reference. Each control field is declared WithEvents, so methods with Handles clauses on these
' names stay bound to whatever instance the field holds. No field is initialised here, so each
' starts at its type's default. Option Strict Off permits late binding and implicit narrowing
' conversions.
Option Strict Off
Option Explicit On
Imports System.Threading

Namespace QuadaFen
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class TopForm
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Starts at zero, since nothing here assigns it.
    ''' </summary>
    Private m_ChildFormNumber As Integer
    ''' <summary>
    ''' Stays Nothing until assigned, so any code that disposes it must check for Nothing first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because of WithEvents, assigning a new instance to this field moves any Handles-bound
    ''' handlers from the old instance to the new one.
    ''' </summary>
    Friend WithEvents LineMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents XPosStatusBar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents YPosStatusBar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CurveMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents SelectMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents CloseUncloseMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents AddDelLinesCurvesMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AddCurveBeforeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddLineBeforeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteLineOrCurveBeforeMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MoveGraphicMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExportDSTFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A split button raises ButtonClick for its main part and DropDownItemClicked for its menu, so
    ''' each part needs its own handling.
    ''' </summary>
    Friend WithEvents ShowHideMenu As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents StichLinesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PathPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CurveHandlesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CurveOperationsMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MirrorCurveInXMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MirrorCurveInYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PointMenu As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ModifyPointsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignPointXMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignPointYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReversePointOrderMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConstructionLinesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents JoinCurvesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitCurvesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignCurvesXMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignCurvesYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rotate90Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rotate180Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rotate270Menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RotateAtThisAngleMenu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Text here is a string, so with Option Strict Off a non-numeric entry converted implicitly to
    ''' a number throws InvalidCastException at run time.
    ''' </summary>
    Friend WithEvents RotateAngleTextBox As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents RotateClickHereWhenDoneButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MirrorPointInXMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MirrorPointInYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlignCurvesXYMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GridLinesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteStichesToStichObjectMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyStichesMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TextMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents NumberOfStiches As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImageMenu As System.Windows.Forms.ToolStripButton
    Friend WithEvents StitchPatternMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GraphicMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColorsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ControlPointTangentsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabletToolbarMenu As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Public IsOverHighlightedActive As Boolean
    ''' <summary>
    ''' Defaults to 0, so 0 cannot be told apart from "never set".
    ''' </summary>
    Public LastControlChange As Integer
    Public LetterIDBeingModified As Integer
    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Public CreatingDocument As Boolean
    ''' <summary>
    ''' Nothing until a thread is created, and a finished Thread cannot be restarted, so each run
    ''' needs a new Thread object.
    ''' </summary>
    Public Play3DViewMovieThread As Thread
End Class
End Namespace
