''' <summary>
''' Form class whose constructor calls InitializeComponent after the base constructor runs.
''' </summary>
Public Class frmSpatialQueryForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
