' Copies each updated graphic object into the stored collection, serializes that whole collection
' to a file, then empties the caller's update list.
Imports EmbroideryWare

Partial Public Class CanvasControl
    Inherits UserControl

    Partial Public Class SaveThisFile

        Public Sub Save(ByRef GraphicObjectsToUpdate As List(Of GraphicOject), ByRef Filename As String)
            Try

                Dim m_stream As System.IO.FileStream
                For x As Integer = 0 To GraphicObjectsToUpdate.Count - 1
                    ' IDs are one-based, so ID 3 replaces slot 2.
                    Me.GraphicObjects(CInt(GraphicObjectsToUpdate(x).ID - 1)) = CopyClasses.CopyClass(GraphicObjectsToUpdate(x))
                Next x
                Dim bfmt As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                m_stream = New System.IO.FileStream(Filename, System.IO.FileMode.Create, System.IO.FileAccess.Write)
                Try
                    bfmt.Serialize(m_stream, Me.GraphicObjects)
                Finally
                    ' Runs even if serialization throws, releasing the file.
                    m_stream.Close()
                End Try
                ' Skipped when anything above throws, so a failed save keeps the pending updates.
                GraphicObjectsToUpdate.Clear()
                GC.Collect()

            Catch ex As Exception

            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Holds single-precision points in a growable list.
    ''' </summary>
    Public Class PointList
        Public Points As New List(Of PointF)

    End Class

End Class
