' Stand-in for RadarSoft's library (not the real product): the cube's members that frmMain's
' designer sets, plain holders of what is set. The cube's working part is in other files.
Namespace RadarSoft.WinForms.Desktop

    Partial Public Class TOLAPCube
        Implements System.ComponentModel.ISupportInitialize

        Public Property DataSet As System.Data.DataSet
        Public Property FactTableName As String

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

    End Class

End Namespace
