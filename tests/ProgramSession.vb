Imports System.Threading

''' <summary>
''' Starts the program once for all tests, as My.Application does: a TopForm on its own UI thread,
''' whose Load shows the welcome screen (closed here with its OK button), then builds the menus,
''' reads the start files and opens the first document. Run marshals a test step onto that thread.
''' </summary>
Public Module ProgramSession
    Private UIThread As Thread
    Private Started As New ManualResetEvent(False)
    Public MainForm As RalnoFen.TopForm
    Private StartFailure As Exception

    Private Sub Start()
        SyncLock Started
            If UIThread Is Nothing Then StartUIThread()
        End SyncLock
        Started.WaitOne(TimeSpan.FromMinutes(2))
        If StartFailure IsNot Nothing Then Throw New Exception("The program did not start: " & StartFailure.ToString)
    End Sub

    Private Sub StartUIThread()
        UIThread = New Thread(
            Sub()
                    Dim CloseWelcome As New Windows.Forms.Timer With {.Interval = 200}
                    AddHandler CloseWelcome.Tick,
                        Sub()
                            If RalnoFen.StartUp.MyWelcomeScreen IsNot Nothing AndAlso RalnoFen.StartUp.MyWelcomeScreen.Visible Then
                                CloseWelcome.Stop()
                                RalnoFen.StartUp.MyWelcomeScreen.OKButton.PerformClick()
                            End If
                        End Sub
                    CloseWelcome.Start()
                    AddHandler Windows.Forms.Application.ThreadException,
                        Sub(sender, e)
                            StartFailure = e.Exception
                            Started.Set()
                        End Sub
                    Try
                        MainForm = RalnoFen.My.MyProject.Forms.TopForm
                        AddHandler MainForm.Shown, Sub() Started.Set()
                        Windows.Forms.Application.Run(MainForm)
                    Catch ex As Exception
                        StartFailure = ex
                        Started.Set()
                    End Try
                End Sub)
        UIThread.SetApartmentState(ApartmentState.STA)
        UIThread.IsBackground = True
        UIThread.Start()
    End Sub

    Public Sub Run(TestStep As Action)
        Start()
        Dim Failure As Exception = Nothing
        MainForm.Invoke(Sub()
                            Try
                                TestStep()
                            Catch ex As Exception
                                Failure = ex
                            End Try
                        End Sub)
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    Public Function Run(Of T)(TestStep As Func(Of T)) As T
        Dim Result As T
        Run(Sub() Result = TestStep())
        Return Result
    End Function

    ''' <summary>
    ''' A new empty document, made the active one, as File New makes it.
    ''' </summary>
    Public Function NewDocument() As RalnoFen.MyDocument
        MainForm.CreateNewDocument()
        Return CType(MainForm.ActiveMdiChild, RalnoFen.MyDocument)
    End Function

    ''' <summary>
    ''' A new graphic through straight points, as the program stores a drawn line.
    ''' </summary>
    Public Function NewLine(ParamArray Points() As PointF) As GraphicOject
        Start()
        Dim Line As GraphicOject = RalnoFen.GraphicFunctions.CreateNewGraphObject()
        For Each MyPoint In Points
            Line.PathPoints.Add(MyPoint)
            Line.PointTypes.Add("EndPoint")
            Line.NodeSnaps.Add(New NodeSnapsClass)
        Next
        Return Line
    End Function
End Module

''' <summary>
''' Every test that touches the program shares the one session and runs one at a time.
''' </summary>
<CollectionDefinition("Program", DisableParallelization:=True)>
Public Class ProgramCollection
End Class
