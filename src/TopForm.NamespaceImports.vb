Imports System.IO.Directory, System.IO.File, System.IO.Path, System.Net.WebRequestMethods, EmbroideryWare.MainModule, EmbroideryWare.MathExtensions, EmbroideryWare.SetupCode, System.ComponentModel
Imports System.Drawing.Drawing2D
Imports RalnoFen.TopForm
Imports EmbroideryWare
Imports EmbroideryWare.Embroidery
Imports System.Drawing.Printing
Imports SettingsListControl
Imports System.Windows.Media.Animation


Partial Public Class TopForm
    Inherits System.Windows.Forms.Form

End Class
