''' <summary>
''' Shown by Module1.ReadPara while SysDB.sys is read; ReadPara closes it.
''' </summary>
Public Class frmSplash

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

End Class
