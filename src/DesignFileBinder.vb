Imports System.Runtime.Serialization

''' <summary>
''' Design, object, pattern, lettering and settings files hold only the program's own classes and
''' the lists, drawing values and pictures they are built from. Any other type named in such a file
''' throws SerializationException, which ends the whole deserialization before that type is made.
''' </summary>
Public NotInheritable Class DesignFileBinder
    Inherits SerializationBinder

    Private Shared ReadOnly DrawingTypes As Type() = {GetType(Color), GetType(PointF), GetType(RectangleF), GetType(Image), GetType(Bitmap)}

    Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
        Dim Found As Type = Type.GetType(typeName & ", " & assemblyName)
        If Found IsNot Nothing AndAlso IsFileType(Found) Then Return Found
        Throw New SerializationException("Unexpected type in file: " & typeName)
    End Function

    ''' <summary>
    ''' Arrays and lists are taken when their elements are.
    ''' </summary>
    Private Shared Function IsFileType(Candidate As Type) As Boolean
        If Candidate.IsArray Then Return IsFileType(Candidate.GetElementType())
        If Candidate.IsGenericType Then Return Candidate.GetGenericTypeDefinition() Is GetType(List(Of )) AndAlso Candidate.GetGenericArguments().All(AddressOf IsFileType)
        Return Candidate.Assembly Is GetType(DesignFileBinder).Assembly OrElse Candidate.IsPrimitive OrElse Candidate Is GetType(String) OrElse Candidate Is GetType(Guid) OrElse DrawingTypes.Contains(Candidate)
    End Function
End Class
