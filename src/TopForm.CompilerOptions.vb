Option Strict Off
Option Explicit On
Imports System.Drawing.Imaging
Imports System.Math
Imports System.Runtime.Serialization.Formatters.Binary

Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

End Class
