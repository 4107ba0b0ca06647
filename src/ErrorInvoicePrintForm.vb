' Looks up an issued fee invoice by its code and reprints it. On load the form keeps the
' department table in its own dataset and fills the shared ResultSet with CRFee rows where isjz=0,
' joined to their fee codes. Button3, or Enter in TextBox1, filters those rows by the code and the
' current UserID, shows the payer, department and total, and enables preview and print.
' PrintDocument1_PrintPage queries the invoice again by the matched code and draws it, using the
' total kept in sum by the last lookup.
Option Strict Off
Option Explicit On 
Imports MSForms = System.Windows.Forms
Imports System.Drawing.Printing
Imports System.Data.sqlclient
Public Class ErrorInvoicePrintForm
    ''' <summary>
    ''' ada fills the shared ResultSet, while ds2 belongs to this form and holds only the department
    ''' table that view2 filters.
    ''' </summary>
    Dim ada As SqlDataAdapter
    Dim ds2 As New DataSet
    Dim view, view2 As DataView
    ''' <summary>
    ''' Total of FeePelf over the rows of the last successful lookup. PrintPage draws it and its
    ''' written-out form, so a lookup must set it before printing.
    ''' </summary>
    Dim sum As Double = 0

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Binds the grid and adds a table style whose two columns show fee name and amount, the amount
    ''' in currency format. The style applies only while the grid shows a list mapped as CRFee,
    ''' which holds once a lookup binds a view over ResultSet's CRFee table.
    ''' </summary>
    Private Sub DG()
        DataGrid1.DataSource = view
        Dim ts1 As New DataGridTableStyle
        ts1.MappingName = "CRFee"

        Dim cs1 As New DataGridTextBoxColumn
        cs1.MappingName = "Name"
        cs1.HeaderText = "费用名称"
        cs1.Width = 200
        Dim cs2 As New DataGridTextBoxColumn
        cs2.MappingName = "FeePelf"
        cs2.HeaderText = "费用金额"
        cs2.Format = "C"
        cs2.Width = 200
        ts1.GridColumnStyles.Add(cs1)
        ts1.GridColumnStyles.Add(cs2)
        DataGrid1.TableStyles.Add(ts1)
    End Sub

    ''' <summary>
    ''' Quotes a value for a DataView RowFilter by wrapping it in single quotes and doubling any
    ''' quote inside it, so O'Neil becomes 'O''Neil' and cannot end the literal early.
    ''' </summary>
    Private Shared Function FilterLiteral(ByVal value As String) As String
        Return "'" & value.Replace("'", "''") & "'"
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub 出错打印_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CheckConnection()

        Dim ada2 As New SqlDataAdapter("select * from p_Mzks ", AppConn)
        ada2.Fill(ds2, "Mzks")
        ' The connection is closed after this fill. The Fill below then opens and closes it by
        ' itself, as SqlDataAdapter does with a closed connection.
        AppConn.Close()
        view2 = New DataView(ds2.Tables("Mzks"))

        TextBox1.Focus()

        ' Only rows with isjz=0 are loaded, so an invoice outside that set is reported as not
        ' found by the lookups.
        ada = New SqlDataAdapter("select  CRFee.*,p_feecodecr.* from CRFee inner join p_feecodecr on CRFee.Mzfeeid=p_feecodecr.mzfeeid where isjz=0", AppConn)
        ada.Fill(ResultSet, "CRFee")
        Call DG()
        ' The view starts with no table. Each lookup assigns ResultSet's CRFee table before it
        ' sets the filter.
        view = New DataView()

        TextBox1.Focus()

        ' Preview and print stay disabled until a lookup finds at least one row.
        Button1.Enabled = False
        Button4.Enabled = False
    End Sub

    ''' <summary>
    ''' Looks up the trimmed code from TextBox1. If no fee row matches, view(0) throws; if no
    ''' department matches, view2(0) throws. Either way the Catch shows the not-found message and
    ''' disables preview and print.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim sxcode As String
        Try
            Dim row As DataRowView
            sxcode = Trim(TextBox1.Text)
            view.Table = ResultSet.Tables("CRFee")
            view.RowFilter = "SxCode=" & FilterLiteral(sxcode) & " and UserID=" & FilterLiteral(CStr(UserID))
            TextBox2.Text = view(0)("ValeName")

            ' MzksID is appended unquoted, so the filter compares it as a plain value, for example
            ' MzksID=12.
            view2.RowFilter = "MzksID=" & view(0)("MzksID")

            TextBox3.Text = view2(0)("MzksName")

            ' sum is reset first, so a second lookup does not add to the previous total. With rows
            ' of 10, 5.5 and 2 it becomes 17.5 and is shown in currency format.
            sum = 0
            For Each row In view
                sum = sum + row("FeePelf")
            Next
            TextBox4.Text = sum.ToString("c")
            DataGrid1.DataSource = view
            Button1.Enabled = True
            Button4.Enabled = True
            Button1.Focus()
        Catch
            MsgBox("没有此发票，请继续", MsgBoxStyle.Critical, "【慧源软件】操作提示")
            Button1.Enabled = False
            Button4.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs the same lookup as Button3 when Enter is pressed, and other keys do nothing. Here the
    ''' text is used without trimming.
    ''' </summary>
    Private Sub TextBox1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        Dim sxcode As String
        Try

            Dim row As DataRowView
            sxcode = TextBox1.Text
            If e.KeyCode = Keys.Enter Then
                view.Table = ResultSet.Tables("CRFee")
                view.RowFilter = "SxCode=" & FilterLiteral(sxcode) & " and UserID=" & FilterLiteral(CStr(UserID))
                TextBox2.Text = view(0)("ValeName")

                view2.RowFilter = "MzksID=" & view(0)("MzksID")

                TextBox3.Text = view2(0)("MzksName")

                sum = 0
                For Each row In view
                    sum = sum + row("FeePelf")
                Next
                TextBox4.Text = sum.ToString("c")
                DataGrid1.DataSource = view
                Button1.Enabled = True
                Button4.Enabled = True
                Button1.Focus()
            End If
        Catch
            MsgBox("没有此发票，请继续", MsgBoxStyle.Critical, "【慧源软件】操作提示")
            Button1.Enabled = False
            Button4.Enabled = False
        End Try
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub ErrorInvoicePrintForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' ResultSet outlives this form and the load adds CRFee rows to it, so emptying the table
        ' here lets the next opening start from fresh rows.
        ResultSet.Tables("CRFee").Clear()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' The preview renders its pages by raising PrintPage, so that database query runs
            ' during this call, and an exception from it reaches this Catch.
            Dim preview As New PrintPreviewDialog
            preview.Document = PrintDocument1
            preview.ShowDialog()
            preview.Dispose()
        Catch
            MsgBox("无效操作，请继续", MsgBoxStyle.Critical, "【慧源软件】操作提示")
        End Try
    End Sub
    ''' <summary>
    ''' Draws one page at offsets from InvoiceReportPosition, with X values scaled by 8.25 and Y
    ''' values by 3.78. For example, Int(34.8*8.25)=287 and Int(27*3.78)=102 put the payer name at
    ''' X+287, Y+102.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        CheckConnection()
        Dim sql As String
        ' Fetches the invoice that the last lookup found, whatever the box reads now.
        sql = "select * from CRfee inner join p_FeecodeCR on CRFee.mzfeeid=P_feecodecr.mzfeeid inner join p_yjks on p_yjks.yjksid=crfee.yjksid where sxcode=@sxcode"
        Dim ads As New SqlDataAdapter(sql, AppConn)
        ' The code comes from the first row of the filtered view, so the page needs a successful
        ' lookup. The join to p_yjks supplies yjksname for each row.
        ads.SelectCommand.Parameters.AddWithValue("@sxcode", view(0)("SxCode"))
        ads.Fill(ResultSet, "tab")


        e.Graphics.DrawString(ResultSet.Tables("tab").Rows(0)("valename"), New Font("楷体", 10), Brushes.Black, Int(34.8 * 8.25) + InvoiceReportPosition.X, Int(27 * 3.78) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(CDate(ResultSet.Tables("tab").Rows(0)("usertime")).ToString("d"), New Font("楷体", 10), Brushes.Black, Int(49.92 * 8.25) + InvoiceReportPosition.X, Int(27 * 3.78) + InvoiceReportPosition.Y)

        e.Graphics.DrawString(ResultSet.Tables("tab").Rows(0)("SxCode"), New Font("楷体", 10), Brushes.Black, Int(37.09 * 8.25) + InvoiceReportPosition.X, Int(81.9 * 3.78) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(Userdm, New Font("楷体", 10), Brushes.Black, Int(53.12 * 8.25) + InvoiceReportPosition.X, Int(81.9 * 3.78) + InvoiceReportPosition.Y)
        e.Graphics.DrawString(Userdm, New Font("楷体", 10), Brushes.Black, Int(69.15 * 8.25) + InvoiceReportPosition.X, Int(81.9 * 3.78) + InvoiceReportPosition.Y)

        ' n counts the rows drawn so far and sets each row's vertical offset.
        Dim n As Int16 = 0
        Dim a As DataRow
        For Each a In ResultSet.Tables("tab").Rows
            ' Each fee row is drawn in three places. Two columns use a step of 10 units, putting
            ' n=0 at Y+151 and n=1 at Y+189. A block at X+682.6 gives every row its own name,
            ' amount, date and Userdm, spaced Int(n*30*3.78), so n=1 starts 113 lower.
            e.Graphics.DrawString(a("name"), New Font("楷体", 10), Brushes.Black, Int(34.8 * 8.25) + InvoiceReportPosition.X + 20, Int((40 + n * 10) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(Val(a("feepelf")).ToString("0.00"), New Font("楷体", 10), Brushes.Black, Int(49.92 * 8.25) + InvoiceReportPosition.X, Int((40 + n * 10) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(a("name"), New Font("楷体", 10), Brushes.Black, 30 + InvoiceReportPosition.X, Int((40 + n * 10) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(Val(a("feepelf")).ToString("0.00"), New Font("楷体", 10), Brushes.Black, 30 + InvoiceReportPosition.X + 80, Int((40 + n * 10) * 3.78) + InvoiceReportPosition.Y)
            e.Graphics.DrawString(a("yjksname"), New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X, 18.9 + InvoiceReportPosition.Y + Int((n * 30) * 3.78))
            e.Graphics.DrawString(a("name"), New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X + 20, 18.9 + InvoiceReportPosition.Y + Int((n * 30) * 3.78) + 30)
            e.Graphics.DrawString(Val(a("feepelf")).ToString("0.00"), New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X + 20 + 70, 18.9 + InvoiceReportPosition.Y + Int((n * 30) * 3.78) + 30)
            e.Graphics.DrawString(CDate(ResultSet.Tables("tab").Rows(0)("usertime")).ToString("d"), New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X, 79.38 + InvoiceReportPosition.Y + Int((n * 30) * 3.78))
            e.Graphics.DrawString(Userdm, New Font("楷体", 10), Brushes.Black, 682.6 + InvoiceReportPosition.X + 20 + 70, 79.38 + InvoiceReportPosition.Y + Int((n * 30) * 3.78))
            n = n + 1
        Next
        ' The total is sum from the last lookup, not a sum of the rows just queried. It is drawn
        ' at X+702, Y+272 and again at X+30, with GetNumTochina's text at X+287.
        e.Graphics.DrawString(sum.ToString("0.00"), New Font("楷体", 10), Brushes.Black, Int(85.1 * 8.25) + InvoiceReportPosition.X, Int(72.12 * 3.78) + InvoiceReportPosition.Y)
        Dim strdx As String
        strdx = GetNumTochina(sum)
        e.Graphics.DrawString(strdx, New Font("楷体", 10), Brushes.Black, Int(34.8 * 8.25) + InvoiceReportPosition.X, Int(72.12 * 3.78) + InvoiceReportPosition.Y)

        e.Graphics.DrawString(sum.ToString("0.00"), New Font("楷体", 10), Brushes.Black, 30 + InvoiceReportPosition.X, Int(72.12 * 3.78) + InvoiceReportPosition.Y)

        ' Fill adds to the tab table, so it is cleared after each page. Otherwise a later preview
        ' or print would have Rows(0) and the loop include the previous run's rows.
        ResultSet.Tables("tab").Clear()

    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' Print draws the page before returning, and closing then clears CRFee. Mono's preview leaves
        ' its own controller on the document, so the printer's is set back first.
        PrintDocument1.PrintController = New StandardPrintController
        PrintDocument1.Print()
        ' Closing straight after printing means the form must be opened again to print another
        ' invoice.
        Me.Close()
    End Sub

End Class
