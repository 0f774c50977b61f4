Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports EmbroideryWare

''' <summary>
''' Grid picker for the lettering files (*.ewlet) in the Lettering folder, with a preview of each.
''' Previews are cached in StartUp.AppSettings as two parallel lists, LetteringImage and
''' LetteringImageName; a name is the file's full path, so LetteringImageName(0) can be used as a
''' file name. The cache is rebuilt when the folder's files no longer match the names in order;
''' a changed file keeps its old preview until the list is rebuilt (Rebuild List clears the cache).
''' </summary>
Public Class FontSelectionControl
    Public FileNameTextBox As String
    Public Event UpdatedFileNameTextBox()

    Sub New()
        'This call is required by the designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Scans the Lettering folder, rebuilds the preview cache when it no longer matches, and fills
    ''' the grid. Any exception ends the pass silently.
    ''' </summary>
    Public Sub UpdateDialog()
        Try
            Dim di As IO.DirectoryInfo = My.Computer.FileSystem.GetDirectoryInfo(StartUp.CommonApplicationDataFolderLocation & "\Lettering")
            Dim MyFileInfo() As FileInfo = di.GetFiles("*.ewlet")
            Array.Sort(MyFileInfo, Function(a, b) String.Compare(a.Name, b.Name, StringComparison.OrdinalIgnoreCase))

            Dim CacheMatches As Boolean = (MyFileInfo.Count = StartUp.AppSettings.LetteringImageName.Count) And (StartUp.AppSettings.LetteringImage.Count = StartUp.AppSettings.LetteringImageName.Count)
            If CacheMatches Then
                For i = 0 To MyFileInfo.Count - 1
                    If MyFileInfo(i).FullName <> StartUp.AppSettings.LetteringImageName(i) Then
                        CacheMatches = False
                        Exit For
                    End If
                Next
            End If

            If Not CacheMatches Then
                StartUp.AppSettings.LetteringImage.Clear()
                StartUp.AppSettings.LetteringImageName.Clear()
                For i = 0 To MyFileInfo.Count - 1
                    StartUp.AppSettings.LetteringImage.Add(CreatePreview(MyFileInfo(i).FullName))
                    StartUp.AppSettings.LetteringImageName.Add(MyFileInfo(i).FullName)
                Next
            End If

            CustomFileThumbnailGrid.RowCount = 0
            CustomFileThumbnailGrid.RowCount = StartUp.AppSettings.LetteringImageName.Count
            For i = 0 To StartUp.AppSettings.LetteringImageName.Count - 1
                Dim words As String() = Split(StartUp.AppSettings.LetteringImageName(i), "\")
                CustomFileThumbnailGrid(0, i).Value = words.Last
                CustomFileThumbnailGrid(1, i).Value = StartUp.AppSettings.LetteringImage(i)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' A 200 by 70 picture of the first letters of the file, each scaled into its own cell and
    ''' drawn from its stitches (or from its outline when it has no stitches). A file that cannot
    ''' be read gives a blank picture.
    ''' </summary>
    Private Function CreatePreview(FileName As String) As Image
        Dim MyPreview As New Bitmap(200, 70)
        Using g As Graphics = Graphics.FromImage(MyPreview)
            g.Clear(Color.White)
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            Try
                Dim MyLetters As List(Of GraphicOject)
                Using fs As New FileStream(FileName, FileMode.Open, FileAccess.Read)
                    Dim formatter As New BinaryFormatter
                    MyLetters = CType(formatter.Deserialize(fs), List(Of GraphicOject))
                End Using
                Dim CellCount As Integer = 4
                Dim Cell As Integer = 0
                For Each MyLetter In MyLetters
                    If Cell >= CellCount Then Exit For
                    If MyLetter.LetterID = " " Or MyLetter.LetterID = "" Then Continue For
                    Dim MyLines As New List(Of List(Of PointF))
                    CollectLines(MyLetter, MyLines)
                    If MyLines.Count = 0 Then Continue For
                    Dim AllPoints = MyLines.SelectMany(Function(l) l).ToList
                    Dim Left As Single = AllPoints.Min(Function(p) p.X)
                    Dim Top As Single = AllPoints.Min(Function(p) p.Y)
                    Dim Width As Single = Math.Max(1, AllPoints.Max(Function(p) p.X) - Left)
                    Dim Height As Single = Math.Max(1, AllPoints.Max(Function(p) p.Y) - Top)
                    Dim CellWidth As Single = MyPreview.Width / CellCount
                    Dim Scale As Single = Math.Min((CellWidth - 6) / Width, (MyPreview.Height - 6) / Height)
                    Using MyPen As New Pen(Color.Black, 1)
                        For Each MyLine In MyLines
                            Dim ScreenPoints(MyLine.Count - 1) As PointF
                            For i = 0 To MyLine.Count - 1
                                ScreenPoints(i) = New PointF(Cell * CellWidth + 3 + (MyLine(i).X - Left) * Scale, 3 + (MyLine(i).Y - Top) * Scale)
                            Next
                            g.DrawLines(MyPen, ScreenPoints)
                        Next
                    End Using
                    Cell += 1
                Next
            Catch ex As Exception
            End Try
        End Using
        Return MyPreview
    End Function

    Private Sub CollectLines(MyGraphic As GraphicOject, MyLines As List(Of List(Of PointF)))
        If Not IsNothing(MyGraphic.StichLinePoints) AndAlso MyGraphic.StichLinePoints.Count > 1 Then
            MyLines.Add(MyGraphic.StichLinePoints)
        ElseIf Not IsNothing(MyGraphic.PathPoints) AndAlso MyGraphic.PathPoints.Count > 1 Then
            MyLines.Add(MyGraphic.PathPoints)
        End If
        If IsNothing(MyGraphic.ChildGraphic) Then Exit Sub
        For Each MyChild In MyGraphic.ChildGraphic
            CollectLines(MyChild, MyLines)
        Next
    End Sub

    Private Sub CustomFileThumbnailGrid_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles CustomFileThumbnailGrid.CellClick
        ' A negative row index means the column header was clicked.
        If e.RowIndex < 0 Then Exit Sub
        FileNameTextBox = StartUp.AppSettings.LetteringImageName(e.RowIndex)
        RaiseEvent UpdatedFileNameTextBox()
    End Sub

    ''' <summary>
    ''' Matching uses only the file name, not the folder. The first row with that name is selected
    ''' and scrolled into view.
    ''' </summary>
    Public Sub HighlightRow(ByVal FileNameTextBox As String)
        Dim words As String() = Split(FileNameTextBox, "\")
        CustomFileThumbnailGrid.ClearSelection()
        For i = 0 To CustomFileThumbnailGrid.Rows.Count - 1
            If words.Last = CustomFileThumbnailGrid(0, i).Value Then
                CustomFileThumbnailGrid.Rows(i).Selected = True
                CustomFileThumbnailGrid.FirstDisplayedScrollingRowIndex = i 'Scroll to show the selected row
                Exit For
            End If
        Next
    End Sub
End Class
