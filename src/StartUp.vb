Imports QuadaFen
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports Microsoft.Win32

Namespace QuadaFen
''' <summary>
''' Module-level fields are shared program-wide state. AppSettings and DefaultFileGraphicObject are
''' loaded at startup by Main and written back by EndProgram.
''' </summary>
Module StartUp

    ''' <summary>
    ''' Per-machine working folder. It holds the settings file, the default graphic and the
    ''' FillPatterns, Lettering and StitchPatterns subfolders that SetUpSpecialFolders fills.
    ''' </summary>
    Public CommonApplicationDataFolderLocation As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Zalvito\QuadaFen\Defaults"
    ''' <summary>
    ''' Install folder. It is the fallback source for the settings file and default graphic, and the
    ''' source of the bundled pattern files copied at startup.
    ''' </summary>
    Public ApplicationDirectoryPath As String = My.Application.Info.DirectoryPath
    Public DefaultsFileName As String = "SettingsV2.hsd"

    ''' <summary>
    ''' GetDefaultsData replaces this instance wholesale when deserialization succeeds. Any
    ''' reference taken to the old instance before that keeps pointing at the discarded object.
    ''' </summary>
    Public AppSettings As New ApplicationSettings
    Public MyNewCurrentDocument As MyDocument
    ''' <summary>
    ''' Starts as an empty list. It stays empty if neither the common-data copy nor the install copy
    ''' of DefaultGraphic.stich can be read.
    ''' </summary>
    Public DefaultFileGraphicObject As New List(Of GraphicOject)

    ''' <summary>
    ''' Must already refer to the main form before Main runs. GetDefaultsData reads and writes its
    ''' controls outside any Try.
    ''' </summary>
    Public MyTopForm As TopForm
    Public MyWelcomeScreen As WelcomeScreen

    ''' <summary>
    ''' The registry subs take parameters with these same names, which shadow these fields inside
    ''' them. They only touch these fields if a caller passes them in.
    ''' </summary>
    Public EmailAddress As String
    Public LicenseKey As String

    ''' <summary>
    ''' Settings are loaded before the default graphic and the pattern folders. Loading settings
    ''' also pushes the saved values into the form's menus and applies the hoop settings for new
    ''' graphics.
    ''' </summary>
    Sub Main()
        Misc.BuildColorTable()
        JEFOutput.BuildJefColorTable()
        GetDefaultsData(CommonApplicationDataFolderLocation + "\" + DefaultsFileName)
        GetDefaultsFile(CommonApplicationDataFolderLocation + "\" + "DefaultGraphic.stich")
        SetUpSpecialFolders()
        MyTopForm.FillColorPalette()
    End Sub

    ''' <summary>Guards the grid settings against zero and hands the hoop to objects made from now on.</summary>
    Sub SetHoopSettingsForNewGraphics()
        ' The CanvasControl exists only long enough to run its zero check on the shared settings.
        ' End Using disposes it immediately.
        Using Guard As New CanvasControl
            Guard.MakeSureAppSettingsAreNotZero()
        End Using
        ' The constructor receives the shared AppSettings. Nothing else in this method uses the
        ' instance afterwards.
        Dim HoopDefaults As New SetHoopSettingsForNewGraphic(AppSettings)
    End Sub

    Sub EndProgram()
        ' FileStream with FileMode.Create does not create missing folders, so the folder is
        ' ensured first. Without it, both saves would fail into their message boxes.
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation)
        ' SaveDefaultsData reads the form's controls, so this must run while MyTopForm and its
        ' controls still exist.
        SaveDefaultsData(CommonApplicationDataFolderLocation + "\" + DefaultsFileName)
        SaveDefaultsFile(CommonApplicationDataFolderLocation + "\" + "DefaultGraphic.stich")
    End Sub

    Sub SetUpSpecialFolders()

        ' CreateDirectory does nothing for folders that already exist, so calling this on every
        ' start is harmless.
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation)

        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation + "\FillPatterns")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation + "\Lettering")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation + "\StitchPatterns")

        ' GetFiles throws if the install folder lacks a FillPatterns, Lettering or StitchPatterns
        ' subfolder. Nothing here catches it, so the exception propagates out of Main.
        Dim AllFiles As System.IO.FileInfo() = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath + "\FillPatterns").GetFiles("*.filpat")
        Dim Counter As Integer = 0
        Do While Counter < AllFiles.Count
            ' The overwrite flag True means a bundled file replaces any same-named file in the
            ' working folder on every start. Working files with other names are left alone.
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath + "\FillPatterns\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, CommonApplicationDataFolderLocation + "\FillPatterns\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, True)
            Counter = Counter + 1
        Loop

        ' Both .filpat and .filgrd files from the install FillPatterns folder end up in the same
        ' working FillPatterns folder.
        AllFiles = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath + "\FillPatterns").GetFiles("*.filgrd")
        Counter = 0
        Do While Counter < AllFiles.Count
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath + "\FillPatterns\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, CommonApplicationDataFolderLocation + "\FillPatterns\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, True)
            Counter = Counter + 1
        Loop

        AllFiles = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath + "\Lettering").GetFiles("*.ewlet")
        Counter = 0
        Do While Counter < AllFiles.Count
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath + "\Lettering\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, CommonApplicationDataFolderLocation + "\Lettering\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, True)
            Counter = Counter + 1
        Loop

        AllFiles = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath + "\StitchPatterns").GetFiles("*.stipat")
        Counter = 0
        Do While Counter < AllFiles.Count
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath + "\StitchPatterns\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, CommonApplicationDataFolderLocation + "\StitchPatterns\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, True)
            Counter = Counter + 1
        Loop

    End Sub

    ''' <summary>
    ''' Unlike SetUpSpecialFolders, the source here is one flat folder. Files are sorted into
    ''' subfolders by extension: .filpat to FillPatterns, .ewlet to Lettering, .stipat to
    ''' StitchPatterns. Files with other extensions, .filgrd included, are not copied.
    ''' </summary>
    Sub CopyFillLetteringStitchPatternsToCommonApplicationDataFolderLocation(ByVal FilesToInstallDirectoryPath As String)

        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation)

        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation + "\FillPatterns")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation + "\Lettering")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation + "\StitchPatterns")

        Dim AllFiles As System.IO.FileInfo() = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.filpat")
        Dim Counter As Integer = 0
        Do While Counter < AllFiles.Count
            ' Existing files of the same name in the target subfolder are overwritten.
            My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath + "\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, CommonApplicationDataFolderLocation + "\FillPatterns\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, True)
            Counter = Counter + 1
        Loop

        AllFiles = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.ewlet")
        Counter = 0
        Do While Counter < AllFiles.Count
            My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath + "\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, CommonApplicationDataFolderLocation + "\Lettering\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, True)
            Counter = Counter + 1
        Loop

        AllFiles = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.stipat")
        Counter = 0
        Do While Counter < AllFiles.Count
            My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath + "\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, CommonApplicationDataFolderLocation + "\StitchPatterns\" + DirectCast(AllFiles(Counter), System.IO.FileInfo).Name, True)
            Counter = Counter + 1
        Loop

    End Sub

    ''' <summary>
    ''' Copies the current form state into AppSettings.Defaults, then serializes the whole
    ''' AppSettings object, including its image and name lists. FileMode.Create truncates any
    ''' existing file.
    ''' </summary>
    Sub SaveDefaultsData(ByVal FileName As String)

        Try

            Dim Bin As New BinaryFormatter()
            Dim FS As New FileStream(FileName, FileMode.Create, FileAccess.Write)

            ' Val parses only a leading numeric prefix with a period as decimal point. For
            ' example, "12.5abc" gives 12.5 and an empty box gives 0.
            AppSettings.Defaults.ObjectScale = Val(MyTopForm.ScaleThisAmountTextBox.Text)
            AppSettings.Defaults.RotationAngle = Val(MyTopForm.RotateAngleTextBox.Text)
            AppSettings.Defaults.ShowStitchLine = MyTopForm.StichLinesMenu.Checked
            AppSettings.Defaults.ShowStitchLinePoints = MyTopForm.StichPointsMenu.Checked
            AppSettings.Defaults.ShowPathPoints = MyTopForm.PathPointsMenu.Checked
            AppSettings.Defaults.ShowAllCurveHandles = MyTopForm.CurveHandlesMenu.Checked
            AppSettings.Defaults.ShowConstructionLines = MyTopForm.ConstructionLinesMenu.Checked
            AppSettings.Defaults.ShowGridLines = MyTopForm.GridLinesMenu.Checked
            AppSettings.Defaults.ShowStitchStartStop = MyTopForm.StitchStartStopMenu.Checked
            AppSettings.Defaults.ShowHandleIDs = MyTopForm.HandleIDsMenu.Checked
            AppSettings.Defaults.ShowJumpLines = MyTopForm.JumpStichesMenu.Checked
            ' The percentage uses the same Val parsing, so non-numeric text is saved as 0.
            AppSettings.Defaults.AddEndPointsPercentage = Val(MyTopForm.SplitCurvePercentageText.Text)
            AppSettings.Defaults.ShowStitchGuideMarker = MyTopForm.StitchDistanceGuideMarkerMenu.Checked
            AppSettings.Defaults.SnapOn = MyTopForm.SnapToHoopMenu.Checked
            AppSettings.Defaults.Ruler = MyTopForm.RulerMenu.Checked
            AppSettings.Defaults.ShowQuickEditBox = MyTopForm.QuickEditBoxMenu.Checked
            AppSettings.Defaults.ShowGraphicIDs = MyTopForm.GraphicIDsMenu.Checked
            AppSettings.Defaults.ControlPointTangents = MyTopForm.ControlPointTangentsMenu.Checked

            ' Any failure, such as a missing folder or denied access, lands in the Catch. The user
            ' sees a message and the program carries on.
            Bin.Serialize(FS, AppSettings)
            FS.Close()

        Catch InputErr As Exception

            MsgBox(InputErr.Message)

        End Try

    End Sub

    Sub SaveDefaultsFile(ByVal FileName As String)

        Try

            Dim Bin As New BinaryFormatter()
            Dim FS As New FileStream(FileName, FileMode.Create, FileAccess.Write)

            ' The list is written as a single object graph, so the matching load must assign the
            ' result back to a List(Of GraphicOject).
            Bin.Serialize(FS, DefaultFileGraphicObject)

            FS.Close()

        Catch InputErr As Exception

            MsgBox(InputErr.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Stores the two values as strings under HKEY_CURRENT_USER. A VersionIsTrialReleasedUpgrade of
    ''' 0 selects the subkey ending in T and any other value the one ending in R, so each kind of
    ''' build keeps its own pair.
    ''' </summary>
    Sub WriteRegistryKey(ByVal EmailAddress As String, ByVal LicenseKey As String)

        Dim regKey As RegistryKey
        Dim RegistrationKeySubKey As String

        If VersionIsTrialReleasedUpgrade = 0 Then
            RegistrationKeySubKey = "SOFTWARE\\ZalviTo\\QuadaFen\\" + "T"
        Else
            RegistrationKeySubKey = "SOFTWARE\\ZalviTo\\QuadaFen\\" + "R"
        End If

        ' Opened writable. If the key is absent it is created, so the write does not depend on an
        ' earlier run.
        regKey = Registry.CurrentUser.OpenSubKey(RegistrationKeySubKey, True)

        If regKey Is Nothing Then
            regKey = Registry.CurrentUser.CreateSubKey(RegistrationKeySubKey)
        End If

        ' Only if both open and create returned Nothing are the values not written, and that
        ' happens silently.
        If Not regKey Is Nothing Then
            regKey.SetValue("EmailAddress", EmailAddress)
            regKey.SetValue("LicenseKey", LicenseKey)
            regKey.Close()
        End If

    End Sub

    ''' <summary>
    ''' Fills the caller's variables through ByRef. Missing values come back as empty strings. If
    ''' the key cannot be opened or created, the caller's variables keep what they held.
    ''' </summary>
    Sub ReadRegistryKey(ByRef EmailAddress As String, ByRef LicenseKey As String)

        Dim regKey As RegistryKey
        Dim RegistrationKeySubKey As String

        If VersionIsTrialReleasedUpgrade = 0 Then
            RegistrationKeySubKey = "SOFTWARE\\ZalviTo\\QuadaFen\\" + "T"
        Else
            RegistrationKeySubKey = "SOFTWARE\\ZalviTo\\QuadaFen\\" + "R"
        End If

        ' Even a read creates the subkey when it is absent, so after the first call the key
        ' exists, empty.
        regKey = Registry.CurrentUser.OpenSubKey(RegistrationKeySubKey, True)

        If regKey Is Nothing Then
            regKey = Registry.CurrentUser.CreateSubKey(RegistrationKeySubKey)
        End If

        If Not regKey Is Nothing Then
            EmailAddress = regKey.GetValue("EmailAddress", "")
            LicenseKey = regKey.GetValue("LicenseKey", "")
            regKey.Close()
        End If

    End Sub

    ''' <summary>
    ''' Tries the working-folder settings file first and falls back to the install copy on any
    ''' exception. It then repairs fields that older or default settings leave empty, pushes the
    ''' values into the form, and applies hoop settings. Every step after the Try runs whichever
    ''' source supplied AppSettings.
    ''' </summary>
    Sub GetDefaultsData(ByVal FileName As String)

        Try

            ' The StoredTypesBinder is consulted to resolve the types recorded in the file during
            ' deserialization.
            Dim Bin As New BinaryFormatter With {.Binder = New StoredTypesBinder}
            Dim FS As New FileStream(FileName, FileMode.Open, FileAccess.Read)
            AppSettings = Bin.Deserialize(FS)
            FS.Close()

        Catch e As Exception

            ' If the install copy is also unreadable for a reason other than a missing file,
            ' AppSettings keeps its current instance and the code below still runs on it.
            GetDefaultsDataFromApplicationDirectory()

        End Try

        ' Lists absent from a stored settings object deserialize as Nothing. They are replaced
        ' with empty lists so later code can add to them without a null check.
        If IsNothing(AppSettings.FillPatternImage) Then
            AppSettings.FillPatternImage = New List(Of System.Drawing.Image)
        End If
        If IsNothing(AppSettings.FillPatternImageName) Then
            AppSettings.FillPatternImageName = New List(Of String)
        End If

        If IsNothing(AppSettings.StitchPatternImage) Then
            AppSettings.StitchPatternImage = New List(Of System.Drawing.Image)
        End If
        If IsNothing(AppSettings.StitchPatternImageName) Then
            AppSettings.StitchPatternImageName = New List(Of String)
        End If

        If IsNothing(AppSettings.LetteringImage) Then
            AppSettings.LetteringImage = New List(Of System.Drawing.Image)
        End If
        If IsNothing(AppSettings.LetteringImageName) Then
            AppSettings.LetteringImageName = New List(Of String)
        End If

        MyTopForm.ScaleThisAmountTextBox.Text = AppSettings.Defaults.ObjectScale
        MyTopForm.RotateAngleTextBox.Text = AppSettings.Defaults.RotationAngle
        MyTopForm.StichLinesMenu.Checked = AppSettings.Defaults.ShowStitchLine
        ' Runs after StichLinesMenu is set so the dependent menu reflects the loaded value. The
        ' same order holds for the stitch-marker and snap updates further down.
        MyTopForm.UpdateShowHideStitchesMenu()
        MyTopForm.StichPointsMenu.Checked = AppSettings.Defaults.ShowStitchLinePoints
        MyTopForm.PathPointsMenu.Checked = AppSettings.Defaults.ShowPathPoints
        MyTopForm.CurveHandlesMenu.Checked = AppSettings.Defaults.ShowAllCurveHandles
        MyTopForm.ConstructionLinesMenu.Checked = AppSettings.Defaults.ShowConstructionLines
        MyTopForm.GridLinesMenu.Checked = AppSettings.Defaults.ShowGridLines
        MyTopForm.StitchStartStopMenu.Checked = AppSettings.Defaults.ShowStitchStartStop
        MyTopForm.HandleIDsMenu.Checked = AppSettings.Defaults.ShowHandleIDs
        MyTopForm.JumpStichesMenu.Checked = AppSettings.Defaults.ShowJumpLines
        MyTopForm.SplitCurvePercentageText.Text = AppSettings.Defaults.AddEndPointsPercentage
        MyTopForm.StitchDistanceGuideMarkerMenu.Checked = AppSettings.Defaults.ShowStitchGuideMarker
        MyTopForm.UpdateStitchMarkerQuickMenu()
        ' Zero means the value was never stored. For example, a file lacking the splitter
        ' distances opens with 900 and 200.
        If AppSettings.Defaults.Splitter1Distace = 0 Then
            AppSettings.Defaults.Splitter1Distace = 900
        End If
        If AppSettings.Defaults.Splitter2Distace = 0 Then
            AppSettings.Defaults.Splitter2Distace = 200
        End If
        ' An alpha of 0 (fully transparent, or an unset Color) is treated as missing and becomes
        ' white.
        If AppSettings.CanvasColor.A = 0 Then
            AppSettings.CanvasColor = Color.White
        End If
        If AppSettings.ThreeDShadowColor = 0 Then
            AppSettings.ThreeDShadowColor = 20
        End If

        MyTopForm.SnapToHoopMenu.Checked = AppSettings.Defaults.SnapOn
        MyTopForm.UpdateSnapMenu()

        MyTopForm.RulerMenu.Checked = AppSettings.Defaults.Ruler
        MyTopForm.QuickEditBoxMenu.Checked = AppSettings.Defaults.ShowQuickEditBox
        ' One stored flag drives both the normal and the tablet quick-edit menu items.
        MyTopForm.QuickEditBoxTabletMenu.Checked = AppSettings.Defaults.ShowQuickEditBox
        MyTopForm.GraphicIDsMenu.Checked = AppSettings.Defaults.ShowGraphicIDs
        MyTopForm.ControlPointTangentsMenu.Checked = AppSettings.Defaults.ControlPointTangents

        ' A stored 0 becomes 254. Any non-zero stored value is kept as it is.
        If AppSettings.CalibrationValue = 0 Then
            AppSettings.CalibrationValue = 254
        End If
        ' Runs after CalibrationValue is fixed, so the zero guard and the hoop hand-off see the
        ' repaired settings.
        SetHoopSettingsForNewGraphics()

        If EngineeringMode = True Then
            ' Engineering mode opens a fresh document at startup. Its current state is recorded in
            ' the undo buffer and its status set to Saved, and then the engineering stitch-line
            ' settings are copied in.
            MyTopForm.CreateNewDocument()
            MyNewCurrentDocument.MyCanvasControl.UpdateUndoBuffer()
            MyNewCurrentDocument.DocumentStatus = "Saved"
            MyTypeOfStichLines = CopyClasses.CopyClass(MyTypeOfStichLinesEngineeringMode)
            MyTopForm.EngineeringModeMenu.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' The extra Boolean only selects this overload, which makes no further fallback. The chain
    ''' therefore stops after the install copy.
    ''' </summary>
    Sub GetDefaultsData(ByVal FileName As String, ByVal SecondAttempt As Boolean)

        Try

            Dim Bin As New BinaryFormatter With {.Binder = New StoredTypesBinder}
            Dim FS As New FileStream(FileName, FileMode.Open, FileAccess.Read)
            AppSettings = Bin.Deserialize(FS)
            FS.Close()

        Catch e As FileNotFoundException
            ' First start: the main window's own settings become the settings file beside the program.
            SaveDefaultsData(FileName)
        Catch e As Exception

            ' Other failures, such as a corrupt file or a type the binder rejects, only show a
            ' message and leave AppSettings unchanged.
            MsgBox(e.Message)

        End Try

    End Sub

    Sub GetDefaultsDataFromApplicationDirectory()

        GetDefaultsData(ApplicationDirectoryPath + "\" + DefaultsFileName, True)

    End Sub

    ''' <summary>
    ''' Loads the default graphic list from the working folder and falls back to the install copy on
    ''' any exception.
    ''' </summary>
    Sub GetDefaultsFile(ByVal FileName As String)

        Try

            Dim Bin As New BinaryFormatter With {.Binder = New StoredTypesBinder}
            Dim FS As New FileStream(FileName, FileMode.Open, FileAccess.Read)
            DefaultFileGraphicObject = Bin.Deserialize(FS)
            FS.Close()

        Catch e As Exception

            GetDefaultsFileFromApplicationDirectory()

        End Try

    End Sub

    ''' <summary>
    ''' Final attempt for the default graphic. A missing file is ignored silently, leaving the list
    ''' as it was, normally the empty list from its initializer.
    ''' </summary>
    Sub GetDefaultsFile(ByVal FileName As String, ByVal SecondAttempt As Boolean)

        Try

            Dim Bin As New BinaryFormatter With {.Binder = New StoredTypesBinder}
            Dim FS As New FileStream(FileName, FileMode.Open, FileAccess.Read)
            DefaultFileGraphicObject = Bin.Deserialize(FS)
            FS.Close()

        Catch e As FileNotFoundException
        Catch e As Exception

            MsgBox(e.Message)

        End Try

    End Sub

    ''' <summary>
    ''' Supplies the install-folder path to the non-falling-back overload.
    ''' </summary>
    Sub GetDefaultsFileFromApplicationDirectory()

        GetDefaultsFile(ApplicationDirectoryPath + "\" + "DefaultGraphic.stich", True)

    End Sub

End Module
End Namespace
