Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Builds a lettering file (.ewlet) from a lettering set given as one PES file per letter, named
''' as the lettering export names them ("A_.pes", "a__.pes", "Colon_.pes", ...).
''' </summary>
Public Class ImportPESLetters

    Private Sub AddFilesButton_Click(sender As Object, e As EventArgs) Handles AddFilesButton.Click
        Dim MyOpenFileDialog As New OpenFileDialog With {.Filter = "PES files (*.pes)|*.pes", .Multiselect = True}
        If Directory.Exists(AppSettings.Defaults.CurrentDirectory) Then MyOpenFileDialog.InitialDirectory = AppSettings.Defaults.CurrentDirectory
        If MyOpenFileDialog.ShowDialog() = DialogResult.OK Then FilesListBox.Items.AddRange(MyOpenFileDialog.FileNames)
    End Sub

    Private Sub CreateButton_Click(sender As Object, e As EventArgs) Handles CreateButton.Click
        If FilesListBox.Items.Count = 0 Or SetNameTextBox.Text = "" Then Exit Sub
        Dim LetteringFileName As String = CommonApplicationDataFolderLocation & "\Lettering\" & SetNameTextBox.Text & ".ewlet"
        My.Computer.FileSystem.CreateDirectory(CommonApplicationDataFolderLocation & "\Lettering")
        CreateLetteringFile(FilesListBox.Items.Cast(Of String).ToList, LetteringFileName)
        MsgBox("The lettering set was saved as " & LetteringFileName)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes the lettering file: the space letter that carries the set's flags, then one letter
    ''' per PES file whose children are the file's colour blocks. A PES letter is centred on 0,0;
    ''' it is moved, as the program's own letters lie, to start at x = 0 with its foot (taken as
    ''' the base line) at y = 0.
    ''' </summary>
    Public Shared Sub CreateLetteringFile(PESFileNames As List(Of String), LetteringFileName As String)
        Dim Letters As New List(Of GraphicOject)
        Dim Space As GraphicOject = CreateNewGraphObject()
        Space.TypeOfStichLine = "EmbroideryFont"
        Space.LetterID = " "
        Space.CanScaleLetters = True
        Letters.Add(Space)
        For Each PESFileName In PESFileNames
            Dim Letter As GraphicOject = CreateNewGraphObject()
            Letter.TypeOfStichLine = "EmbroideryFont"
            Letter.LetterID = LetterFromFileName(Path.GetFileNameWithoutExtension(PESFileName))
            Dim Blocks = ReadPESFile(PESFileName)
            Dim Bounds As Rectangle = StitchBlockGetBounds(Blocks)
            For Each Block In Blocks
                If Block.MyPoints.Count = 0 Then Continue For
                Block.MyPoints = Block.MyPoints.Select(Function(P) New Point(P.X - Bounds.Left, P.Y - Bounds.Bottom)).ToList
                Dim Part As GraphicOject = CreateGraphicFromStitchBlock(Block)
                Letter.ChildGraphic.Add(Part)
            Next
            Letters.Add(Letter)
        Next
        Using MyStream As New FileStream(LetteringFileName, FileMode.Create, FileAccess.Write)
            Dim Formatter As New BinaryFormatter
            Formatter.Serialize(MyStream, Letters)
        End Using
    End Sub

    ''' <summary>
    ''' The inverse of TopForm.ReturnAppropiateFileCharacter.
    ''' </summary>
    Public Shared Function LetterFromFileName(Name As String) As String
        Select Case Name
            Case "DoubleQuote_" : Return """"
            Case "SingleQuote_" : Return "'"
            Case "Colon_" : Return ":"
            Case "SemiColon_" : Return ";"
            Case "Question_" : Return "?"
            Case "Slash_" : Return "/"
            Case "BackSlash_" : Return "\"
            Case "Asterisk_" : Return "*"
            Case "LessThan_" : Return "<"
            Case "GreaterThan_" : Return ">"
            Case "Pipe_" : Return "|"
        End Select
        Return Name.Substring(0, 1)
    End Function

End Class
