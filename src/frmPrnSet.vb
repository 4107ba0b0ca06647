''' <summary>
''' Lets the user pick a report from the ReportSet table, set its left and top offsets with two
''' track bars, and write the changes back. Load fills DstPara and binds the list and both track
''' bars to the same table, so choosing a report moves the shared current row and the track bars
''' then edit that row. Save copies the first two rows into InvoiceReportPosition and
''' ShiftReportPosition, commits the pending edit, and updates the database through OleAdp.
''' </summary>
Public Class frmPrnSet

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化

    End Sub

    ''' <summary>
    ''' Kept after Load so that Save can build update commands from its select query.
    ''' </summary>
    Private OleAdp As OleDb.OleDbDataAdapter
    Private DstPara As New DataSet
    Private OleConn As New OleDb.OleDbConnection

    Private Sub frmPrnSet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OleConn.ConnectionString = OleStrCon
        OleConn.Open()
        OleAdp = New OleDb.OleDbDataAdapter("Select * From ReportSet", OleStrCon)
        OleAdp.Fill(DstPara, "RePortSet")
        OleConn.Close()
        Me.lstRpts.DataSource = DstPara.Tables("RePortSet")
        Me.lstRpts.DisplayMember = "RptName"
        Me.lstRpts.ValueMember = "RptID"
        Me.tbLeft.DataBindings.Add(New Binding("Value", DstPara.Tables("ReportSet"), "RptLeft"))
        Me.tbTop.DataBindings.Add(New Binding("Value", DstPara.Tables("ReportSet"), "RptTop"))
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' Rows 0 and 1 are read by position, so with fewer than two rows this throws and the
            ' catch reports it.
            InvoiceReportPosition.X = DstPara.Tables("ReportSet").Rows(0).Item("RptLeft")
            InvoiceReportPosition.Y = DstPara.Tables("ReportSet").Rows(0).Item("RptTop")
            ShiftReportPosition.X = DstPara.Tables("ReportSet").Rows(1).Item("RptLeft")
            ShiftReportPosition.Y = DstPara.Tables("ReportSet").Rows(1).Item("RptTop")
            Me.BindingContext(DstPara.Tables("ReportSet")).EndCurrentEdit()
            ' The builder attaches to OleAdp and derives its update commands from the Select *
            ' query, which needs a primary key on the table.
            Dim OleCom As New OleDb.OleDbCommandBuilder(OleAdp)
            OleAdp.Update(DstPara.Tables("ReportSet"))
            DstPara.Tables("ReportSet").AcceptChanges()
        Catch ex As Exception
            MsgBox(ErrTitle & ex.Message, MsgBoxStyle.Critical, "【示例系统】操作提示")
        End Try
        ' Runs after both success and a reported error, so the form always closes.
        Me.Close()
    End Sub


    Private Sub lstRpts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstRpts.SelectedIndexChanged

    End Sub

    Private Sub tbLeft_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbLeft.ValueChanged
        labLeft.Text = tbLeft.Value
    End Sub

    Private Sub tbTop_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbTop.ValueChanged
        labTop.Text = tbTop.Value
    End Sub
End Class
