' Declares four progress bars on the RALRANOR form as public fields, so code outside the form can
' reach them.
Imports System.Drawing.Printing
Partial Public Class RALRANOR
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive this bar's events.
    ''' </summary>
    Public WithEvents ProgressBar3 As System.Windows.Forms.ProgressBar
    Public WithEvents ProgressBar4 As System.Windows.Forms.ProgressBar
    Public WithEvents ProgressBar5 As System.Windows.Forms.ProgressBar
    Public WithEvents ProgressBar6 As System.Windows.Forms.ProgressBar
End Class
