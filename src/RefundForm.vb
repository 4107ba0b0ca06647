''' <summary>
''' Refunds the fees recorded under one receipt code (SxCode). Load reads the receipt-counter row,
''' every CRFee row with isjz=0 and isback=0 joined to its fee code, and the department list, then
''' closes the connection. A lookup by Button1 or Enter filters view to the typed code, keeps each
''' row's amount in originalFees and locks further lookups. The user ticks IsBack and may edit the
''' amounts of ticked rows in the grid, where the MouseDown handler decides which cell is writable.
''' Button4 previews and Button3 writes the refund rows, marks the code refunded, prints and closes;
''' the counter row is saved only when the form closes.
''' </summary>
Public Class RefundForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Windows 窗体设计器要求此调用。
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' originalFees holds one amount per row of view, in view order, as it was at lookup time; it
    ''' is resized on each lookup. ada3 is kept as a field because the Closing handler reuses it to
    ''' write the counter row back. view starts unbound and gets its table at lookup; view2 filters
    ''' the department table.
    ''' </summary>
    Dim originalFees(3) As Decimal, ada3 As SqlClient.SqlDataAdapter, ada As System.Data.SqlClient.SqlDataAdapter, view As System.Data.DataView, view2 As System.Data.DataView
    ''' <summary>
    ''' ds2 holds the department list (Mzks) and dss holds the single counter row (setcode).
    ''' </summary>
    Dim ds2 As New DataSet, dss As New DataSet
    ''' <summary>
    ''' Receipt number built by GenerateRefundCode.
    ''' </summary>
    Private tdjh As String

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Advances the daily counter in the in-memory setcode row and builds tdjh from it. If the
    ''' stored date is today, usernum goes up by one (4 becomes 5); otherwise the date is reset to
    ''' today and usernum restarts at 1. The number ends with usernum padded to three digits, so 5
    ''' gives "005". Nothing reaches the database here; the change is saved by the Closing handler.
    ''' </summary>
    Sub GenerateRefundCode()
        '退单的时候要自动生成退单的收据号码
        Dim usern As Short
        If dss.Tables("setcode").Rows(0)("zwdate") = Today Then
            dss.Tables("setcode").Rows(0)("usernum") += 1
        Else
            dss.Tables("setcode").Rows(0)("zwdate") = Today
            dss.Tables("setcode").Rows(0)("usernum") = 1
        End If
        ' Reading usernum after the increment means the first refund of a day gets 001.
        usern = dss.Tables("setcode").Rows(0)("usernum")
        '到此处产生了一个序号，就可从里面得到用户的序号和收据号码，注意需要考虑服务器方面的处理
        tdjh = "T" + Mid(Year(Today), 3) + Month(Today).ToString("00") + DateAndTime.Day(Today).ToString("00") + Userdm + usern.ToString("000")
    End Sub

    Private Sub DG()
        DataGrid1.DataSource = view
        Dim ts As New DataGridTableStyle
        Dim cs1 As New DataGridBoolColumn
        Dim cs2 As New DataGridTextBoxColumn
        Dim cs3 As New DataGridTextBoxColumn
        ' The style's MappingName must equal the table name CRFeeT, or the grid ignores these
        ' columns. The column order sets the indexes that DataGrid1_MouseDown tests: 0 is the
        ' IsBack tick box and 2 is the amount.
        ts.MappingName = "CRFeeT"
        cs1.MappingName = "IsBack"
        cs1.HeaderText = "是否退款"
        cs2.MappingName = "Name"
        cs2.HeaderText = "费用名称"
        cs3.MappingName = "FeePelf"
        cs3.HeaderText = "费用金额"
        cs3.Format = "C"
        ts.GridColumnStyles.Add(cs1)
        ts.GridColumnStyles.Add(cs2)
        ts.GridColumnStyles.Add(cs3)
        DataGrid1.TableStyles.Add(ts)
    End Sub

    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim p As DataRowView, sxcode As String, sum As Decimal, i As Long
        Try
            sxcode = TextBox1.Text
            sum = 0
            ' Enter acts only while Button1 is enabled, so after a successful lookup, pressing
            ' Enter again cannot reload the rows.
            If e.KeyCode = Keys.Enter And Button1.Enabled Then       'ENTER VALUE
                view.Table = ResultSet.Tables("CRFeeT")
                ' The code is pasted into the filter text, so input containing a quote makes the
                ' filter throw, and the Catch shows the invalid-operation message.
                view.RowFilter = "SxCode='" & sxcode & "'"      '此时可以打印的了
                If view.Count <> 0 Then
                    ' The array is sized to the row count so that index i lines up with the i-th
                    ' row of view in the later checks. For 3 rows, the bounds are 0 to 2.
                    ReDim originalFees(view.Count - 1)
                    i = 0
                    For Each p In view
                        originalFees(i) = p("feepelf")
                        sum += p("FeePelf")
                        i += 1
                    Next
                    TextBox2.Text = view.Item(0)("ValeName")
                    ' If no department matches MzksID, view2.Item(0) throws and the Catch reports
                    ' it.
                    view2.RowFilter = "MzksID=" & view.Item(0)("MzksID")
                    TextBox3.Text = view2.Item(0)("MzksName")
                    TextBox4.Text = sum.ToString("c")
                    DataGrid1.DataSource = view
                    Button3.Enabled = True
                    Button4.Enabled = True
                    Button3.Focus()
                    ' Lookup, by this button or by Enter, stays disabled after a hit, so the fees
                    ' captured in originalFees match the rows on screen.
                    Button1.Enabled = False
                Else
                    MsgBox("无此发票，请继续", , "【慧源软件】操作提示")
                End If
            End If
        Catch
            MsgBox("非法操作,请继续", vbOKOnly + vbCritical, "【慧源软件】操作提示")
        End Try
    End Sub

    ''' <summary>
    ''' Load reads all three tables in one pass, closes AppConn, and keeps the refund buttons off
    ''' until a lookup succeeds.
    ''' </summary>
    Private Sub 退款_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckConnection()       '检测连接
        Button1.Enabled = True  '防止二次查询
        ' This adapter's select command is reused at Closing to generate the update for the
        ' counter row.
        ada3 = New SqlClient.SqlDataAdapter("select * from setcode where codelb='mzZt'", AppConn)
        ada3.Fill(dss, "setcode")
        ' Only rows with isjz=0 and isback=0 are loaded, so any row that later shows IsBack=1 was
        ' ticked in the grid.
        ada = New SqlClient.SqlDataAdapter("select  CRFee.*,p_feecodecr.* from CRFee inner join p_feecodecr on CRFee.Mzfeeid=p_feecodecr.mzfeeid where isjz=0 and isback=0", AppConn)
        ada.Fill(ResultSet, "CRFeeT")
        Dim ada2 As New SqlClient.SqlDataAdapter("select * from p_Mzks", AppConn)
        ada2.Fill(ds2, "Mzks")
        AppConn.Close()
        DG()                    '显示
        view = New System.Data.DataView
        view2 = New System.Data.DataView(ds2.Tables("Mzks"))
        TextBox1.Focus()
        Button3.Enabled = False
        Button4.Enabled = False
        DataGrid1.ReadOnly = True
    End Sub

    ''' <summary>
    ''' Same lookup as the Enter key path; it also stops the bound view from adding or deleting
    ''' rows.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim p As DataRowView, sxcode As String, sum As Decimal, i As Long
        Try
            sxcode = TextBox1.Text
            sum = 0
            'ENTER VALUE
            view.Table = ResultSet.Tables("CRFeeT")
            view.RowFilter = "SxCode='" & sxcode & "'"      '此时可以打印的了
            If view.Count <> 0 Then
                TextBox2.Text = view.Item(0)("ValeName")
                view2.RowFilter = "MzksID=" & view.Item(0)("MzksID")
                TextBox3.Text = view2.Item(0)("MzksName")
                ReDim originalFees(view.Count - 1)
                i = 0
                For Each p In view
                    originalFees(i) = p("feepelf")
                    sum += p("FeePelf")
                    i += 1
                Next
                TextBox4.Text = sum.ToString("c")
                DataGrid1.DataSource = view
                view.AllowNew = False
                view.AllowDelete = False
                Button3.Enabled = True
                Button4.Enabled = True
                Button3.Focus()
                Button1.Enabled = False
            Else
                MsgBox("无此发票，请继续", , "【慧源软件】操作提示")
                TextBox1.Focus()
            End If
        Catch
            MsgBox("非法操作,请继续", vbOKOnly + vbCritical, "【慧源软件】操作提示")
        End Try
    End Sub

    ''' <summary>
    ''' Before writing, it checks two things: at least one row is ticked, and no amount has risen
    ''' above its looked-up value. For example, an original of 50.00 edited to 60.00 is refused.
    ''' RejectChanges then reverts every edit and tick in the table.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click     '点击执行按钮
        CheckConnection()
        Dim ticked As New DataView(ResultSet.Tables("CRFeeT")), str As String, command As SqlClient.SqlCommand, p As DataRowView
        ' The filter runs over the whole CRFeeT table, not just view.
        str = "" : ticked.RowFilter = "IsBack=" & 1
        If ticked.Count <> 0 Then           '当可以退费时
            Dim i As Long
            i = 0
            ' This walks view in the same order that filled originalFees, so index i compares each
            ' row with its own original amount.
            For Each p In view
                If originalFees(i) < p("feepelf") Then
                    MsgBox("您输入的一项退款金额大于预先输入金额，请从新输入", , "【慧源软件】操作提示")
                    view.Table.RejectChanges()
                    AppConn.Close()
                    Exit Sub                        '对于输入错误的数据进行控制
                End If
                i += 1
            Next
            Dim st As String
            ' The counter advances once per refund, and only after the amount check passes.
            GenerateRefundCode()
            '对于用户操作界面控制费用
            For Each p In view
                ' A row is inserted under "T" plus its code unless it is ticked with amount 0. For
                ' example, with unticked A at 10, ticked B at 5 and ticked C at 0, rows for A and
                ' B are inserted and C is skipped. Each inserted row carries the row's current,
                ' possibly edited, amount and the present time.
                If p("IsBack") = False Or (p("IsBack") = True And p("feepelf") <> 0) Then      '退的金额不等于0
                    st = "T" & p("sxcode")
                    str = "Insert into CRFee(SxCode,valename,DctID,MzksID,MzFeeID,FeePelf,yjksID,userid,usertime,Isjz,yearmonth) values(@SxCode,@valename,@dctid,@mzksID,@mzfeeid,@Feepelf,@yjksid,@userid,@usertime,0,@yearmonth)"
                    command = New SqlClient.SqlCommand(str, AppConn)
                    command.Parameters.AddWithValue("@SxCode", st)
                    command.Parameters.AddWithValue("@valename", p("valename"))
                    command.Parameters.AddWithValue("@dctid", p("dctid"))
                    command.Parameters.AddWithValue("@mzksID", p("mzksID"))
                    command.Parameters.AddWithValue("@mzfeeid", p("mzfeeid"))
                    command.Parameters.AddWithValue("@Feepelf", p("Feepelf"))
                    command.Parameters.AddWithValue("@yjksid", p("yjksid"))
                    command.Parameters.AddWithValue("@userid", p("userid"))
                    command.Parameters.AddWithValue("@usertime", Now)
                    command.Parameters.AddWithValue("@yearmonth", p("yearmonth"))
                    command.ExecuteNonQuery()
                End If
            Next
            '将退的费用写入返回的小票中然后写入数据库

            str = "update CRFee set  IsBack=1 where SxCode=@SxCode"
            ' All rows in view share one SxCode because of the filter, so row 0 gives the code
            ' that marks every original row as refunded.
            command = New SqlClient.SqlCommand(str, AppConn)
            command.Parameters.AddWithValue("@SxCode", view.Item(0)("SxCode"))
            command.ExecuteNonQuery()
            ' The receipt is printed while view still holds the refunded rows. Mono's preview leaves
            ' its own controller on the document, so the printer's is set first.
            PrintDocument1.PrintController = New Printing.StandardPrintController
            ' Printing runs PrintDocument1_PrintPage, which reads view, so the form closes only
            ' after it.
            PrintDocument1.Print()
            Me.Close()
        Else
            MsgBox("没有要退的款项,请选择要退款项目", , "【慧源软件】操作提示")
        End If
        AppConn.Close()
    End Sub

    Private Sub DataGrid1_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs)
    End Sub

    ''' <summary>
    ''' Clears the shared CRFeeT table so no rows from this session remain. The command builder
    ''' derives the update statement from ada3's select. Update writes the counter row only if
    ''' GenerateRefundCode changed it.
    ''' </summary>
    Private Sub RefundForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ResultSet.Tables("CRFeeT").Clear()
        Dim cb As New SqlClient.SqlCommandBuilder(ada3)
        ada3.Update(dss.Tables("setcode"))
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
    End Sub

    ''' <summary>
    ''' Draws the refund receipt at fixed positions, each shifted by InvoiceReportPosition. The
    ''' header and item names come from a fresh query into ResultSet's "tab" table. The amounts and
    ''' total come from view, so they reflect the edited values.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim ada2 As SqlClient.SqlDataAdapter, i As Short, row As DataRow, p As DataRowView, q As DataRowView
        Dim ts As String, sk As String, sum As Double
        For Each q In view
            sum += q("FeePelf")
        Next
        Call CheckConnection()
        ts = "T" & view.Item(0)("SxCode")
        ' The query uses the looked-up invoice code, and ts is only printed. Rows(0) below needs
        ' at least one row that also matches p_yjks.
        sk = "select * from CRfee inner join p_FeecodeCR on CRFee.mzfeeid=P_feecodecr.mzfeeid inner join p_yjks on p_yjks.yjksid=crfee.yjksid where sxcode=@sxcode"
        ada2 = New SqlClient.SqlDataAdapter(sk, AppConn)
        ada2.SelectCommand.Parameters.AddWithValue("@sxcode", view.Item(0)("SxCode"))
        ' Row positions scale i by 3.78 and truncate. The left item rows fall at
        ' Int((40+i*10)*3.78): 151 for i=0 and 189 for i=1. The right column steps by
        ' Int(i*30*3.78): 0, then 113.
        ada2.Fill(ResultSet, "tab")
        e.Graphics.DrawString(ResultSet.Tables("tab").Rows(0)("valename"), New Font("楷体", 10), Brushes.Black, Int(287.28) + InvoiceReportPosition.X, Int(102.06) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(CDate(ResultSet.Tables("tab").Rows(0)("usertime")).ToString("d"), New Font("楷体", 10), Brushes.Black, Int(412.02) + InvoiceReportPosition.X, Int(102.06) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(ts, New Font("楷体", 10), Brushes.Black, Int(306.18) + InvoiceReportPosition.X, Int(309.96) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(Userdm, New Font("楷体", 10), Brushes.Black, Int(438.48) + InvoiceReportPosition.X, Int(309.96) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(Userdm, New Font("楷体", 10), Brushes.Black, Int(570.78) + InvoiceReportPosition.X, Int(309.96) + InvoiceReportPosition.Y)
        i = 0
        For Each row In ResultSet.Tables("tab").Rows
            e.Graphics.DrawString(row("name"), New Font("楷体", 10), Brushes.Black, Int(287.28) + InvoiceReportPosition.X + 20, Int((40 + (i * 10)) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(row("name"), New Font("楷体", 10), Brushes.Black, 30 + InvoiceReportPosition.X, Int((40 + (i * 10)) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(row("yjksname"), New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X, 18.9 + InvoiceReportPosition.Y + Int(((i * 30)) * 3.78))
            e.Graphics.DrawString(row("name"), New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X + 20, 18.9 + InvoiceReportPosition.Y + Int(((i * 30)) * 3.78) + 30)
            e.Graphics.DrawString(DateString, New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X, 79.38 + InvoiceReportPosition.Y + Int(((i * 30)) * 3.78))
            e.Graphics.DrawString(Userdm, New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X + 20 + 70, 79.38 + InvoiceReportPosition.Y + Int(((i * 30)) * 3.78))
            i += 1
        Next
        i = 0
        ' The amounts reuse the y offsets of the name loop above, matched only by position i.
        For Each p In view
            e.Graphics.DrawString(Val(p("feepelf")).ToString("0.00"), New Font("楷体", 10), Brushes.Black, InvoiceReportPosition.X + 30 + 80, Int((40 + (i * 10)) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(Val(p("feepelf")).ToString("0.00"), New Font("楷体", 10), Brushes.Black, Int(412.02) + InvoiceReportPosition.X, Int((40 + (i * 10)) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(Val(p("feepelf")).ToString("0.00"), New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X + 20 + 70, 18.9 + InvoiceReportPosition.Y + Int(((i * 30)) * 3.78) + 30)
            i += 1
        Next

        e.Graphics.DrawString(sum.ToString("0.00"), New Font("楷体", 10), Brushes.Black, Int(570.78) + InvoiceReportPosition.X, Int(272.16) + InvoiceReportPosition.Y)
        Dim str1 As String
        ' The total is drawn both as digits and as the text returned by GetNumTochina.
        str1 = GetNumTochina(sum)
        e.Graphics.DrawString(str1, New Font("楷体", 10), Brushes.Black, Int(287.28) + InvoiceReportPosition.X, Int(272.16) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(sum.ToString("0.00"), New Font("楷体", 10), Brushes.Black, 30 + InvoiceReportPosition.X, Int(272.16) + InvoiceReportPosition.Y)
        ' Emptying "tab" stops rows from piling up when the page is drawn again, for example a
        ' preview from Button4 followed by the print from Button3.
        ResultSet.Tables("tab").Clear()

    End Sub

    ''' <summary>
    ''' Runs the same tick and amount checks as Button3, then shows a preview without writing to the
    ''' database or advancing the counter.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Try
            CheckConnection()
            Dim p As DataRowView
            '退的金额时判是否到剩余的金额内部不
            Dim ticked As New DataView(ResultSet.Tables("CRFeeT")), str As String        '选择没有退款的数据表
            str = "" : ticked.RowFilter = "IsBack=" & 1
            If ticked.Count <> 0 Then        '当可以退费时
                Dim i As Long
                i = 0
                For Each p In view
                    If originalFees(i) < p("feepelf") Then
                        MsgBox("您输入的一项退款金额大于预先输入金额，请从新输入", , "【慧源软件】操作提示")
                        view.Table.RejectChanges()
                        Exit Sub                        '对于输入错误的数据进行控制
                    End If
                    i += 1
                Next
                Dim dlg As New PrintPreviewDialog      '注意使用时取消其中的status等属性
                dlg.Document = PrintDocument1
                dlg.ShowDialog()
                dlg.Dispose()
            Else
                MsgBox("没有要退的款项,请选择要退款项目", , "【慧源软件】操作提示")
            End If
        Catch
            MsgBox("无效操作，请继续", vbOKOnly + vbCritical, "【慧源软件】操作提示")                               '先不论这个错误的原因如何
        End Try
    End Sub

    Private Sub DataGrid1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
    End Sub

    ''' <summary>
    ''' Before the user clicks into a cell, this sets whether the grid is writable. Column 0, the
    ''' tick box, is always writable. Column 2, the amount, is writable only on a row whose IsBack
    ''' is ticked. For example, with row 1 ticked and row 0 not, clicking row 1 column 2 unlocks the
    ''' grid, but clicking row 0 column 2 leaves it read-only.
    ''' </summary>
    Private Sub DataGrid1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DataGrid1.MouseDown
        Dim hti As DataGrid.HitTestInfo, Row As Long, d As DataGrid, p As DataRowView
        Try
            d = CType(sender, DataGrid)
            hti = d.HitTest(e.X, e.Y)
            Row = 0
            If hti.Column = 0 Then
                DataGrid1.ReadOnly = False      '如果是鼠标点击在第一列的时候将设置为可读写状态
            Else
                DataGrid1.ReadOnly = True
            End If
            ' Row counts view positions so that they can be compared with hti.Row. Any error is
            ' swallowed by the empty Catch.
            For Each p In view
                If p("isback") = True Then
                    If hti.Type = DataGrid.HitTestType.Cell Then
                        If hti.Row < view.Count And hti.Row = Row And hti.Column = 2 Then '注意设置此列条件
                            DataGrid1.ReadOnly = False
                        End If
                    End If
                End If
                Row += 1
            Next
        Catch

        End Try
    End Sub
End Class
