Imports System.IO.Compression
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports EmbroideryWare
Imports Microsoft.Win32
Imports System.Drawing.Printing

Module StartUp

    Public EmailAddress As String
    Public LicenseKey As String
    ''' <summary>
    ''' Shared data root under CommonApplicationData. Every subfolder used below (FillPatterns,
    ''' Lettering, StitchPatterns, ArchivedFiles, LetteringBase) is built from this path, which is
    ''' fixed once when the module's fields are initialised.
    ''' </summary>
    Public CommonApplicationDataFolderLocation As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Zalvito" & "\EmbroideryWare" & "\Defaults"
    ''' <summary>
    ''' Folder holding the bundled copies that the load fallbacks and SetUpSpecialFolders read from.
    ''' </summary>
    Public ApplicationDirectoryPath As String = My.Application.Info.DirectoryPath
    Public MyTopForm As TopForm
    Public MyWelcomeScreen As WelcomeScreen
    ''' <summary>
    ''' Starts as a fresh instance, so if both the shared and the bundled settings files fail to
    ''' load, GetDefaultsData still has an object to fill with defaults.
    ''' </summary>
    Public AppSettings As New ApplicationSettings
    Public DefaultsDataFileName As String = "SettingsV5.hsd"
    ''' <summary>
    ''' Replaced as a whole by GetDefaultsFile on a successful load, and stays empty if both loads
    ''' fail.
    ''' </summary>
    Public DefaultFileGraphicObject As New List(Of GraphicOject)
    Public DefaultGraphicFileName As String = "DefaultGraphicV5.stich"
    Public ShapesGraphicFileName As String = "Shapes.stich"
    Public MyObjectSpacingForm As ObjectSpacingForm
    ''' <summary>
    ''' GetDefaultsData sets this before each group of user toolbar items is added. The group index
    ''' therefore decides which value is in effect during those AddMenuItemToUsersToolStrip calls.
    ''' </summary>
    Public UserToolBarName As String = ""
    ''' <summary>
    ''' Comma-separated entries of the form Name:Visible:Dock. They are copied into
    ''' AppSettings.Defaults.ToolbarConfig when that setting is empty.
    ''' </summary>
    Public ToolbarConfigDefaults = "Main:True:Top,Status:True:Bottom,Colors:True:Bottom,First:True:Right,Second:True:Right,Third:True:Right,Fourth:True:Right,User1:True:Right,User2:False:Right,User3:False:Right,User4:False:Right"
    ''' <summary>
    ''' Three groups separated by colons, each a semicolon-separated list of control names. They are
    ''' used when UserRightMenuItems is empty.
    ''' </summary>
    Public RightToolbarConfigDefaults = "LineButton;CurveButton;CurveThroughPointsButton;DeleteLastPointButton;LineColumnButton;CurveColumnButton;CurvedColumnThroughPointsButton;SnapOnOffButton;DeleteLastPointButton;OKButton;OKContinueButton;OKContinueDoubleStitchButton;OKThenEditPointsButton;EndDrawingAutoSatinMenu;EndDrawingLineSatinsMenu;EndDrawingLetteringMenu;EndDrawingEnvelopeLetteringMenu;EndDrawingStitchPatternMenu;EndDrawingMotifFillMenu;EndDrawingFillTopStitchesMenu;EndDrawingFillTopStitchesAndUnderlayMenu" & ":" & "LineButton;CurveButton;CurveThroughPointsButton;LineColumnButton;CurveColumnButton;CurvedColumnThroughPointsButton;SnapOnOffButton;DeleteLastPointButton;OKButton;OKContinueButton" & ":" & "UnSelectAllButton;SelectAllButton;UnselectButton;SelectButton;EditPointsMenu;MoveButton;ScaleUsingTwoPointsMenu;AlignPointXYMenu;AlignCurvesXYMenu;AlignCurveToGridXYMenu;DeleteEndPointMenu;AddLineBeforeMenu;AddCurveBeforeMenu;RotateUsingTwoPointsMenu"
    ''' <summary>
    ''' The startup order matters. Settings load first because GetDefaultsData writes to MyTopForm
    ''' controls and the hoop-settings screen is built from the loaded AppSettings. Archive pruning
    ''' starts only after all three files have been read.
    ''' </summary>
    Public Sub Main()

        BuildPESColorTable()
        BuildJefColorTable()
        BuildEXPColorTable()
        GetDefaultsData(CommonApplicationDataFolderLocation & "\" & DefaultsDataFileName)
        ' Built from the settings just loaded, so it must stay after GetDefaultsData.
        Dim Screen As New SetHoopSettingsForNewGraphic(AppSettings)
        GetDefaultsFile(CommonApplicationDataFolderLocation & "\" & DefaultGraphicFileName)
        GetShapesFile(CommonApplicationDataFolderLocation & "\" & ShapesGraphicFileName)
        AddCustomerShapesToMenu()
        ' Pruning runs on its own thread at below-normal priority, so deleting many archived files
        ' does not hold up the rest of startup.
        Dim T As New System.Threading.Thread(AddressOf DeleteArchiveFiles)
        T.Priority = Threading.ThreadPriority.BelowNormal
        T.Start()
        MyObjectSpacingForm = New ObjectSpacingForm
        ' Runs last, after GetDefaultsData has made sure ToolbarConfig and UserRightMenuItems are
        ' not empty.
        MyTopForm.UpdateToolbars()
    End Sub
    ''' <summary>
    ''' Deletes the oldest archived files until the top-level ArchivedFiles folder measures 1000 MB
    ''' or less. Each pass removes up to 10 files and rescans for the oldest before every delete.
    ''' Example: 130 files of 10 MB (1300 MB) take three passes, stopping at 1000 MB with 100 files
    ''' left.
    ''' </summary>
    Public Sub DeleteArchiveFiles()

        ' Any failure, such as a missing folder or a file that cannot be deleted, ends pruning
        ' silently.
        Try
        Do Until DirectorySize(New DirectoryInfo(CommonApplicationDataFolderLocation & "\ArchivedFiles"), False) <= 1000
            For i = 1 To 10
                Dim oldestFile As FileInfo = FindOldestFile()
                ' An empty folder yields Nothing. The outer loop then re-measures, sees 0 MB and
                ' stops.
                If IsNothing(oldestFile) Then
                    Exit For
                End If

                ' Each delete follows a fresh scan, so files written to the folder in the meantime
                ' are also candidates.
                File.Delete(oldestFile.FullName)

            Next
        Loop
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Sums file lengths in bytes and returns the total in MiB. Converting the Double result to
    ''' Long rounds it: 1,049,000,000 bytes is about 1000.4 MiB and returns 1000.
    ''' </summary>
    Private Function DirectorySize(MyDirectoryInfo As DirectoryInfo, IncludeSubDir As Boolean) As Long
        ' Get array of all file names
        Dim size As Long = MyDirectoryInfo.EnumerateFiles() _
                      .Sum(Function(file) file.Length)
        ' DeleteArchiveFiles passes False, so files in subfolders of ArchivedFiles are not
        ' counted.
        If IncludeSubDir Then
            size += MyDirectoryInfo.EnumerateDirectories() _
                    .Sum(Function(dir) DirectorySize(dir, True))
        End If
        Return size / 1048576.0
    End Function

    ''' <summary>
    ''' Scans only the top level of ArchivedFiles and keeps the file with the earliest
    ''' LastWriteTime. On a tie, the file listed first wins because the comparison is strict.
    ''' Returns Nothing for an empty folder; GetFiles throws if the folder does not exist.
    ''' </summary>
    Public Function FindOldestFile() As FileInfo
        Dim DirectoryPath As New DirectoryInfo(CommonApplicationDataFolderLocation & "\ArchivedFiles")
        Dim oldestFile As FileInfo = Nothing

        For Each file As FileInfo In DirectoryPath.GetFiles()
            If oldestFile Is Nothing OrElse file.LastWriteTime < oldestFile.LastWriteTime Then
                oldestFile = file
            End If
        Next
        Return oldestFile
    End Function

    ''' <summary>
    ''' Creates the data folder first so the three saves have somewhere to write. Must run while
    ''' MyTopForm's controls can still be read, because SaveDefaultsData reads them.
    ''' </summary>
    Public Sub EndProgram()

        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation)
        SaveDefaultsData(CommonApplicationDataFolderLocation & "\" & DefaultsDataFileName)
        SaveDefaultsFile(CommonApplicationDataFolderLocation & "\" & DefaultGraphicFileName)
        SaveShapesFile(CommonApplicationDataFolderLocation & "\" & ShapesGraphicFileName)
    End Sub

    ''' <summary>
    ''' Builds the data folder tree and copies every bundled pattern and lettering file into it,
    ''' overwriting existing copies with the same name. Exceptions, such as a missing source folder
    ''' under ApplicationDirectoryPath, propagate to the caller.
    ''' </summary>
    Public Sub SetUpSpecialFolders()

        ' CreateDirectory does nothing for folders that already exist, so calling this routine
        ' again only refreshes the copied files.
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation)
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\FillPatterns")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\Lettering")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\StitchPatterns")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\ArchivedFiles")
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\LetteringBase")

        ' Fill patterns, fill grids and edge patterns all go into the same FillPatterns folder.
        Dim MyFileNames() As FileInfo = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\FillPatterns").GetFiles("*.filpat")
        For i = 0 To MyFileNames.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\FillPatterns\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\FillPatterns\" & MyFileNames(i).Name, True)
        Next

        MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\FillPatterns").GetFiles("*.filgrd")
        For i = 0 To MyFileNames.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\FillPatterns\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\FillPatterns\" & MyFileNames(i).Name, True)
        Next

        MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\FillPatterns").GetFiles("*.edgpat")
        For i = 0 To MyFileNames.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\FillPatterns\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\FillPatterns\" & MyFileNames(i).Name, True)
        Next

        ' Lettering and LetteringBase are filled from separate bundled folders with the same
        ' extension, so a file name present in both is kept twice.
        MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\Lettering").GetFiles("*.ewlet")
        For i = 0 To MyFileNames.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\Lettering\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\Lettering\" & MyFileNames(i).Name, True)
        Next

        ' LetteringBase is filled only here; ExtractZipFiles never installs into it.
        MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\LetteringBase").GetFiles("*.ewlet")
        For i = 0 To MyFileNames.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\LetteringBase\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\LetteringBase\" & MyFileNames(i).Name, True)
        Next

        ' Stitch patterns are the only type with their own folder on both sides of the copy.
        MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(ApplicationDirectoryPath & "\StitchPatterns").GetFiles("*.stipat")
        For i = 0 To MyFileNames.Count - 1
            My.Computer.FileSystem.CopyFile(ApplicationDirectoryPath & "\StitchPatterns\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\StitchPatterns\" & MyFileNames(i).Name, True)
        Next
    End Sub
    ''' <summary>
    ''' Installs pattern and lettering files from a folder. It first extracts every matching entry
    ''' inside each .zip, then copies loose files with the same extensions, and reports all
    ''' installed names in one message. Extension matching is case-insensitive, and a later file
    ''' overwrites an earlier one with the same name.
    ''' </summary>
    Public Sub ExtractZipFiles(ByVal FilesToInstallDirectoryPath As String)

        ' A failure stops the install at that point and shows only the error. Files already
        ' installed stay in place.
        Try
            My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation)
            My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\FillPatterns")
            My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\Lettering")
            My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\StitchPatterns")
            Dim MsgString As String = ""
            ' Only the top level of the source folder is searched for archives.
            Dim MyFileNames() As FileInfo = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.zip")
            For i = 0 To MyFileNames.Count - 1
                Using archive As ZipArchive = ZipFile.OpenRead(MyFileNames(i).FullName)
                For Each Entry As ZipArchiveEntry In archive.Entries
                    ' Entry.Name drops any folder path inside the archive, so entries are
                    ' extracted flat; for example, fonts/Script.ewlet becomes
                    ' Lettering\Script.ewlet. Folder entries have an empty name and match no
                    ' extension.
                    If Entry.Name.EndsWith(".filpat", StringComparison.OrdinalIgnoreCase) Then
                        ' Obviously you can change the target filename here if you want
                        Dim target As String = Path.GetFullPath(Path.Combine(CommonApplicationDataFolderLocation & "\FillPatterns\", Entry.Name))
                        Entry.ExtractToFile(target, True)
                        MsgString = MsgString & Entry.Name & vbCrLf
                    End If
                    If Entry.Name.EndsWith(".edgpat", StringComparison.OrdinalIgnoreCase) Then
                        ' Obviously you can change the target filename here if you want
                        Dim target As String = Path.GetFullPath(Path.Combine(CommonApplicationDataFolderLocation & "\FillPatterns\", Entry.Name))
                        Entry.ExtractToFile(target, True)
                        MsgString = MsgString & Entry.Name & vbCrLf
                    End If
                    If Entry.Name.EndsWith(".filgrd", StringComparison.OrdinalIgnoreCase) Then
                        ' Obviously you can change the target filename here if you want
                        Dim target As String = Path.GetFullPath(Path.Combine(CommonApplicationDataFolderLocation & "\FillPatterns\", Entry.Name))
                        Entry.ExtractToFile(target, True)
                        MsgString = MsgString & Entry.Name & vbCrLf
                    End If
                    If Entry.Name.EndsWith(".ewlet", StringComparison.OrdinalIgnoreCase) Then
                        ' Obviously you can change the target filename here if you want
                        Dim target As String = Path.GetFullPath(Path.Combine(CommonApplicationDataFolderLocation & "\Lettering\", Entry.Name))
                        Entry.ExtractToFile(target, True)
                        MsgString = MsgString & Entry.Name & vbCrLf
                    End If
                    If Entry.Name.EndsWith(".stipat", StringComparison.OrdinalIgnoreCase) Then
                        ' Obviously you can change the target filename here if you want
                        Dim target As String = Path.GetFullPath(Path.Combine(CommonApplicationDataFolderLocation & "\StitchPatterns\", Entry.Name))
                        Entry.ExtractToFile(target, True)
                        MsgString = MsgString & Entry.Name & vbCrLf
                    End If
                Next
                End Using
            Next
            ' Loose files are copied after the archives, so a loose file replaces an archive entry
            ' with the same name.
            MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.filpat")
            For i = 0 To MyFileNames.Count - 1
                My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath & "\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\FillPatterns\" & MyFileNames(i).Name, True)
                MsgString = MsgString & MyFileNames(i).Name & vbCrLf

            Next

            MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.edgpat")
            For i = 0 To MyFileNames.Count - 1
                My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath & "\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\FillPatterns\" & MyFileNames(i).Name, True)
                MsgString = MsgString & MyFileNames(i).Name & vbCrLf
            Next

            MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.filgrd")
            For i = 0 To MyFileNames.Count - 1
                My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath & "\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\FillPatterns\" & MyFileNames(i).Name, True)
                MsgString = MsgString & MyFileNames(i).Name & vbCrLf
            Next

            MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.ewlet")
            For i = 0 To MyFileNames.Count - 1
                My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath & "\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\Lettering\" & MyFileNames(i).Name, True)
                MsgString = MsgString & MyFileNames(i).Name & vbCrLf
            Next

            MyFileNames = My.Computer.FileSystem.GetDirectoryInfo(FilesToInstallDirectoryPath).GetFiles("*.stipat")
            For i = 0 To MyFileNames.Count - 1
                My.Computer.FileSystem.CopyFile(FilesToInstallDirectoryPath & "\" & MyFileNames(i).Name, CommonApplicationDataFolderLocation & "\StitchPatterns\" & MyFileNames(i).Name, True)
                MsgString = MsgString & MyFileNames(i).Name & vbCrLf
            Next

            ' Names are added once per copy, so a file installed both from an archive and as a
            ' loose file is listed twice.
            MsgBox("The following files were installed. Restart EmbroideryWare after installing all your files." & vbCr & vbCr & MsgString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Pulls the current UI state back into AppSettings.Defaults, then serialises the whole
    ''' AppSettings object, replacing any existing file. Val reads the leading number of a text box
    ''' and returns 0 for text that does not start with one: 1.5x becomes 1.5 and abc becomes 0.
    ''' GetDefaultsData later turns some of those zeros back into defaults.
    ''' </summary>
    Public Sub SaveDefaultsData(ByVal FileName As String)

        Try
            Dim serialiser As New BinaryFormatter
            AppSettings.Defaults.ObjectScale = Val(MyTopForm.ScaleThisAmountXTextBox.Text)
            AppSettings.Defaults.RotationAngle = Val(MyTopForm.RotateAngleTextBox.Text)
            ' ShowStitchLine is stored here but not read back. GetDefaultsData turns stitch lines
            ' on at every load.
            AppSettings.Defaults.ShowStitchLine = MyTopForm.StitchLines
            AppSettings.Defaults.ShowStitchLinePoints = MyTopForm.StitchPointsMenu.Checked
            AppSettings.Defaults.ShowPathPoints = MyTopForm.PathPointsMenu.Checked
            AppSettings.Defaults.ShowAllCurveHandles = MyTopForm.CurveHandlesMenu.Checked
            AppSettings.Defaults.ShowConstructionLines = MyTopForm.ConstructionLinesMenu.Checked
            AppSettings.Defaults.ShowGridLines = MyTopForm.GridLinesMenu.Checked
            AppSettings.Defaults.ShowStitchStartStop = MyTopForm.StitchStartStopMenu.Checked
            AppSettings.Defaults.ShowHandleIDs = MyTopForm.HandleIDsMenu.Checked
            AppSettings.Defaults.ShowJumpLines = MyTopForm.JumpStichesMenu.Checked
            AppSettings.Defaults.AddEndPointsPercentage = Val(MyTopForm.AddEndPointsRatioTextBox.Text)
            AppSettings.Defaults.ShowStitchGuideMarker = MyTopForm.StitchDistanceGuideMarkerMenu.Checked
            AppSettings.Defaults.SnapOn = MyTopForm.SnapToHoop
            AppSettings.Defaults.Ruler = MyTopForm.RulerMenu.Checked
            AppSettings.Defaults.ShowQuickEditBox = MyTopForm.QuickEditBoxMenu.Checked
            AppSettings.Defaults.ShowQuickEditBoxAllSelected = MyTopForm.QuickEditBoxAllSelectedMenu.Checked
            AppSettings.Defaults.ShowFillPathHandles = MyTopForm.FillPathHandlesMenuItem.Checked
            AppSettings.Defaults.ShowStitchDistanceIndicator = MyTopForm.StitchDistanceIndicatorMenu.Checked
            AppSettings.Defaults.ShowGraphicIDs = MyTopForm.GraphicIDsMenu.Checked
            AppSettings.Defaults.ControlPointTangents = MyTopForm.ControlPointTangentsMenu.Checked
            AppSettings.Defaults.NumberOfPoints = Val(MyTopForm.NumberOfPointsTextbox.Text)
            AppSettings.Defaults.InnerDiameterRatio = Val(MyTopForm.InnerDiameterRatioTextBox.Text)
            AppSettings.Defaults.WidthScale = Val(MyTopForm.WidthScaleTextBox.Text)
            AppSettings.Defaults.EndpointControlPointSelection = MyTopForm.EndpointControlPointSelection.SelectedIndex
            AppSettings.Defaults.ObjectSecondaryPointScale = Val(MyTopForm.ObjectSecondaryPointScaleTextbox.Text)
            AppSettings.Defaults.AddEndPointsNumber = Val(MyTopForm.AddEndPointsNumberTextBox.Text)
            AppSettings.Defaults.ObjectYScale = Val(MyTopForm.ScaleThisAmountYTextBox.Text)
            AppSettings.RecentFiles.Clear()
            ' Stops one short of the last drop-down item. That item is the Clear this list entry
            ' that GetDefaultsData appends after the recent files.
            For i = 0 To MyTopForm.OpenRecentMenu.DropDownItems.Count - 2
                AppSettings.RecentFiles.Add(MyTopForm.OpenRecentMenu.DropDownItems(i).Text)
            Next
            AppSettings.Defaults.UserMenuItems = ""
            ' Items before index 3 are skipped. Each toolbar's item tags are joined with
            ' semicolons and the four toolbars are separated by colons. For example, tags A and B
            ' on the first toolbar only give A;B:::, which is the format GetDefaultsData splits
            ' apart.
            For i = 3 To MyTopForm.UsersToolStrip1.Items.Count - 1
                If i <> 3 Then AppSettings.Defaults.UserMenuItems &= ";"
                AppSettings.Defaults.UserMenuItems &= MyTopForm.UsersToolStrip1.Items(i).Tag
            Next
            AppSettings.Defaults.UserMenuItems &= ":"
            For i = 3 To MyTopForm.UsersToolStrip2.Items.Count - 1
                If i <> 3 Then AppSettings.Defaults.UserMenuItems &= ";"
                AppSettings.Defaults.UserMenuItems &= MyTopForm.UsersToolStrip2.Items(i).Tag
            Next
            AppSettings.Defaults.UserMenuItems &= ":"
            For i = 3 To MyTopForm.UsersToolStrip3.Items.Count - 1
                If i <> 3 Then AppSettings.Defaults.UserMenuItems &= ";"
                AppSettings.Defaults.UserMenuItems &= MyTopForm.UsersToolStrip3.Items(i).Tag
            Next
            AppSettings.Defaults.UserMenuItems &= ":"
            For i = 3 To MyTopForm.UsersToolStrip4.Items.Count - 1
                If i <> 3 Then AppSettings.Defaults.UserMenuItems &= ";"
                AppSettings.Defaults.UserMenuItems &= MyTopForm.UsersToolStrip4.Items(i).Tag
            Next
            ' FileMode.Create truncates an existing file before writing.
            Using MyStream As New FileStream(FileName, FileMode.Create, FileAccess.Write)
                serialiser.Serialize(MyStream, AppSettings)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Serialises DefaultFileGraphicObject as it is. Unlike SaveDefaultsData, nothing is gathered
    ''' from the form first.
    ''' </summary>
    Public Sub SaveDefaultsFile(ByVal FileName As String)

        Try
            Dim serialiser As New BinaryFormatter
            Using MyStream As New FileStream(FileName, FileMode.Create, FileAccess.Write)
                serialiser.Serialize(MyStream, DefaultFileGraphicObject)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Stores the two strings under a fixed current-user subkey and creates the subkey when it
    ''' cannot be opened. The parameters share names with the module fields, so inside the method
    ''' the names refer to the parameters.
    ''' </summary>
    Public Sub WriteRegistryKey(ByVal EmailAddress As String, ByVal LicenseKey As String)

        Dim SubKey As String = "SOFTWARE\\ZalviTo\\EmbroideryWare\\R"
        Dim RegKey As Microsoft.Win32.RegistryKey
        RegKey = Registry.CurrentUser.OpenSubKey(SubKey, True)
        If RegKey Is Nothing Then
            RegKey = Registry.CurrentUser.CreateSubKey(SubKey)
        End If
        If RegKey IsNot Nothing Then
            RegKey.SetValue("EmailAddress", EmailAddress)
            RegKey.SetValue("LicenseKey", LicenseKey)
            RegKey.Close()
        End If
    End Sub
    ''' <summary>
    ''' Opens the key with write access and creates it if it is absent, so even a read leaves the
    ''' key in place. Missing values come back as empty strings. Both parameters are ByRef, so the
    ''' caller's variables receive the results.
    ''' </summary>
    Public Sub ReadRegistryKey(ByRef EmailAddress As String, ByRef LicenseKey As String)

        Dim SubKey As String = "SOFTWARE\\ZalviTo\\EmbroideryWare\\R"
        Dim RegKey As Microsoft.Win32.RegistryKey
        RegKey = Registry.CurrentUser.OpenSubKey(SubKey, True)
        If RegKey Is Nothing Then
            RegKey = Registry.CurrentUser.CreateSubKey(SubKey)
        End If
        If RegKey IsNot Nothing Then
            EmailAddress = RegKey.GetValue("EmailAddress", "")
            LicenseKey = RegKey.GetValue("LicenseKey", "")
            RegKey.Close()
        End If
    End Sub
    ''' <summary>
    ''' Loads settings from the given file, falling back to the bundled copy, then repairs the
    ''' object and pushes it into MyTopForm. If both loads fail, AppSettings keeps its previous
    ''' value, which at startup is the fresh instance from its initialiser; the null lists and zero
    ''' values below are then filled in.
    ''' </summary>
    Public Sub GetDefaultsData(ByVal FileName As String)

        Try
            Dim Deserialiser As New BinaryFormatter With {.Binder = New DesignFileBinder}
            Using mystream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                ' Deserialize returns Object. Data of another type fails the conversion here and
                ' takes the same fallback path as an unreadable file.
                AppSettings = Deserialiser.Deserialize(mystream)
            End Using
        Catch ex As Exception
            GetDefaultsDataFromApplicationDirectory()
        End Try
        ' Serialised data can leave these lists as Nothing; each one becomes an empty list.
        If IsNothing(AppSettings.FillPatternImage) Then AppSettings.FillPatternImage = New List(Of Image)
        If IsNothing(AppSettings.FillPatternImageName) Then AppSettings.FillPatternImageName = New List(Of String)
        If IsNothing(AppSettings.StitchPatternImage) Then AppSettings.StitchPatternImage = New List(Of Image)
        If IsNothing(AppSettings.StitchPatternImageName) Then AppSettings.StitchPatternImageName = New List(Of String)
        If IsNothing(AppSettings.EdgePatternImage) Then AppSettings.EdgePatternImage = New List(Of Image)
        If IsNothing(AppSettings.EdgePatternImageName) Then AppSettings.EdgePatternImageName = New List(Of String)
        If IsNothing(AppSettings.LetteringImage) Then AppSettings.LetteringImage = New List(Of Image)
        If IsNothing(AppSettings.LetteringImageName) Then AppSettings.LetteringImageName = New List(Of String)

        If IsNothing(AppSettings.PrinterPageSettings) Then AppSettings.PrinterPageSettings = New PageSettings
        ' The section colour list must hold at least 11 entries. A missing list, or one with fewer
        ' entries, is replaced by the same 11 defaults, discarding any saved colours. A list of 11
        ' or more is kept unchanged.
        If IsNothing(AppSettings.SectionColors) Then
            AppSettings.SectionColors = New List(Of Color)
            AppSettings.SectionColors.Add(Color.DarkBlue)
            AppSettings.SectionColors.Add(Color.DarkGreen)
            AppSettings.SectionColors.Add(Color.Black)
            AppSettings.SectionColors.Add(Color.Purple)
            AppSettings.SectionColors.Add(Color.DarkOrange)
            AppSettings.SectionColors.Add(Color.DarkSlateGray)
            AppSettings.SectionColors.Add(Color.DarkCyan)
            AppSettings.SectionColors.Add(Color.Black)
            AppSettings.SectionColors.Add(Color.Green)
            AppSettings.SectionColors.Add(Color.Red)
            AppSettings.SectionColors.Add(Color.DarkBlue)
        ElseIf AppSettings.SectionColors.Count < 11 Then
            AppSettings.SectionColors = New List(Of Color)
            AppSettings.SectionColors.Add(Color.DarkBlue)
            AppSettings.SectionColors.Add(Color.DarkGreen)
            AppSettings.SectionColors.Add(Color.Black)
            AppSettings.SectionColors.Add(Color.Purple)
            AppSettings.SectionColors.Add(Color.DarkOrange)
            AppSettings.SectionColors.Add(Color.DarkSlateGray)
            AppSettings.SectionColors.Add(Color.DarkCyan)
            AppSettings.SectionColors.Add(Color.Black)
            AppSettings.SectionColors.Add(Color.Green)
            AppSettings.SectionColors.Add(Color.Red)
            AppSettings.SectionColors.Add(Color.DarkBlue)
        End If

        ' Stitch lines are switched on at every load, whatever was saved.
        MyTopForm.StitchLines = True
        MyTopForm.UpdateShowHideStitchesMenu()
        MyTopForm.UpdateStitchMarkerQuickMenu()
        ' Zero means unset in the fields below, so each one gets a fallback. A zero that was
        ' really saved is also replaced: AddEndPointsNumber 0, as Val gives for non-numeric text,
        ' becomes 1.
        If AppSettings.Defaults.Splitter1Distace = 0 Then AppSettings.Defaults.Splitter1Distace = 900
        If AppSettings.Defaults.Splitter2Distace = 0 Then AppSettings.Defaults.Splitter2Distace = 200
        ' A fully transparent canvas colour, which includes an unset Color value, is treated as
        ' unset.
        If AppSettings.CanvasColor.A = 0 Then AppSettings.CanvasColor = Color.White
        If AppSettings.ThreeDShadowColor = 0 Then AppSettings.ThreeDShadowColor = 20
        MyTopForm.SnapToHoop = AppSettings.Defaults.SnapOn
        MyTopForm.UpdateSnapMenu()
        MyTopForm.EndpointControlPointSelection.SelectedIndex = AppSettings.Defaults.EndpointControlPointSelection
        MyTopForm.ScaleButtons(AppSettings.Defaults.ToolIconSize)


        If AppSettings.CalibrationValue = 0 Then AppSettings.CalibrationValue = 254
        If AppSettings.Defaults.TraceImageScale = 0 Then AppSettings.Defaults.TraceImageScale = 1
        If AppSettings.Defaults.Threshold = 0 Then AppSettings.Defaults.Threshold = 128
        If AppSettings.Defaults.KnotFrequency = 0 Then AppSettings.Defaults.KnotFrequency = 10
        If AppSettings.Defaults.SearchColor = Nothing Then AppSettings.Defaults.SearchColor = Color.Black

        If AppSettings.Defaults.RenderImageScale = 0 Then AppSettings.Defaults.RenderImageScale = 1
        If AppSettings.Defaults.RenderLineSpacing = 0 Then AppSettings.Defaults.RenderLineSpacing = 30
        If AppSettings.Defaults.RenderImageMinStichSize = 0 Then AppSettings.Defaults.RenderImageMinStichSize = 10
        If AppSettings.Defaults.RenderImageSatinSpacing = 0 Then AppSettings.Defaults.RenderImageSatinSpacing = 4
        If AppSettings.Defaults.RenderFeatureScale = 0 Then AppSettings.Defaults.RenderFeatureScale = 1
        If AppSettings.Defaults.AddEndPointsNumber = 0 Then AppSettings.Defaults.AddEndPointsNumber = 1
        ' In VB an empty string equals Nothing, so this turns a null value into an empty string
        ' and leaves an empty one unchanged.
        If AppSettings.Defaults.SaveFileOptions = Nothing Then AppSettings.Defaults.SaveFileOptions = ""
        If AppSettings.Defaults.UserMenuItems = Nothing Then AppSettings.Defaults.UserMenuItems = ""

        If IsNothing(AppSettings.Guides) Then AppSettings.Guides = New List(Of PointF)
        If IsNothing(AppSettings.RecentFiles) Then AppSettings.RecentFiles = New List(Of String)
        ' Recent files are added in their saved order. The Clear this list item is appended later
        ' so that it ends up last.
        For Each FileName In AppSettings.RecentFiles
            MyTopForm.AddItemsToOpenRecentMenu(FileName)
        Next
        ' Splits the colon-separated toolbar groups written by SaveDefaultsData; group i maps to
        ' user toolbar i+1 through UserToolBarName. An empty group still yields one empty string,
        ' which is passed on like any tag.
        Dim MyStrings() As String = Split(AppSettings.Defaults.UserMenuItems, ":")
        For i = 0 To MyStrings.Count - 1
            Dim MyString() As String = Split(MyStrings(i), ";")
            Select Case i
                Case 0
                    UserToolBarName = "AddItemToUserToolbar1Button"
                Case 1
                    UserToolBarName = "AddItemToUserToolbar2Button"
                Case 2
                    UserToolBarName = "AddItemToUserToolbar3Button"
                Case 3
                    UserToolBarName = "AddItemToUserToolbar4Button"
            End Select
            For ii = 0 To MyString.Count - 1
                MyTopForm.AddMenuItemToUsersToolStrip(MyString(ii), False)
            Next
        Next
        ' Empty toolbar layouts fall back to the module defaults; Main calls UpdateToolbars
        ' afterwards.
        If AppSettings.Defaults.ToolbarConfig = "" Then AppSettings.Defaults.ToolbarConfig = ToolbarConfigDefaults
        If AppSettings.Defaults.UserRightMenuItems = "" Then AppSettings.Defaults.UserRightMenuItems = RightToolbarConfigDefaults


        ' Stitch points and path points are always shown on load; the other toggles follow the
        ' saved settings.
        MyTopForm.SetButtonChecked("StitchPointsMenu", True)
        MyTopForm.SetButtonChecked("PathPointsMenu", True)
        MyTopForm.SetButtonChecked("CurveHandlesMenu", AppSettings.Defaults.ShowAllCurveHandles)
        MyTopForm.SetButtonChecked("ConstructionLinesMenu", AppSettings.Defaults.ShowConstructionLines)
        MyTopForm.SetButtonChecked("StitchStartStopMenu", AppSettings.Defaults.ShowStitchStartStop)
        MyTopForm.SetButtonChecked("HandleIDsMenu", AppSettings.Defaults.ShowHandleIDs)
        MyTopForm.SetButtonChecked("JumpStichesMenu", AppSettings.Defaults.ShowJumpLines)
        MyTopForm.SetButtonChecked("StitchDistanceGuideMarkerMenu", AppSettings.Defaults.ShowStitchGuideMarker)
        MyTopForm.SetButtonChecked("RulerMenu", AppSettings.Defaults.Ruler)
        MyTopForm.SetButtonChecked("QuickEditBoxMenu,QuickEditBoxButton", AppSettings.Defaults.ShowQuickEditBox)
        MyTopForm.SetButtonChecked("QuickEditBoxAllSelectedMenu,QuickEditBoxAllSelectedButton", AppSettings.Defaults.ShowQuickEditBoxAllSelected)
        MyTopForm.SetButtonChecked("GraphicIDsMenu", AppSettings.Defaults.ShowGraphicIDs)
        MyTopForm.SetButtonChecked("ControlPointTangentsMenu", AppSettings.Defaults.ControlPointTangents)
        MyTopForm.SetButtonChecked("GridLinesMenu,GridLinesButton", AppSettings.Defaults.ShowGridLines)
        MyTopForm.SetButtonChecked("FillPathHandlesMenuItem", AppSettings.Defaults.ShowFillPathHandles)
        MyTopForm.SetButtonChecked("StitchDistanceIndicatorMenu", AppSettings.Defaults.ShowStitchDistanceIndicator)


        MyTopForm.SetTextBoxText("ZoomTextBox", "100")
        MyTopForm.SetTextBoxText("ScaleThisAmountXTextBox", AppSettings.Defaults.ObjectScale)
        MyTopForm.SetTextBoxText("RotateAngleTextBox", AppSettings.Defaults.RotationAngle)
        MyTopForm.SetTextBoxText("AddEndPointsRatioTextBox", AppSettings.Defaults.AddEndPointsPercentage)
        ' These four values are reset on every load, so anything SaveDefaultsData stored for them
        ' is overwritten: 5 points, ratio 0.38, width scale 1 and secondary point scale 1.
        AppSettings.Defaults.NumberOfPoints = 5
        MyTopForm.SetTextBoxText("NumberOfPointsTextbox", AppSettings.Defaults.NumberOfPoints)
        AppSettings.Defaults.InnerDiameterRatio = 0.38
        MyTopForm.SetTextBoxText("InnerDiameterRatioTextBox", AppSettings.Defaults.InnerDiameterRatio)
        AppSettings.Defaults.WidthScale = 1
        MyTopForm.SetTextBoxText("WidthScaleTextBox", AppSettings.Defaults.WidthScale)
        AppSettings.Defaults.ObjectSecondaryPointScale = 1
        MyTopForm.SetTextBoxText("ObjectSecondaryPointScaleTextbox", AppSettings.Defaults.ObjectSecondaryPointScale)
        MyTopForm.SetTextBoxText("AddEndPointsNumberTextBox", AppSettings.Defaults.AddEndPointsNumber)
        ' For a numeric field, Nothing means 0, so a zero Y scale becomes 1.
        If AppSettings.Defaults.ObjectYScale = Nothing Then AppSettings.Defaults.ObjectYScale = 1
        MyTopForm.SetTextBoxText("ScaleThisAmountYTextBox", AppSettings.Defaults.ObjectYScale)
        MyTopForm.SetTextBoxText("FreehandLengthTextBox", 2)
        MyTopForm.SetTextBoxText("FreehandStitchesByMinuteTextBox", 300)
        MyTopForm.SetTextBoxText("FreehandCurvesDistanceTextBox", 5)

        ' Appended after the recent files so it is the last drop-down item, which SaveDefaultsData
        ' leaves out when saving.
        MyTopForm.AddItemsToOpenRecentMenu("Clear this list")

        MyTopForm.EngineeringModeDropDownButton.Visible = False
        MyTopForm.FifthToolStrip.Visible = False


    End Sub
    ''' <summary>
    ''' Second-attempt overload. The Boolean only selects it, and its value is not read. A failure
    ''' shows the error instead of falling back again, so the chain stops after one retry.
    ''' AppSettings is assigned only when deserialisation succeeds.
    ''' </summary>
    Public Sub GetDefaultsData(ByVal FileName As String, SecondAttempt As Boolean)

        Try
            Dim Deserialiser As New BinaryFormatter With {.Binder = New DesignFileBinder}
            Using mystream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                AppSettings = Deserialiser.Deserialize(mystream)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the settings file of the same name from beside the executable.
    ''' </summary>
    Public Sub GetDefaultsDataFromApplicationDirectory()

        GetDefaultsData(ApplicationDirectoryPath & "\" & DefaultsDataFileName, True)

    End Sub
    ''' <summary>
    ''' Loads the default graphic list. A file with fewer than 5 objects is treated like an
    ''' unreadable one and replaced by the bundled copy; for example, a saved list of 3 objects
    ''' triggers the reload.
    ''' </summary>
    Public Sub GetDefaultsFile(ByVal FileName As String)

        Try
            Dim Deserialiser As New BinaryFormatter With {.Binder = New DesignFileBinder}
            Using mystream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                DefaultFileGraphicObject = Deserialiser.Deserialize(mystream)
            End Using
            If DefaultFileGraphicObject.Count < 5 Then GetDefaultsFileFromApplicationDirectory()
        Catch ex As Exception
            GetDefaultsFileFromApplicationDirectory()
        End Try

    End Sub
    ''' <summary>
    ''' Fallback overload: shows the error and does not check the object count, so a bundled list of
    ''' any size is accepted.
    ''' </summary>
    Public Sub GetDefaultsFile(ByVal FileName As String, SecondAttempt As Boolean)

        Try
            Dim Deserialiser As New BinaryFormatter With {.Binder = New DesignFileBinder}
            Using mystream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                DefaultFileGraphicObject = Deserialiser.Deserialize(mystream)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the default graphic file of the same name from beside the executable.
    ''' </summary>
    Public Sub GetDefaultsFileFromApplicationDirectory()

        GetDefaultsFile(ApplicationDirectoryPath & "\" & DefaultGraphicFileName, True)

    End Sub
    ''' <summary>
    ''' Loads the shape library into MyShapesGraphicList, using the bundled copy if this file cannot
    ''' be read. Unlike GetDefaultsFile, no size check is made.
    ''' </summary>
    Public Sub GetShapesFile(ByVal FileName As String)

        Try
            Dim Deserialiser As New BinaryFormatter With {.Binder = New DesignFileBinder}
            Using mystream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                MyShapesGraphicList = Deserialiser.Deserialize(mystream)
            End Using
        Catch ex As Exception
            GetShapesFileFromApplicationDirectory()
        End Try

    End Sub
    ''' <summary>
    ''' Fallback overload. On failure, MyShapesGraphicList keeps whatever value it had and the error
    ''' is shown.
    ''' </summary>
    Public Sub GetShapesFile(ByVal FileName As String, SecondAttempt As Boolean)

        Try
            Dim Deserialiser As New BinaryFormatter With {.Binder = New DesignFileBinder}
            Using mystream As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                MyShapesGraphicList = Deserialiser.Deserialize(mystream)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Writes MyShapesGraphicList back to the given path, replacing the file. Errors are shown, not
    ''' thrown.
    ''' </summary>
    Public Sub SaveShapesFile(ByVal FileName As String)

        Try
            Dim serialiser As New BinaryFormatter
            Using MyStream As New FileStream(FileName, FileMode.Create, FileAccess.Write)
                serialiser.Serialize(MyStream, MyShapesGraphicList)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Reads the shapes file of the same name from beside the executable.
    ''' </summary>
    Public Sub GetShapesFileFromApplicationDirectory()

        GetShapesFile(ApplicationDirectoryPath & "\" & ShapesGraphicFileName, True)

    End Sub

End Module
